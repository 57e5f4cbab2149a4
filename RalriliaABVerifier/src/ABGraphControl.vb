' Draws a plot document on screen and to a printer, and turns mouse and key input into new drawing
' entities, selections and point drags. CreateGraphicsPath builds cached path and label lists in
' plot coordinates. DrawToScreen renders those lists through a plot-to-screen matrix into a bitmap
' buffer, then paints highlights, the snap square and command previews on a copy of it. MouseMove
' keeps _Point1, _Point2 and _SnapPoint current, and each MouseUp_ command method uses them on its
' second click. DrawPlot(True) rebuilds the lists, ClearBuffer forces a new bitmap and matrix, and
' PrintPlot reuses the lists with a page-fitted matrix.
Imports System.Drawing.Drawing2D

''' <summary>
''' Painting happens in two layers. _Buffer holds the static plot for the current matrix and is
''' reused until ClearBuffer drops it, while the overlay is redrawn on every DrawToScreen call. The
''' pens and brushes handed to cached path entries come from _PenList and _BrushList and are shared,
''' so no entry owns them.
''' </summary>
Friend NotInheritable Class ABGraphControl

#Region " KeyState APIs "

    ''' <summary>
    ''' Returns a 16-bit state for one virtual key. The Enter handler passes Keys.A and Keys.B,
    ''' whose enum values are the virtual key codes, and treats a missing library or entry point as
    ''' both keys up.
    ''' </summary>
    Private Declare Auto Function GetKeyState Lib "user32.dll" (ByVal nVirtKey As Int16) As Int16

#End Region

#Region " Public Events "

    Public Delegate Sub PointClickActivateEventHandler(ByVal sender As Object, ByVal e As ABPointEventArgs)
    ''' <summary>
    ''' Raised from MouseDown in picking mode after DrawingItemClicked has made the hit series point
    ''' active. It is not raised when a drawing object is hit, because drawing objects are tested
    ''' before points.
    ''' </summary>
    Public Event PointClickActivate As PointClickActivateEventHandler

    Public Delegate Sub PointPositionChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised on every mouse move that relocates a dragged handle and after a Ctrl+Z restore. It is
    ''' raised before SetDocumentDirty(True) is called.
    ''' </summary>
    Public Event PointPositionChanged As PointPositionChangedEventHandler

    Public Delegate Sub PickingModeActivatedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised when Escape, with no preview showing, switches to picking mode, and after
    ''' MouseUp_Grid finishes a grid. In both cases the command is already PickingMode when the
    ''' event fires.
    ''' </summary>
    Public Event PickingModeActivated As PickingModeActivatedEventHandler

    Public Delegate Sub StatusMessageChangedEventHandler(ByVal sender As Object, ByVal e As MessageEventArgs)
    ''' <summary>
    ''' Raised only through SetStatusMessage, which skips repeats of the same text. Message is
    ''' Nothing when the status is being cleared.
    ''' </summary>
    Public Event StatusMessageChanged As StatusMessageChangedEventHandler

    Public Delegate Sub PointPickedErrorEventHandler(ByVal sender As Object, ByVal e As MessageEventArgs)
    ''' <summary>
    ''' Raised by MouseUp_PerimeterDimension when the first click has no snapped point or the
    ''' snapped point is an orphan. _Point1 stays Nothing, so the next click tries again.
    ''' </summary>
    Public Event PointPickedError As PointPickedErrorEventHandler

    Public Delegate Sub WindowSelectionCompletedEventHandler(ByVal sender As Object, ByVal e As WindowSelectionEventArgs)
    ''' <summary>
    ''' Carries both corners when the second print-area click completes. Escape in print-area mode
    ''' raises it with both points Nothing, so Nothing corners mark a cancelled pick.
    ''' </summary>
    Public Event WindowSelectionCompleted As WindowSelectionCompletedEventHandler

    Public Delegate Sub PerimeterChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' PerimeterChanged, LengthChanged and WidthChanged carry no data. The new value is written to
    ''' _PlotPerimeter, _BoxLength or _BoxWidth before the event is raised, so handlers read
    ''' PlotPerimeter, BoxLength or BoxWidth. They also fire with zero when the plot can no longer
    ''' be drawn.
    ''' </summary>
    Public Event PerimeterChanged As PerimeterChangedEventHandler

    Public Delegate Sub LengthChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event LengthChanged As LengthChangedEventHandler

    Public Delegate Sub WidthChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event WidthChanged As WidthChangedEventHandler

#End Region

#Region " NESTED CLASS AND STRUCTURES "

    ''' <summary>
    ''' Defines the parameters of a graphic path which can be manipulated collectively (such as draw to screen, printer).
    ''' </summary>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Private NotInheritable Class GraphicsPathAttributes
        Implements IDisposable

        ''' <summary>
        ''' Nothing for stake, break and series paths. It is set to the document entity for paths
        ''' built from dimensions, lines, circles, rectangles, leaders and grids, so PrintThisEntity
        ''' can filter them by entity type.
        ''' </summary>
        Private _DrawingEntity As IABObject
        Private _Pen As Pen
        ''' <summary>
        ''' Wanted stroke width in screen pixels. DrawToScreen sets the shared Pen's Width to
        ''' PenWidth divided by _ScaleFactor just before each DrawPath, and the matrix scale
        ''' multiplies it back. With PenWidth 2 and scale 4, the pen is 0.5 plot units wide and 2
        ''' pixels on screen. Zero for brush entries.
        ''' </summary>
        Private _PenWidth As Single
        ''' <summary>
        ''' The only resource this object owns. Dispose releases it, while Pen and Brush come from
        ''' the control's caches and stay alive for other entries.
        ''' </summary>
        Private _Path As GraphicsPath
        Private _Brush As Brush
        ''' <summary>
        ''' Guards Dispose so a second call leaves the already released path alone.
        ''' </summary>
        Private disposedValue As Boolean = False        ' To detect redundant calls

        ''' <summary>Creates a Pen based graphic path</summary>
        ''' <param name="Path">The path to be drawn using a pen</param>
        ''' <param name="Pen">The pen to be used to draw</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Path As GraphicsPath, ByVal Pen As Pen)
            ' Path with no owning entity and width 1. CreateGraphicsPath uses it for the stake
            ' lines, break lines and series outlines.
            Me.New(Nothing, Path, Pen, 1)
        End Sub

        ''' <summary>Creates a Pen based graphic path</summary>
        ''' <param name="DrawingEntity">The ABObject entity that will be spawned to manipulate the values</param>
        ''' <param name="Path">The path to be drawn using a pen</param>
        ''' <param name="Pen">The pen to be used to draw</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal DrawingEntity As IABObject, ByVal Path As GraphicsPath, ByVal Pen As Pen)
            ' Entity overload with width 1. It is chosen for outlined arrowheads and the circle
            ' centre mark, whose strokes use width 1 rather than the entity's Thickness.
            Me.New(DrawingEntity, Path, Pen, 1)
        End Sub

        ''' <summary>Creates a Pen based graphic path</summary>
        ''' <param name="DrawingEntity"></param>
        ''' <param name="Path">The path to be drawn using a pen</param>
        ''' <param name="Pen">The pen to be used to draw</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal DrawingEntity As IABObject, ByVal Path As GraphicsPath, ByVal Pen As Pen, ByVal PenWidth As Single)
            ' Exactly one of Pen and Brush is set per entry. The draw loops in DrawToScreen and
            ' PrintPlot test Pen Is Nothing to choose FillPath over DrawPath, so a pen entry
            ' leaves Brush Nothing.
            _Path = Path
            _Pen = Pen
            _PenWidth = PenWidth
            _Brush = Nothing
            _DrawingEntity = DrawingEntity
        End Sub

        ''' <summary>Creates a Brush based graphic path</summary>
        ''' <param name="Path">The path to be filled using a brush</param>
        ''' <param name="Brush">The brush to be used</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal DrawingEntity As IABObject, ByVal Path As GraphicsPath, ByVal Brush As Brush)
            ' Fill-only entry for solid arrowheads. Pen is left Nothing so both draw loops take
            ' the FillPath branch, and PenWidth is zero because no stroke is made.
            _Path = Path
            _Pen = Nothing
            _PenWidth = 0
            _Brush = Brush
            _DrawingEntity = DrawingEntity
        End Sub

        ''' <summary>Gets the drawing entity that created this object</summary>
        Public ReadOnly Property DrawingEntity() As IABObject
            Get
                Return _DrawingEntity
            End Get
        End Property

        ''' <summary>Gets the path which defines how to draw or fill the shape</summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Path() As GraphicsPath
            Get
                Return _Path
            End Get
        End Property

        ''' <summary>Gets the Pen to draw an open path</summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Pen() As Pen
            Get
                Return _Pen
            End Get
        End Property

        Public ReadOnly Property PenWidth() As Single
            Get
                Return _PenWidth
            End Get
        End Property

        ''' <summary>Gets the Brush to fill a closed path</summary>
        Public ReadOnly Property Brush() As Brush
            Get
                Return _Brush
            End Get
        End Property

        ' IDisposable
        Protected Sub Dispose(ByVal disposing As Boolean)
            ' disposing is True only when called from the public Dispose. The flag is set either
            ' way, so any later call returns without touching the path again.
            If Not Me.disposedValue Then
                If disposing Then
                    _Path.Dispose()
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' Do not change or add Overridable to these methods.
        ' Put cleanup code in Dispose(ByVal disposing As Boolean).
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            ' Part of the usual dispose pattern; the class declares no finalizer of its own.
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Defines the parameters of the string to be drawn. 
    ''' </summary>
    ''' <remarks>Unlike a GraphicsPathAttributes, you cannot fill or draw a string using a Path.</remarks>
    <DebuggerStepThrough()> _
    Private NotInheritable Class TextAttributes

        ''' <summary>
        ''' Owning entity. When it is an ABTextBase, the draw loops read the string, point, font,
        ''' colours and format from the entity instead of from this object.
        ''' </summary>
        Private _DrawingEntity As IABObject
        Private _TextString As String
        Private _TextPoint As PointF
        Private _TextBrush As Brush
        ''' <summary>
        ''' Brush for the filled circle drawn at TextPoint, DataPointSize wide. Nothing means no
        ''' node is drawn.
        ''' </summary>
        Private _NodeBrush As Brush
        ''' <summary>
        ''' When set, the screen draw fills the measured label box with this brush before the text.
        ''' PrintPlot fills with white instead.
        ''' </summary>
        Private _BackgroundBrush As Brush
        Private _StringFormat As StringFormat
        ''' <summary>
        ''' False makes the label string depend on the document's DrawLabel switch. The node circle
        ''' is drawn regardless of this flag.
        ''' </summary>
        Private _AlwaysDraw As Boolean

        Public Sub New(ByVal DrawingEntity As IABObject, ByVal TextString As String, ByVal TextPoint As PointF, ByVal TextBrush As Brush, ByVal NodeBrush As Brush)
            ' Series point label: it has a node brush, no background and the generic default
            ' format, and it is shown only while DrawLabel is on.
            Me.New(DrawingEntity, TextString, TextPoint, TextBrush, Nothing, NodeBrush, StringFormat.GenericDefault, False)
        End Sub

        Public Sub New(ByVal DrawingEntity As IABObject, ByVal TextString As String, ByVal TextPoint As PointF, ByVal TextBrush As Brush, ByVal BackgroundBrush As Brush, ByVal StringFormat As StringFormat)
            ' Label with a background box and no node, shown regardless of DrawLabel. Stake and
            ' break-distance labels use it with a black background and the centred format.
            Me.New(DrawingEntity, TextString, TextPoint, TextBrush, BackgroundBrush, Nothing, StringFormat, True)
        End Sub

        Public Sub New(ByVal DrawingEntity As IABObject, ByVal TextString As String, ByVal TextPoint As PointF, ByVal TextBrush As Brush, ByVal StringFormat As StringFormat)
            ' Label with neither node nor background, shown regardless of DrawLabel.
            Me.New(DrawingEntity, TextString, TextPoint, TextBrush, Nothing, Nothing, StringFormat, True)
        End Sub
        ''' <summary>
        ''' Every other constructor ends here; the parameter spelled AlwayDraw feeds the AlwaysDraw
        ''' property.
        ''' </summary>
        Public Sub New(ByVal DrawingEntity As IABObject, ByVal TextString As String, ByVal TextPoint As PointF, ByVal TextBrush As Brush, ByVal BackgroundBrush As Brush, ByVal NodeBrush As Brush, ByVal StringFormat As StringFormat, ByVal AlwayDraw As Boolean)
            _DrawingEntity = DrawingEntity
            _TextString = TextString
            _TextPoint = TextPoint
            _StringFormat = StringFormat
            _AlwaysDraw = AlwayDraw
            _TextBrush = TextBrush
            _NodeBrush = NodeBrush
            _BackgroundBrush = BackgroundBrush
        End Sub

        ''' <summary>
        ''' For entities that carry their own text data. The string, point, brushes and format stay
        ''' unset because the draw loops take them from the ABTextBase. Any entity that is not an
        ''' ABTextBase throws, so non-text entities go through the other constructors.
        ''' </summary>
        Public Sub New(ByVal DrawingEntity As IABObject)
            If TypeOf DrawingEntity Is ABTextBase Then
                _DrawingEntity = DrawingEntity
                _AlwaysDraw = True
            Else
                Throw New Exception("Only a text based entity can use this constructor.")
            End If
        End Sub

        Public ReadOnly Property DrawingEntity() As IABObject
            Get
                Return _DrawingEntity
            End Get
        End Property

        Public ReadOnly Property TextString() As String
            Get
                Return _TextString
            End Get
        End Property

        Public ReadOnly Property TextPoint() As PointF
            Get
                Return _TextPoint
            End Get
        End Property

        Public ReadOnly Property TextBrush() As Brush
            Get
                Return _TextBrush
            End Get
        End Property

        Public ReadOnly Property NodeBrush() As Brush
            Get
                Return _NodeBrush
            End Get
        End Property

        Public ReadOnly Property BackgroundBrush() As Brush
            Get
                Return _BackgroundBrush
            End Get
        End Property

        Public ReadOnly Property StringFormat() As StringFormat
            Get
                Return _StringFormat
            End Get
        End Property

        Public ReadOnly Property AlwaysDraw() As Boolean
            Get
                Return _AlwaysDraw
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Specifies the various commands of the ABGraphControl. The GraphCommand is used to determine
    ''' what action to initiate when a MouseDown or MouseUp event is detected.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum Commands
        ''' <summary>
        ''' PickingMode is the default set by the constructor and the state Escape returns to. It is
        ''' the only command in which MouseDown and MouseMove select or drag. DrawText has no
        ''' preview case in DrawToScreen. DrawPerimeterDimension is the only command whose end point
        ''' must be a snap point.
        ''' </summary>
        PickingMode = 0
        SelectPrintArea = 1
        DrawLinearDimension = 2
        DrawPerimeterDimension = 3
        DrawLeader = 4
        DrawLine = 5
        DrawRectangle = 6
        DrawCircle = 7
        DrawText = 8
        DrawGrid = 9
    End Enum

    ''' <summary>
    ''' Defines the mode used when the user drag a point.
    ''' </summary>
    ''' <remarks>During a FixLocation modes, the DragPoint is constrained to a specific value such
    ''' as constant A or constant B.
    ''' </remarks>
    Private Enum DragMode
        ''' <summary>
        ''' FreeMode uses the mouse position directly. FixALocation keeps the dragged handle's A
        ''' value, moving the handle on the circle of that radius around the plot origin.
        ''' FixBLocation keeps the B value, using a circle around (StakeDistance, 0). MouseMove
        ''' picks the mode from the key flags, and A wins when both keys are held.
        ''' </summary>
        FreeMode = 0
        FixALocation = 1
        FixBLocation = 2
    End Enum

    ''' <summary>
    ''' Defines the attributes of a message to be send.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public NotInheritable Class MessageEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Text for StatusMessageChanged and PointPickedError; it may be Nothing when a status is
        ''' cleared.
        ''' </summary>
        Private _Message As String

        Public Sub New(ByVal Message As String)
            _Message = Message
        End Sub

        ''' <summary>
        ''' Gets the problem message
        ''' </summary>
        ''' <value></value>
        Public ReadOnly Property Message() As String
            Get
                Return _Message
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Plain class, not an EventArgs subclass. The parameterless constructor leaves both corners
    ''' Nothing, which marks a cancelled print-area pick.
    ''' </summary>
    Public NotInheritable Class WindowSelectionEventArgs
        Private _Point1 As ABPoint
        Private _Point2 As ABPoint

        Public Sub New()
            _Point1 = Nothing
            _Point2 = Nothing
        End Sub

        Public Sub New(ByVal Point1 As ABPoint, ByVal Point2 As ABPoint)
            _Point1 = Point1
            _Point2 = Point2
        End Sub

        Public ReadOnly Property Point1() As ABPoint
            Get
                Return Me._Point1
            End Get
        End Property

        Public ReadOnly Property Point2() As ABPoint
            Get
                Return Me._Point2
            End Get
        End Property

    End Class

#End Region

#Region " MEMBERS "

    ''' <summary>
    ''' Floor for _ScaleFactor in wheel zoom and auto scale. It keeps the scale positive, so
    ''' PenWidth divided by the scale stays finite.
    ''' </summary>
    Private Const MinScaleValue As Single = 0.00001 '1.0E-05

    ''' <summary>
    ''' Assigned through the write-only Document property. Painting, mouse, key and print code use
    ''' it without a Nothing check.
    ''' </summary>
    Private _Document As ABDocument
    Private _LabelFont As Font
    Private _PlotLabelFont As Font
    ''' <summary>
    ''' Yellow pen, width 2, that outlines the snap square drawn by DrawObjectState.
    ''' </summary>
    Private _PenSnapPoint As Pen
    ''' <summary>
    ''' Passed to DrawSelectionState for each selected object that is not the active one.
    ''' </summary>
    Private _PenSelection As Pen
    ''' <summary>
    ''' White pen with a 2-on, 6-off dash. It outlines the rubber band, the box-size rectangle and
    ''' every command preview except the perimeter one.
    ''' </summary>
    Private _PenDashWhite As Pen
    ''' <summary>
    ''' Orange pen, width 2, with a 4-on, 2-off dash; it strokes the perimeter dimension preview.
    ''' </summary>
    Private _PenThickDashOrange As Pen
    ''' <summary>
    ''' Pen cache keyed by dash style, then by colour, and filled by GetPenFromColor. Only the five
    ''' styles added in the constructor exist as keys, so a lookup with any other DashStyle throws
    ''' KeyNotFoundException. Many path entries share these pens, and they are disposed only with
    ''' the control.
    ''' </summary>
    Private _PenList As Dictionary(Of DashStyle, Dictionary(Of Color, Pen))
    ''' <summary>
    ''' Alpha 150 of 255, so the teal rubber band and the grid preview let the plot show through.
    ''' </summary>
    Private _BrushSelection As SolidBrush
    ''' <summary>
    ''' Same alpha in grey; it dims the area outside the print window.
    ''' </summary>
    Private _BrushPrintWindow As SolidBrush
    ''' <summary>
    ''' Brush cache keyed by colour, filled by GetBrushFromColor and disposed with the control.
    ''' </summary>
    Private _BrushList As Dictionary(Of Color, SolidBrush)

    ''' <summary>
    ''' Centred in both directions. Stake labels, break labels and the linear dimension preview text
    ''' use it.
    ''' </summary>
    Private _StringFormatCenterMiddle As StringFormat
    Private _StringFormatLeftMiddle As StringFormat
    Private _StringFormatRightMiddle As StringFormat
    ''' <summary>
    ''' Stake end points, created once and repositioned by each CreateGraphicsPath. _PointX and
    ''' _PointY exist only after a valid secondary plot has been built. They are searched for
    ''' snapping and counted in the bounding box, but they are not in _AllPointList, so they cannot
    ''' be clicked or box-selected.
    ''' </summary>
    Private _PointA As ABPoint
    Private _PointB As ABPoint
    Private _PointX As ABPoint
    Private _PointY As ABPoint
    ''' <summary>
    ''' Plot-to-screen matrix of the last buffer build. It is Nothing before the first draw and
    ''' whenever StakeDistance is zero, and every mouse handler returns at once while it is Nothing.
    ''' </summary>
    Private _TransformMatrix As Matrix
    ''' <summary>
    ''' Inverse of _TransformMatrix, or Nothing when that matrix is not invertible. Without it, the
    ''' screen-to-plot conversions return Nothing and clicks pick no free location.
    ''' </summary>
    Private _InvertedMatrix As Matrix
    ''' <summary>
    ''' Screen offsets applied after centring. Auto scale overwrites them with centring values. A
    ''' pan adds the mouse movement, and a wheel zoom adds the shift that keeps the cursor's plot
    ''' point in place.
    ''' </summary>
    Private _dx As Single
    Private _dy As Single
    ''' <summary>
    ''' Mouse location at the last pan step. MouseUp resets it to Point.Empty, which MouseMove reads
    ''' as no pan in progress.
    ''' </summary>
    Private _OriginalPanPoint As Point
    ''' <summary>
    ''' Plot point under the cursor at the last wheel step. The next GetScreenTransformationMatrix
    ''' uses it once and clears it.
    ''' </summary>
    Private _MouseWheelPosition As ABPoint
    ''' <summary>
    ''' Held-key flags for the A and B drag constraints, set by KeyDown, KeyUp and the Enter
    ''' handler.
    ''' </summary>
    Private _KeyADown As Boolean
    Private _KeyBDown As Boolean
    ''' <summary>
    ''' Clone of a dragged handle as it was before the drag, with Tag holding the live handle.
    ''' Ctrl+Z restores from it, and Leave drops it.
    ''' </summary>
    Private _DragPoint As ABPoint
    ''' <summary>
    ''' First mouse location of a left-button move in picking mode; Point.Empty means it has not
    ''' been recorded yet. MouseUp_PickingMode resets it.
    ''' </summary>
    Private _OriginalDragLocation As Point
    ''' <summary>
    ''' Screen offset from the mouse to a dragged text's own point, so the text moves with the grab
    ''' point. It is zero for any other handle.
    ''' </summary>
    Private _TextDragOffset As Size
    ''' <summary>
    ''' Press location that starts a rubber band; Point.Empty means none. _OtherCorner is the latest
    ''' mouse position, and _SelectionBox is the normalised rectangle between the two.
    ''' </summary>
    Private _FirstCorner As Point
    Private _OtherCorner As Point
    Private _SelectionBox As Rectangle
    ''' <summary>
    ''' True makes each matrix build fit all content into the client area and centre it. Wheel zoom
    ''' and panning clear it, and a middle double-click sets it again.
    ''' </summary>
    Private _AutoScale As Boolean
    ''' <summary>
    ''' Uniform plot-to-screen scale in pixels per plot unit. It divides PenWidth and multiplies the
    ''' preview arrow and centre-mark sizes.
    ''' </summary>
    Private _ScaleFactor As Single
    ''' <summary>
    ''' True once a picking-mode drag has grabbed a handle. It suppresses the snap square and tells
    ''' MouseUp_PickingMode that the press was a drag, not a box selection.
    ''' </summary>
    Private _ObjectDragActivated As Boolean

    ''' <summary>
    ''' Valid points of the visible primary series and of every secondary series, in build order.
    ''' MouseDown searches it backwards for hits, and snapping, box selection and the bounding box
    ''' use it too.
    ''' </summary>
    Private _AllPointList As List(Of ABPoint)
    ''' <summary>
    ''' Plot coordinates of pool and break series points. With more than two entries, a dashed box
    ''' is drawn around them and its size is reported.
    ''' </summary>
    Private _BoundingBoxPointList As List(Of PointF)
    ''' <summary>
    ''' Perimeter of all pool series, rounded to a quarter unit by CreateGraphicsPath.
    ''' </summary>
    Private _PlotPerimeter As Double
    ''' <summary>
    ''' Box extents in plot units. DrawToScreen rounds them to a quarter unit and resets them to
    ''' zero when nothing can be drawn.
    ''' </summary>
    Private _BoxLength As Double
    Private _BoxWidth As Double
    ''' <summary>
    ''' Path entries in plot coordinates, rebuilt by CreateGraphicsPath. The list is Nothing until
    ''' the first build, and Paint and PrintPlot trigger a build in that case.
    ''' </summary>
    Private _GraphicsPathAttrList As List(Of GraphicsPathAttributes)
    ''' <summary>
    ''' Label entries in plot coordinates, rebuilt together with the paths.
    ''' </summary>
    Private _TextAttrList As List(Of TextAttributes)

    ''' <summary>
    ''' Static plot rendered at the current matrix and sized to the client area. Nothing makes the
    ''' next DrawToScreen recompute the matrix and redraw the plot.
    ''' </summary>
    Private _Buffer As Bitmap
    ''' <summary>
    ''' Point within SnapSensitive pixels of the cursor during a drawing command. A command click
    ''' uses it in place of the free mouse location.
    ''' </summary>
    Private _SnapPoint As ABPoint
    ''' <summary>
    ''' Highlighted object: its handles can be dragged and a left double-click edits it.
    ''' DrawObjectState clears it when it is no longer in the document and is not a point.
    ''' </summary>
    Private _ActiveObject As IABObject
    ''' <summary>
    ''' Multi-selection. DrawObjectState outlines each entry except the active object, and Shift
    ''' extends the selection.
    ''' </summary>
    Private _SelectedObjects As List(Of IABObject)
    Private _ActiveCommand As Commands
    ''' <summary>
    ''' True while an overlay must be painted on a copy of the buffer: a rubber band, a command
    ''' preview or the print window. The copy keeps _Buffer unchanged, so the overlay can follow the
    ''' mouse without rebuilding the plot.
    ''' </summary>
    Private _SecondBufferRequired As Boolean
    ''' <summary>
    ''' Direction flag passed to the perimeter path builders. Space toggles it, and
    ''' ResetToReadyState sets it to True when the perimeter command starts.
    ''' </summary>
    Private _PerimeterDimensionDirection As Boolean
    ''' <summary>
    ''' Font for the dimension previews, created on first use from the dimension or perimeter
    ''' settings. ResetToReadyState and the Disposed handler dispose it. Every command change goes
    ''' through ResetToReadyState, so each dimension command gets its own font.
    ''' </summary>
    Private _TempFont As Font

    Private _Point1 As ABPoint  'Holds the first point selected by the user
    Private _Point2 As ABPoint  'Holds the second point selected by the user

#End Region

#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Sets the defaults used before a document is drawn: auto scale with factor 1, picking mode
    ''' and an empty selection. The two control styles double-buffer WinForms painting in Paint.
    ''' DrawPlot draws through CreateGraphics outside Paint, and there the whole frame comes from a
    ''' single DrawImage of _Buffer or its copy.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        _AutoScale = True
        _ScaleFactor = 1

        _LabelFont = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Regular, GraphicsUnit.Point)
        _PlotLabelFont = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Regular, GraphicsUnit.Point)

        _StringFormatCenterMiddle = New StringFormat(StringFormat.GenericDefault)
        _StringFormatCenterMiddle.Alignment = StringAlignment.Center
        _StringFormatCenterMiddle.LineAlignment = StringAlignment.Center

        _StringFormatLeftMiddle = New StringFormat(StringFormat.GenericDefault)
        _StringFormatLeftMiddle.Alignment = StringAlignment.Near
        _StringFormatLeftMiddle.LineAlignment = StringAlignment.Center

        _StringFormatRightMiddle = New StringFormat(StringFormat.GenericDefault)
        _StringFormatRightMiddle.Alignment = StringAlignment.Far
        _StringFormatRightMiddle.LineAlignment = StringAlignment.Center

        ' The fixed pens and brushes below are created once and disposed in the Disposed handler.
        _PenSnapPoint = New Pen(Color.Yellow)
        _PenSnapPoint.Width = 2
        _PenSelection = New Pen(Color.SlateGray)
        _PenDashWhite = New Pen(Color.White)
        ' Dash lengths are multiples of the pen width, so at width 1 this is 2 pixels on and 6
        ' off.
        _PenDashWhite.DashPattern = New Single() {2, 6}
        _PenThickDashOrange = New Pen(Color.Orange)
        _PenThickDashOrange.DashPattern = New Single() {4, 2}
        _PenThickDashOrange.Width = 2

        ' Capacities are only starting sizes; the inner dictionaries grow as new colours arrive.
        _PenList = New Dictionary(Of DashStyle, Dictionary(Of Color, Pen))(5)
        _PenList.Add(DashStyle.Solid, New Dictionary(Of Color, Pen)(20))
        _PenList.Add(DashStyle.Dash, New Dictionary(Of Color, Pen)(5))
        _PenList.Add(DashStyle.Dot, New Dictionary(Of Color, Pen)(5))
        _PenList.Add(DashStyle.DashDot, New Dictionary(Of Color, Pen)(5))
        _PenList.Add(DashStyle.DashDotDot, New Dictionary(Of Color, Pen)(5))

        _BrushSelection = New SolidBrush(Color.FromArgb(150, 0, 128, 128))
        _BrushPrintWindow = New SolidBrush(Color.FromArgb(150, 128, 128, 128))
        _BrushList = New Dictionary(Of Color, SolidBrush)(20)

        _SelectedObjects = New List(Of IABObject)(50)
        _ActiveCommand = Commands.PickingMode

        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' Attached here rather than through Handles like the other mouse handlers. It runs for
        ' every mouse move over the control.
        AddHandler Me.MouseMove, AddressOf ABGraphControl_MouseMove
    End Sub

#End Region

#Region " SHARED HELPERS "

    ''' <summary>
    ''' Straight-line distance: (0,0) to (3,4) gives 5.
    ''' </summary>
    Public Shared Function GetDistance(ByVal Point1 As PointF, ByVal point2 As PointF) As Double
        Return Math.Sqrt((Point1.X - point2.X) ^ 2 + (Point1.Y - point2.Y) ^ 2)
    End Function

    ''' <summary>
    ''' True when Location lies within Tolerance of the segment from Point1 to Point2. Example:
    ''' segment (0,0)-(10,0), location (5,1) and tolerance 2. Both endpoint distances are about
    ''' 5.10, not above the length 10, and the perpendicular distance is 1, so the result is True.
    ''' </summary>
    Public Shared Function IsLocationOnLine(ByVal Location As PointF, ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal Tolerance As Single) As Boolean
        Dim LineLength As Double
        Dim Distance1 As Double
        Dim Distance2 As Double
        Dim x As Single
        Dim x1 As Single = Point1.X
        Dim x2 As Single
        Dim y As Single
        Dim y1 As Single = Point1.Y

        x2 = Point2.X
        Dim y2 As Single = Point2.Y
        x = Location.X
        y = Location.Y

        LineLength = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
        Distance1 = Math.Sqrt((x1 - x) ^ 2 + (y1 - y) ^ 2)
        Distance2 = Math.Sqrt((x2 - x) ^ 2 + (y2 - y) ^ 2)

        'The location must lie between the two end points
        If Distance1 <= LineLength AndAlso Distance2 <= LineLength Then
            ' The line through both points is lineA*x + lineB*y + lineC = 0. The absolute value of
            ' that expression, divided by the coefficient norm, is the perpendicular distance. For
            ' a zero-length segment, only the end point itself passes the endpoint test. The
            ' division then gives NaN, which fails the comparison, so the result is False.
            Dim lineA As Single = y2 - y1
            Dim lineB As Single = x1 - x2
            Dim lineC As Single = x2 * y1 - x1 * y2
            Dim DistanceToLine As Double = Math.Abs(lineA * x + lineB * y + lineC) / Math.Sqrt(lineA ^ 2 + lineB ^ 2)
            Return DistanceToLine <= Tolerance
        End If

        Return False
    End Function

    ''' <summary>
    ''' Grows the running bounds to cover one point. Callers start from Single.MaxValue and
    ''' Single.MinValue, so the first point sets all four values.
    ''' </summary>
    Private Shared Sub SetMinMax(ByVal Point As PointF, ByRef MinX As Single, ByRef MinY As Single, ByRef MaxX As Single, ByRef MaxY As Single)
        If Point.X < MinX Then MinX = Point.X
        If Point.X > MaxX Then MaxX = Point.X
        If Point.Y < MinY Then MinY = Point.Y
        If Point.Y > MaxY Then MaxY = Point.Y
    End Sub

    ''' <summary>
    ''' Moves the fractional part to the nearest quarter step. A fraction below 0.125 goes down to
    ''' the whole number, below 0.375 becomes .25, below 0.625 becomes .5, below 0.875 becomes .75,
    ''' and anything higher goes up to the next whole number. Worked examples: 3.1 gives 3, 3.2
    ''' gives 3.25, 3.6 gives 3.5, 3.9 gives 4, and a whole number stays as it is. Negative values
    ''' work from the floor, so -0.1 gives 0.
    ''' </summary>
    Private Shared Function RoundToNearestQuarter(ByVal value As Double) As Double
        Dim fraction As Double
        Dim wholePart As Double = Math.Floor(value)
        fraction = value - wholePart

        If fraction >= 0.125 AndAlso fraction < 0.375 Then Return wholePart + 0.25
        If fraction >= 0.375 AndAlso fraction < 0.625 Then Return wholePart + 0.5
        If fraction >= 0.625 AndAlso fraction < 0.875 Then Return wholePart + 0.75
        If fraction >= 0.875 AndAlso fraction < 1 Then Return wholePart + 1

        Return wholePart
    End Function

#End Region

#Region " NEW DRAW EVENT HANDLERS "

    ''' <summary>
    ''' Releases every GDI+ object the control created: fixed fonts, formats, pens and brushes, the
    ''' path entries still cached, every pen and brush in the two caches, the preview font and the
    ''' buffer. Cached pens are disposed only here because many path entries share them.
    ''' </summary>
    Private Sub ABGraphControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        _StringFormatCenterMiddle.Dispose()
        _StringFormatLeftMiddle.Dispose()
        _StringFormatRightMiddle.Dispose()
        _LabelFont.Dispose()
        _PlotLabelFont.Dispose()
        _PenSnapPoint.Dispose()
        _PenSelection.Dispose()
        _PenDashWhite.Dispose()
        _PenThickDashOrange.Dispose()
        _BrushSelection.Dispose()
        _BrushPrintWindow.Dispose()

        'Clean up the pens and nodes
        If _GraphicsPathAttrList IsNot Nothing Then
            For Each GraphicsPathAttr As GraphicsPathAttributes In _GraphicsPathAttrList
                GraphicsPathAttr.Dispose()
            Next
        End If

        For Each BrushColor As SolidBrush In _BrushList.Values
            BrushColor.Dispose()
        Next

        For Each penColorList As Dictionary(Of Color, Pen) In _PenList.Values
            For Each pn As Pen In penColorList.Values
                pn.Dispose()
            Next
        Next

        If _TempFont IsNot Nothing Then
            _TempFont.Dispose()
            _TempFont = Nothing
        End If

        Me.ClearBuffer()

    End Sub

    ''' <summary>
    ''' A new client size changes both the bitmap size and, under auto scale, the fit. Clearing the
    ''' buffer makes the repaint rebuild both.
    ''' </summary>
    Private Sub ABGraphControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.ClearBuffer()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Key presses made while another control had focus never reached KeyDown or KeyUp, so the A
    ''' and B key states are read from Windows when focus returns. The high bit, 32768, is set while
    ''' a key is down. Where user32 has no GetKeyState (Mono), both keys count as up.
    ''' </summary>
    Private Sub ABGraphControl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        Try
            Me._KeyADown = ((GetKeyState(System.Windows.Forms.Keys.A) And 32768) = 32768)
            Me._KeyBDown = ((GetKeyState(System.Windows.Forms.Keys.B) And 32768) = 32768)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Me._KeyADown = False
            Me._KeyBDown = False
        End Try
    End Sub

    ''' <summary>
    ''' Losing focus cancels a running preview through ResetToReadyState and forgets the undo clone,
    ''' so Ctrl+Z cannot act on an earlier drag. It also clears the status text.
    ''' </summary>
    Private Sub ABGraphControl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If Me._SecondBufferRequired Then
            'There is a second buffer that is partially overcoming the status
            'Reset everything to its ground state or leader will be in a weird status
            'when we return to the form
            Me.ResetToReadyState(Me._ActiveCommand)
        End If
        If Me._DragPoint IsNot Nothing Then
            Me._DragPoint = Nothing
        End If
        Me.SetStatusMessage(Nothing)
    End Sub

    ''' <summary>
    ''' Builds the geometry only when none exists. Otherwise Paint reuses the cached lists, and
    ''' DrawToScreen reuses _Buffer if it still exists.
    ''' </summary>
    Private Sub ABGraphControl_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Me._GraphicsPathAttrList Is Nothing Then
            Me.ClearBuffer()
            Me.CreateGraphicsPath()
        End If
        ' Restricts output to the invalidated area. DrawToScreen still draws the whole buffer and
        ' overlay, and GDI+ discards whatever falls outside the clip.
        e.Graphics.SetClip(e.ClipRectangle)
        Me.DrawToScreen(e.Graphics)
        ' Mono copies its double buffer to the window before it disposes this Graphics, so the
        ' buffer's drawing is flushed here or only the background arrives.
        e.Graphics.Flush()
    End Sub

    ''' <summary>
    ''' Zooms by a tenth of the current scale per notch: at scale 2, one notch in gives 2.2 and one
    ''' notch out gives 1.8. Auto scale is turned off so the chosen zoom survives the rebuild.
    ''' </summary>
    Private Sub ABGraphControl_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseWheel
        If Me._TransformMatrix Is Nothing Then Exit Sub
        Me._AutoScale = False
        Dim delta As Single
        delta = Me._ScaleFactor / 10
        ' Zooming out is refused once a tenth of the scale is 0.05 or less, that is at a scale of
        ' 0.5 or below. Zooming in passes at any scale, and Math.Max keeps the result at
        ' MinScaleValue or more.
        If delta > 0.05F OrElse Math.Sign(e.Delta) > 0 Then
            Me._ScaleFactor = Math.Max(Me._ScaleFactor + Math.Sign(e.Delta) * delta, MinScaleValue)
            ' Stores the plot point under the cursor before the rebuild.
            ' GetScreenTransformationMatrix compares where that point lands under the old and new
            ' matrices and shifts the view so it stays under the mouse. Off the plot the stored
            ' point is Nothing and no shift is applied.
            Me._MouseWheelPosition = Me.GetPlotPointFromScreenLocation(e.Location)
            Me.ClearBuffer()
            Me.DrawPlot(False)
        End If
    End Sub

    ''' <summary>
    ''' A middle double-click returns to auto scale and refits the plot. A left double-click opens
    ''' the properties dialog for an active line, arrow or text entity, but only when the click
    ''' lands on that entity.
    ''' </summary>
    Private Sub ABGraphControl_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDoubleClick
        If Me._TransformMatrix Is Nothing Then Exit Sub
        Select Case e.Button
            Case MouseButtons.Middle
                Me._AutoScale = True
                Me.ClearBuffer()
                Me.DrawPlot(False)

            Case MouseButtons.Left

                If Me._ActiveObject Is Nothing Then Exit Sub

                'This is a very time consuming expression. There were enough repetition 
                'In the original code that had to simplify them here.
                If Not TypeOf Me._ActiveObject Is ABLineBase AndAlso _
                        Not TypeOf Me._ActiveObject Is ABArrowBase AndAlso _
                        Not TypeOf Me._ActiveObject Is ABTextBase Then
                    Exit Sub
                End If

                ' After OK, the geometry is rebuilt with DrawPlot(True) so edited colours, styles
                ' or text appear.
                If Me._ActiveObject.IsOn(e.Location, My.Settings.SelectionSensitive) Then
                    Dim objProperties As New frmProperties(Me._ActiveObject)
                    If objProperties.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Me._SecondBufferRequired = False
                        Me.DrawPlot(True)
                        Me._Document.SetDocumentDirty(False)
                    End If
                    objProperties.Dispose()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' MouseDown only records how a gesture starts. A middle press starts a pan. A left press in
    ''' picking mode tries drawing objects first, then series points, both from the top of the
    ''' drawing order, and otherwise records the start of a rubber band. Drawing commands act on
    ''' MouseUp instead.
    ''' </summary>
    Private Sub ABGraphControl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown
        If Me._TransformMatrix Is Nothing Then Exit Sub
        Select Case e.Button
            Case MouseButtons.Middle
                Me._OriginalPanPoint = e.Location
                Me.Cursor = Cursors.NoMove2D

            Case MouseButtons.Left
                If Me._ActiveCommand = Commands.PickingMode Then

                    'Lets determine if the user clicked on anything first by checking if
                    'the mouse is over an object (note we traverse the list backwards to check the top objects first).
                    'If we found something then return.
                    Dim drawingObject As IABObject
                    ' Searches backwards so the entity drawn last, which lies on top, wins when
                    ' several overlap the click.
                    For i As Integer = Me._Document.DrawingObjectList.Count - 1 To 0 Step -1
                        drawingObject = Me._Document.DrawingObjectList(i)
                        If drawingObject.IsOn(e.Location, My.Settings.SelectionSensitive) Then
                            Me.DrawingItemClicked(drawingObject)
                            Return
                        End If
                    Next

                    'If there where no object then lets check if we clicked on a ABPoint object
                    For i As Integer = Me._AllPointList.Count - 1 To 0 Step -1
                        Dim p As ABPoint
                        p = Me._AllPointList(i)
                        ' Screen coordinates are reset when the matrix changes and computed on
                        ' demand here, so only the points actually tested pay the cost.
                        If Not p.IsScreenCoordinateDefined Then
                            p.CalculateScreenCoordinates(Me._TransformMatrix)
                        End If
                        If p.IsOn(e.Location, My.Settings.SelectionSensitive) Then
                            Me.DrawingItemClicked(p)
                            ' The event follows DrawingItemClicked, so handlers already see the
                            ' point as ActiveObject.
                            RaiseEvent PointClickActivate(Me, New ABPointEventArgs(p))
                            Return
                        End If
                    Next

                    'Didn't hit a point either so this is a drag selection operation. Lets remember the location
                    Me._FirstCorner = e.Location

                End If
        End Select
    End Sub

    ''' <summary>
    ''' A middle drag pans the plot. In picking mode a left drag stretches the selection box, or
    ''' drags a handle of the active object once the mouse has moved DragSensitive pixels; the
    ''' original handle is kept in _DragPoint for Ctrl+Z. Any other command tracks the snap point
    ''' and, after the first click, the second point of the preview.
    ''' </summary>
    Private Sub ABGraphControl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Me._TransformMatrix Is Nothing Then Exit Sub

        ' A middle-button pan takes priority over any command, including a preview in progress.
        If e.Button = MouseButtons.Middle Then
            If Not Me._OriginalPanPoint.IsEmpty Then
                'Move the plot by the distance the mouse moved since the last event
                Me._AutoScale = False
                ' Each move adds only the distance since the last event, then makes the current
                ' location the new reference: a move from (100,100) to (110,95) adds 10 to _dx and
                ' -5 to _dy. The cleared buffer forces the matrix to be rebuilt with the new
                ' offsets.
                Me._dx += e.X - Me._OriginalPanPoint.X
                Me._dy += e.Y - Me._OriginalPanPoint.Y
                Me._OriginalPanPoint = e.Location
                Me.ClearBuffer()
                Me.DrawPlot(False)
            End If

        ElseIf Me._ActiveCommand = Commands.PickingMode Then
            If e.Button <> MouseButtons.Left Then Exit Sub

            ' A rubber band started by MouseDown on empty space takes priority over dragging the
            ' active object.
            If Not Me._FirstCorner.IsEmpty Then
                'We are making a drag selection. The box runs from the first corner to the mouse.
                Me._OtherCorner = e.Location
                ' The box is normalised whatever the drag direction: first corner (50,80) and
                ' mouse (20,100) give left 20, top 80, right 50 and bottom 100.
                Me._SelectionBox = Rectangle.FromLTRB(Math.Min(Me._FirstCorner.X, Me._OtherCorner.X), _
                                                      Math.Min(Me._FirstCorner.Y, Me._OtherCorner.Y), _
                                                      Math.Max(Me._FirstCorner.X, Me._OtherCorner.X), _
                                                      Math.Max(Me._FirstCorner.Y, Me._OtherCorner.Y))
                ' The box exists only in the overlay, so the buffer is reused and only the copy is
                ' redrawn.
                Me._SecondBufferRequired = True
                Me.DrawPlot(False)

            ElseIf Me._ActiveObject IsNot Nothing Then
                ' A handle is grabbed once, on the first move that gets DragSensitive pixels away
                ' from the first recorded location. Until then, small movements do nothing.
                If Not Me._ObjectDragActivated Then
                    ' The location is kept from the first move with the button down, and the
                    ' handle is looked up there once the mouse has gone far enough from it.
                    If Me._OriginalDragLocation.IsEmpty Then
                        Me._OriginalDragLocation = e.Location
                    ElseIf Me.GetDistance(Me._OriginalDragLocation, e.Location) >= My.Settings.DragSensitive Then
                        'Points of a series can only be moved when the user allows it
                        If TypeOf Me._ActiveObject Is ABPoint AndAlso Not My.Settings.AllowDragPoint Then Exit Sub

                        Dim DragObject As IABObject
                        ' The search uses the recorded start location, not the current one, so the
                        ' handle under the initial press is found even after the mouse has moved
                        ' on.
                        DragObject = Me._ActiveObject.GetDragPoint(Me._OriginalDragLocation, My.Settings.SelectionSensitive)
                        If DragObject Is Nothing Then Exit Sub

                        'Remember where the handle was so that Ctrl+Z can put it back
                        Me._DragPoint = DirectCast(DirectCast(DragObject, ABPoint).Clone(), ABPoint)
                        ' The clone keeps the old coordinates while Tag points to the live handle.
                        ' Every later move and Ctrl+Z go through the Tag.
                        Me._DragPoint.Tag = DragObject

                        ' A text is grabbed anywhere in its box, so the offset from the mouse to
                        ' its text point is kept and the text does not jump to the mouse.
                        If TypeOf Me._ActiveObject Is ABTextBase AndAlso _
                                DragObject Is DirectCast(Me._ActiveObject, ABTextBase).TextPoint Then
                            ' The text point's screen coordinates may have been reset by a matrix
                            ' change, so they are computed before the offset is taken.
                            Dim TextPoint As ABPoint = DirectCast(DragObject, ABPoint)
                            If Not TextPoint.IsScreenCoordinateDefined Then
                                TextPoint.CalculateScreenCoordinates(Me._TransformMatrix)
                            End If
                            ' Example: a text point at (200,150) and a press at (190,160) give an
                            ' offset of (10,-10). A mouse at (300,300) then places the text point
                            ' at (310,290), and the text keeps its position relative to the
                            ' cursor.
                            Me._TextDragOffset = New Size(CInt(TextPoint.ScreenCoordinates.X) - Me._OriginalDragLocation.X, _
                                                          CInt(TextPoint.ScreenCoordinates.Y) - Me._OriginalDragLocation.Y)
                        End If

                        ' Shown once, when the drag starts; MouseUp_PickingMode clears it.
                        Me.SetStatusMessage("Release the mouse at the new location (hold down A or B to keep that distance, CTRL+Z to undo).")
                        Me._ObjectDragActivated = True
                    End If
                End If

                If Me._ObjectDragActivated Then
                    Dim NewPoint As ABPoint
                    ' Adds the text offset, which is zero for every handle that is not a text
                    ' point.
                    Dim Location As Point = Point.Add(e.Location, Me._TextDragOffset)
                    ' The live handle. Its Series decides which plot the conversion uses and, in
                    ' the fixed modes, supplies the distance that must stay constant.
                    Dim RelativePoint As ABPoint = DirectCast(Me._DragPoint.Tag, ABPoint)

                    If Me._KeyADown Then
                        NewPoint = Me.GetPlotPointFromScreenLocation(Location, RelativePoint, DragMode.FixALocation)
                    ElseIf Me._KeyBDown Then
                        NewPoint = Me.GetPlotPointFromScreenLocation(Location, RelativePoint, DragMode.FixBLocation)
                    Else
                        NewPoint = Me.GetPlotPointFromScreenLocation(Location, RelativePoint, DragMode.FreeMode)
                    End If

                    'Off the plot there is no valid point, so the handle stays where it was
                    If NewPoint Is Nothing Then Exit Sub

                    ' The new point gets screen coordinates before SetDragPointTo so the moved
                    ' handle can be drawn at once. The entity then recomputes its own screen
                    ' geometry from the matrix.
                    NewPoint.CalculateScreenCoordinates(Me._TransformMatrix)
                    Me._ActiveObject.SetDragPointTo(NewPoint)
                    Me._ActiveObject.CalculateScreenCoordinates(Me._TransformMatrix)
                    RaiseEvent PointPositionChanged(Me, EventArgs.Empty)
                    Me._Document.SetDocumentDirty(True)
                End If
            End If

        Else
            'Look for a point to snap to: series points first, then the stakes, then the drawing objects
            Dim SnapSize As Single = My.Settings.SnapSensitive
            ' A square with sides of twice SnapSensitive, centred on the mouse. With a value of 5
            ' and the mouse at (100,100), it runs from (95,95) to (105,105).
            Dim SnapArea As New RectangleF(e.X - SnapSize, e.Y - SnapSize, SnapSize * 2, SnapSize * 2)
            Dim SnapPoint As ABPoint = Nothing

            ' Stake points that are Nothing or not valid are filtered out. _PointX and _PointY
            ' stay Nothing until a valid secondary plot is built.
            Dim StakePoints() As ABPoint = {Me._PointA, Me._PointB, Me._PointX, Me._PointY}
            ' Series points come before stake points and the first match wins, so a series point
            ' lying on a stake end takes precedence.
            For Each p As ABPoint In Me._AllPointList.Concat(StakePoints.Where(Function(s) s IsNot Nothing AndAlso s.IsValid))
                If Not p.IsScreenCoordinateDefined Then
                    p.CalculateScreenCoordinates(Me._TransformMatrix)
                End If
                If p.GetSnapPoint(SnapArea) IsNot Nothing Then
                    SnapPoint = p
                    Exit For
                End If
            Next

            ' Drawing entities are asked only when no point matched. Their GetSnapPoint result is
            ' cast to ABPoint, so it yields an ABPoint or Nothing.
            If SnapPoint Is Nothing Then
                For Each objDrawingEntity As IABObject In Me._Document.DrawingObjectList
                    If Not objDrawingEntity.IsValid Then Continue For
                    SnapPoint = DirectCast(objDrawingEntity.GetSnapPoint(SnapArea), ABPoint)
                    If SnapPoint IsNot Nothing Then Exit For
                Next
            End If

            ' Before the first click there is no preview, so the control redraws only when the
            ' snap target changes, not on every move.
            If Me._Point1 Is Nothing Then
                'Only the snap square can change before the first click
                If Me._SnapPoint IsNot SnapPoint Then
                    Me._SnapPoint = SnapPoint
                    Me.DrawPlot(False)
                End If
                Exit Sub
            End If

            ' Once a command has its first point, the snap target and the preview are refreshed on
            ' every move.
            Me._SnapPoint = SnapPoint
            ' Points reset by a matrix change get their screen coordinates on demand.
            If Not Me._Point1.IsScreenCoordinateDefined Then
                Me._Point1.CalculateScreenCoordinates(Me._TransformMatrix)
            End If

            ' Perimeter dimensions take no free end point. Without a snap point in the start
            ' point's series, other than the start itself, _Point2 is Nothing and a second click
            ' does nothing.
            If Me._ActiveCommand = Commands.DrawPerimeterDimension Then
                'The end point has to be another point of the start point's series
                If Me._SnapPoint IsNot Nothing AndAlso Me._SnapPoint IsNot Me._Point1 AndAlso _
                        Me._SnapPoint.Series Is Me._Point1.Series Then
                    Me._Point2 = Me._SnapPoint
                Else
                    Me._Point2 = Nothing
                End If

            ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso _
                    (Me._ActiveCommand = Commands.DrawLine OrElse Me._ActiveCommand = Commands.DrawLinearDimension OrElse _
                     Me._ActiveCommand = Commands.DrawLeader) Then
                'Keep the second point of a line, dimension or leader horizontal or vertical from the first one on screen
                Dim ptf1 As PointF = Me._Point1.ScreenCoordinates
                ' Whichever screen axis the mouse moved further along decides the direction. A
                ' first point at (100,100) and the mouse at (160,120) give a horizontal pick at
                ' (160,100). Snap points are ignored while Ctrl is down.
                If Math.Abs(e.X - ptf1.X) >= Math.Abs(e.Y - ptf1.Y) Then
                    Me._Point2 = Me.GetPlotPointFromScreenLocation(Point.Round(New PointF(e.X, ptf1.Y)))
                Else
                    Me._Point2 = Me.GetPlotPointFromScreenLocation(Point.Round(New PointF(ptf1.X, e.Y)))
                End If

            ElseIf Me._SnapPoint IsNot Nothing Then
                ' The snapped point object itself is passed on to the entity constructor at the
                ' second click.
                Me._Point2 = Me._SnapPoint
            Else
                ' Off the plot this is Nothing. That blanks the preview, and clicks do nothing
                ' until the mouse is back over the plot.
                Me._Point2 = Me.GetPlotPointFromScreenLocation(e.Location)
            End If

            Me._SecondBufferRequired = True
            Me.DrawPlot(False)
        End If
    End Sub

    ''' <summary>
    ''' A left release runs the step of the active command. Each MouseUp_ method that returns an
    ''' entity hands it back to be added here.
    ''' </summary>
    Private Sub ABGraphControl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseUp
        If Me._TransformMatrix Is Nothing Then Exit Sub
        Select Case e.Button
            Case MouseButtons.Middle
                ' Assigning Nothing to the Point structure gives Point.Empty, which MouseMove
                ' reads as no pan.
                Me._OriginalPanPoint = Nothing
                Me.Cursor = Cursors.Default

            Case MouseButtons.Left
                Dim DrawingObject As IABObject = Nothing
                Select Case Me._ActiveCommand
                    Case Commands.PickingMode
                        Me.MouseUp_PickingMode()

                    Case Commands.DrawLinearDimension
                        DrawingObject = Me.MouseUp_LinearDimension(e.Location)

                    Case Commands.DrawPerimeterDimension
                        DrawingObject = Me.MouseUp_PerimeterDimension()

                    Case Commands.DrawLine
                        DrawingObject = Me.MouseUp_Line(e.Location)

                    Case Commands.DrawRectangle
                        DrawingObject = Me.MouseUp_Rectangle(e.Location)

                    Case Commands.DrawCircle
                        DrawingObject = Me.MouseUp_Circle(e.Location)

                    Case Commands.DrawLeader
                        DrawingObject = Me.MouseUp_Leader(e.Location)

                    Case Commands.DrawText
                        DrawingObject = Me.MouseUp_Text(e.Location)

                    Case Commands.DrawGrid
                        DrawingObject = Me.MouseUp_Grid(e.Location)

                    Case Commands.SelectPrintArea
                        Me.MouseUp_SelectWindow(e.Location)
                End Select

                ' An entity arrives only on the second click of a two-click command or from a
                ' confirmed dialog.
                If DrawingObject IsNot Nothing Then
                    Me._Document.AddEntity(DrawingObject)
                    Me._SecondBufferRequired = False
                    ' DrawPlot(True) rebuilds the lists and clears the buffer, so the matrix is
                    ' rebuilt too. DrawToScreen recomputes every object's screen coordinates only
                    ' when the matrix actually changes, so the new entity computes its own
                    ' coordinates afterwards.
                    Me.DrawPlot(True)
                    Me._Document.SetDocumentDirty(False)
                    DrawingObject.CalculateScreenCoordinates(Me._TransformMatrix)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A release ends either a handle drag or a rubber band. A plain click on an object was already
    ''' handled in MouseDown and leaves _FirstCorner empty, so nothing more happens here.
    ''' </summary>
    Private Sub MouseUp_PickingMode()
        'End any dragging occuring on the screen
        Me._OriginalDragLocation = Nothing
        Me._TextDragOffset = Nothing

        If Me._ObjectDragActivated Then
            'We were just dragging an object so don't attempt to do anything else.
            Me._ObjectDragActivated = False
            Me.DrawPlot(False)
            Me.SetStatusMessage(Nothing)

        ElseIf Not Me._FirstCorner.IsEmpty Then
            'We were just make a drag selection on the screen
            'Traverse all drawing objects and select all which are within the selection box drawn on screen
            Dim KeepPreviousSelection As Boolean
            KeepPreviousSelection = False

            ' With Shift the current selection stays, and points and drawing entities already in it
            ' are not added twice. Without Shift it is replaced.
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                'If we hold down the shift key then add to selection list
                KeepPreviousSelection = True
            Else
                'If we release without holding down Shift then clear the SelectedObjects.
                Me._SelectedObjects.Clear()
                Me._ActiveObject = Nothing
            End If

            ' A press released without moving leaves _OtherCorner empty. Without Shift, that click
            ' only clears the selection and the active object.
            If Not Me._OtherCorner.IsEmpty Then
                For Each p As ABPoint In Me._AllPointList
                    If p.IsValid Then
                        If Not p.IsScreenCoordinateDefined Then
                            p.CalculateScreenCoordinates(Me._TransformMatrix)
                        End If
                        ' Without Shift the list was just cleared, so the duplicate test is
                        ' skipped. Points only need to be valid, while entities must also be
                        ' selectable.
                        If p.IsWithinBox(Me._SelectionBox) AndAlso (KeepPreviousSelection = False OrElse Not Me._SelectedObjects.Contains(p)) Then
                            Me._SelectedObjects.Add(p)
                        End If
                    End If
                Next

                For Each objDrawingEntity As IABObject In Me._Document.DrawingObjectList
                    If objDrawingEntity.IsSelectable AndAlso objDrawingEntity.IsValid AndAlso _
                            objDrawingEntity.IsWithinBox(Me._SelectionBox) Then
                        If KeepPreviousSelection = False OrElse Not Me._SelectedObjects.Contains(objDrawingEntity) Then
                            Me._SelectedObjects.Add(objDrawingEntity)
                        End If
                    End If
                Next
            End If

            ' Clearing the band and the overlay flag lets the redraw show only the buffer and the
            ' highlights.
            Me._FirstCorner = Point.Empty
            Me._OtherCorner = Point.Empty
            Me._SelectionBox = Rectangle.Empty
            Me._SecondBufferRequired = False
            Me.DrawPlot(False)
        End If
    End Sub

    ''' <summary>
    ''' Two-click print window. The first click stores a corner from the snap point or the mouse.
    ''' The second click hands both corners to WindowSelectionCompleted and clears them, leaving the
    ''' command unchanged. Clicks that arrive while the control lacks focus are ignored.
    ''' </summary>
    Private Sub MouseUp_SelectWindow(ByVal Location As Point)
        If Not Me.Focused Then Exit Sub

        If Me._Point1 Is Nothing Then
            If Me._SnapPoint Is Nothing Then
                Me._Point1 = Me.GetPlotPointFromScreenLocation(Location)
            Else
                Me._Point1 = Me._SnapPoint
            End If

            ' Off the plot, _Point1 stays Nothing, so no prompt is shown and the next click tries
            ' again.
            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Select the other corner to define the print area")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            Dim args As New WindowSelectionEventArgs(Me._Point1, Me._Point2)
            Me._Point1 = Nothing
            Me._Point2 = Nothing
            RaiseEvent WindowSelectionCompleted(Me, args)
        End If
    End Sub

    ''' <summary>
    ''' The first click sets _Point1 from the snap point or the mouse. The second click builds the
    ''' dimension only if MouseMove left a _Point2. Both points are then cleared, so this command
    ''' stays active for the next dimension. The line, rectangle and circle methods below follow the
    ''' same steps.
    ''' </summary>
    Private Function MouseUp_LinearDimension(ByVal Location As Point) As ABLinearDimension
        Dim DrawingEntity As ABLinearDimension = Nothing

        If Not Me.Focused Then Return Nothing

        If Me._Point1 Is Nothing Then
            'This is the first point from the first command click
            If Me._SnapPoint Is Nothing Then
                Me._Point1 = Me.GetPlotPointFromScreenLocation(Location)
            Else
                Me._Point1 = Me._SnapPoint
            End If

            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Select the second dimension point (hold down CTRL to go to horizontal or vertical only).")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            ' Start and end are the clicked or snapped ABPoint objects themselves.
            DrawingEntity = New ABLinearDimension(Me._Point1, Me._Point2)
            Me._Point1 = Nothing
            Me._Point2 = Nothing
            Me.SetStatusMessage("Select the first dimension point.")
        End If

        Return DrawingEntity
    End Function
    ''' <summary>
    ''' The start must be a snap point that is not an orphan, and MouseMove then offers end points
    ''' only from that point's series.
    ''' </summary>
    Private Function MouseUp_PerimeterDimension() As ABPerimeterDimension
        Dim DrawingEntity As ABPerimeterDimension = Nothing

        If Not Me.Focused Then Return Nothing

        If Me._Point1 Is Nothing Then
            'This is the first point from the first command click
            If Me._SnapPoint Is Nothing OrElse Me._SnapPoint.IsOrphanPoint Then
                'you can only perimeter in a series
                RaiseEvent PointPickedError(Me, New MessageEventArgs("You have to pick one of the points in the series."))
            Else
                Me._Point1 = Me._SnapPoint
            End If

            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Select the end point, which has to be in the same series with the start point. Press SPACE to change direction.")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            ' The current _PerimeterDimensionDirection goes to the constructor, as it went to the
            ' preview path.
            DrawingEntity = New ABPerimeterDimension(Me._Point1, Me._Point2, Me._PerimeterDimensionDirection)
            Me._Point1 = Nothing
            Me._Point2 = Nothing
            Me.SetStatusMessage("Select the start point.")
        End If

        Return DrawingEntity
    End Function

    ''' <summary>
    ''' Line from the first pick to the second. With Ctrl held, MouseMove keeps the second pick
    ''' horizontal or vertical on screen.
    ''' </summary>
    Private Function MouseUp_Line(ByVal Location As Point) As ABLine
        Dim DrawingEntity As ABLine = Nothing

        If Not Me.Focused Then Return Nothing

        If Me._Point1 Is Nothing Then
            'This is the first point from the first command click
            If Me._SnapPoint Is Nothing Then
                Me._Point1 = Me.GetPlotPointFromScreenLocation(Location)
            Else
                Me._Point1 = Me._SnapPoint
            End If

            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Select the end point (hold down CTRL to go to horizontal or vertical only).")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            DrawingEntity = New ABLine(Me._Point1, Me._Point2)
            Me._Point1 = Nothing
            Me._Point2 = Nothing
            Me.SetStatusMessage("Select the start point.")
        End If

        Return DrawingEntity
    End Function

    ''' <summary>
    ''' The two added corners come from the picks' screen coordinates, so the shape is axis-aligned
    ''' on screen whatever the rotation or flips. Example: picks at screen (10,20) and (50,80) add
    ''' corners at (10,80) and (50,20), converted back to plot points in that order.
    ''' </summary>
    Private Function MouseUp_Rectangle(ByVal Location As Point) As ABRectangle
        Dim DrawingEntity As ABRectangle = Nothing

        If Not Me.Focused Then Return Nothing

        If Me._Point1 Is Nothing Then
            'This is the first point from the first command click
            If Me._SnapPoint Is Nothing Then
                Me._Point1 = Me.GetPlotPointFromScreenLocation(Location)
            Else
                Me._Point1 = Me._SnapPoint
            End If

            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Select the other corner.")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            DrawingEntity = New ABRectangle(Me._Point1, _
                                                Me.GetPlotPointFromScreenLocation(Point.Ceiling(New PointF(Me._Point1.ScreenCoordinates.X, Me._Point2.ScreenCoordinates.Y))), _
                                                Me._Point2, _
                                                Me.GetPlotPointFromScreenLocation(Point.Ceiling(New PointF(Me._Point2.ScreenCoordinates.X, Me._Point1.ScreenCoordinates.Y))))
            Me._Point1 = Nothing
            Me._Point2 = Nothing
            Me.SetStatusMessage("Select the first corner.")
        End If

        Return DrawingEntity
    End Function

    ''' <summary>
    ''' _Point1 is the centre and _Point2 a point on the circle; the preview uses their screen
    ''' distance as the radius.
    ''' </summary>
    Private Function MouseUp_Circle(ByVal Location As Point) As ABCircle
        Dim DrawingEntity As ABCircle = Nothing

        If Not Me.Focused Then Return Nothing

        If Me._Point1 Is Nothing Then
            'This is the first point from the first command click
            If Me._SnapPoint Is Nothing Then
                Me._Point1 = Me.GetPlotPointFromScreenLocation(Location)
            Else
                Me._Point1 = Me._SnapPoint
            End If

            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Pick a point to define radius of this circle.")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            DrawingEntity = New ABCircle(Me._Point1, Me._Point2)
            Me._Point1 = Nothing
            Me._Point2 = Nothing
            Me.SetStatusMessage("Select the center point.")
        End If

        Return DrawingEntity
    End Function

    ''' <summary>
    ''' The leader's third point lies one pixel beyond the second pick, along the direction from the
    ''' first pick to the second. The dialog then edits the leader. Cancel disposes it and removes
    ''' the preview, and both picks are cleared either way.
    ''' </summary>
    Private Function MouseUp_Leader(ByVal Location As Point) As ABLeader
        Dim DrawingEntity As ABLeader = Nothing

        If Not Me.Focused Then Return Nothing

        If Me._Point1 Is Nothing Then
            'This is the first point from the first command click
            If Me._SnapPoint Is Nothing Then
                Me._Point1 = Me.GetPlotPointFromScreenLocation(Location)
            Else
                Me._Point1 = Me._SnapPoint
            End If

            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Select the next point (hold down CTRL to go to horizontal or vertical only).")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            'Lets find the new vertex location now, slightly beyond the second point
            Dim dx As Double
            Dim dy As Double
            Dim head_pt As System.Drawing.Point
            Dim start_pt As System.Drawing.PointF = Me._Point1.ScreenCoordinates
            Dim end_pt As System.Drawing.PointF = Me._Point2.ScreenCoordinates
            Dim MyDistance As Double = Me.GetDistance(start_pt, end_pt)
            ' Scales the pick vector by (d+1)/d. From (0,0) to (30,40), d is 50, so dx is 30.6, dy
            ' is 40.8, and the head point rounds to (31,41).
            dx = (end_pt.X - start_pt.X) * (MyDistance + 1.0#) / MyDistance
            dy = (end_pt.Y - start_pt.Y) * (MyDistance + 1.0#) / MyDistance
            head_pt = New System.Drawing.Point(CInt(start_pt.X + dx), CInt(start_pt.Y + dy))

            Dim objProperties As frmProperties
            Dim objLeader As ABLeader
            ' The properties dialog works on the finished leader before it joins the document.
            objLeader = New ABLeader(Me._Point1, Me._Point2, Me.GetPlotPointFromScreenLocation(head_pt))
            objProperties = New frmProperties(objLeader)
            If objProperties.ShowDialog(Me) = DialogResult.OK Then
                DrawingEntity = objLeader
            Else
                objLeader.Dispose()

                'Lets just redraw the screen to remove the last nodes
                Me._SecondBufferRequired = False
                Me.DrawPlot(False)
            End If
            objProperties.Dispose()

            Me._Point1 = Nothing
            Me._Point2 = Nothing
            Me.SetStatusMessage("Select the first point.")
        End If

        Return DrawingEntity
    End Function

    ''' <summary>
    ''' A click on an existing text, topmost first, opens its properties. Anywhere else a new text
    ''' is placed, and it is created only if its dialog returns OK. No focus test is made here,
    ''' unlike the two-click commands.
    ''' </summary>
    Private Function MouseUp_Text(ByVal Location As Point) As ABText
        Dim DrawingEntity As ABText = Nothing
        Dim objTextBase As ABText = Nothing

        'Check if we clicked on an existing text object
        For i As Integer = Me._Document.DrawingObjectList.Count - 1 To 0 Step -1
            Dim objDrawingEntity As IABObject = Me._Document.DrawingObjectList(i)
            If TypeOf objDrawingEntity Is ABText AndAlso _
                    objDrawingEntity.IsOn(Location, My.Settings.SelectionSensitive) Then
                objTextBase = DirectCast(objDrawingEntity, ABText)
                Exit For
            End If
        Next

        If objTextBase Is Nothing Then
            'set up new text
            objTextBase = New ABText
            If Me._SnapPoint Is Nothing Then
                objTextBase.TextPoint = Me.GetPlotPointFromScreenLocation(Location)
            Else
                ' A snapped location is cloned, so the text point is its own object rather than
                ' the snapped point.
                objTextBase.TextPoint = DirectCast(Me._SnapPoint.Clone(), ABPoint)
            End If
            Dim objProperties As frmProperties
            objProperties = New frmProperties(objTextBase)
            If objProperties.ShowDialog(Me) = DialogResult.OK Then
                DrawingEntity = objTextBase
            Else
                objTextBase.Dispose()
            End If
            objProperties.Dispose()
        Else
            'open the values in the Properties dialog box
            Dim objProperties As frmProperties
            objProperties = New frmProperties(objTextBase)
            If objProperties.ShowDialog(Me) = DialogResult.OK Then
                ' An edited text needs the geometry rebuilt. Nothing is returned, so MouseUp adds
                ' no entity.
                Me._SecondBufferRequired = False
                Me.DrawPlot(True)
                Me._Document.SetDocumentDirty(False)
            End If
            objProperties.Dispose()
        End If

        Return DrawingEntity
    End Function

    ''' <summary>
    ''' As with the rectangle, the grid's other two corners come from the picks' screen coordinates.
    ''' After the dialog, whatever its result, the control returns to picking mode and raises
    ''' PickingModeActivated, so each new grid starts with the command chosen again.
    ''' </summary>
    Private Function MouseUp_Grid(ByVal Location As Point) As ABGrid
        Dim DrawingEntity As ABGrid = Nothing

        If Not Me.Focused Then Return Nothing

        If Me._Point1 Is Nothing Then
            'This is the first point from the first command click
            If Me._SnapPoint Is Nothing Then
                Me._Point1 = Me.GetPlotPointFromScreenLocation(Location)
            Else
                Me._Point1 = Me._SnapPoint
            End If

            If Me._Point1 IsNot Nothing Then
                Me.SetStatusMessage("Select the other corner.")
            End If
        ElseIf Me._Point2 IsNot Nothing Then
            Dim objProperties As frmProperties
            Dim objGrid As ABGrid
            objGrid = New ABGrid(Me._Point1, _
                        Me.GetPlotPointFromScreenLocation(Point.Ceiling(New PointF(Me._Point1.ScreenCoordinates.X, Me._Point2.ScreenCoordinates.Y))), _
                        Me._Point2, _
                        Me.GetPlotPointFromScreenLocation(Point.Ceiling(New PointF(Me._Point2.ScreenCoordinates.X, Me._Point1.ScreenCoordinates.Y))))
            objProperties = New frmProperties(objGrid)
            objProperties.SetNewGridEntityFlag()
            If objProperties.ShowDialog(Me) = DialogResult.OK Then
                DrawingEntity = objGrid
            Else
                'Lets just redraw the screen to remove the last nodes
                Me._SecondBufferRequired = False
                Me.DrawPlot(False)
            End If
            objProperties.Dispose()

            Me._Point1 = Nothing
            Me._Point2 = Nothing
            Me.ActiveCommand = Commands.PickingMode
            Me.ResetToReadyState(Me._ActiveCommand)
            RaiseEvent PickingModeActivated(Me, EventArgs.Empty)
        End If

        Return DrawingEntity
    End Function

    ''' <summary>
    ''' A and B set the held-key flags used by handle drags, Ctrl+Z restores the last dragged
    ''' handle, and Escape cancels in steps.
    ''' </summary>
    Private Sub ABGraphControl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.A
                Me._KeyADown = True
            Case Keys.B
                Me._KeyBDown = True
            Case Keys.Z
                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                    If Me._DragPoint IsNot Nothing Then
                        Me._Document.BeginInit()
                        ' The live handle is moved back to the clone's coordinates. _DragPoint is
                        ' kept afterwards, so another Ctrl+Z restores the same position again.
                        DirectCast(Me._DragPoint.Tag, ABPoint).SetDragPointTo(Me._DragPoint)
                        Me._Document.EndInit(False)
                        RaiseEvent PointPositionChanged(Me, EventArgs.Empty)
                        Me._Document.SetDocumentDirty(True)
                    End If
                End If
            Case Keys.Escape
                ' Escape in print-area mode removes a visible window preview and reports a cancel
                ' with empty arguments. _Point1, _Point2 and the command are not changed here.
                If Me.ActiveCommand = Commands.SelectPrintArea Then
                    'If we are picking the print area then cancel the process
                    'This operation should not change the document dirty state

                    If Me._Point1 IsNot Nothing AndAlso Me._Point2 IsNot Nothing Then
                        Me._SecondBufferRequired = False
                        Me.DrawPlot(False)
                    End If

                    RaiseEvent WindowSelectionCompleted(Me, New WindowSelectionEventArgs)
                    Return
                End If

                If Me._TransformMatrix Is Nothing Then Exit Sub

                ' While a preview is showing, the first Escape only resets the current command and
                ' clears its picks. With nothing showing, Escape switches to picking mode.
                If Not Me._SecondBufferRequired Then
                    Me.ActiveCommand = Commands.PickingMode
                    RaiseEvent PickingModeActivated(Me, EventArgs.Empty)
                End If
                Me.ResetToReadyState(Me._ActiveCommand)
        End Select
    End Sub

    ''' <summary>
    ''' Space is read on release. In perimeter mode it flips the direction, and the preview redraws
    ''' at once.
    ''' </summary>
    Private Sub ABGraphControl_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.A
                Me._KeyADown = False
            Case Keys.B
                Me._KeyBDown = False
            Case Keys.Space
                If Me._ActiveCommand = Commands.DrawPerimeterDimension Then
                    Me._PerimeterDimensionDirection = Not Me._PerimeterDimensionDirection
                    Me.DrawPlot(False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Returns the control to the idle state of the given command: its status prompt, no pending
    ''' picks, no preview font, no selection, no active object and no snap point. It redraws only if
    ''' something visible changed, except in print-area mode, where the dimming overlay is always
    ''' shown.
    ''' </summary>
    Private Sub ResetToReadyState(ByVal ActiveCommand As Commands)
        Dim RedrawRequired As Boolean = False

        Select Case ActiveCommand
            Case Commands.PickingMode
                ' Only picking mode holds a rubber band; the other commands hold picks instead.
                If Not Me._FirstCorner.IsEmpty OrElse Not Me._OtherCorner.IsEmpty Then
                    Me._FirstCorner = Point.Empty
                    Me._OtherCorner = Point.Empty
                    Me._SelectionBox = Rectangle.Empty
                    RedrawRequired = True
                End If
                Me.SetStatusMessage(Nothing)

            Case Commands.SelectPrintArea
                Me.SetStatusMessage("Select the first corner to define the print area")

            Case Commands.DrawLinearDimension
                Me.SetStatusMessage("Select the first dimension point.")

            Case Commands.DrawPerimeterDimension
                Me._PerimeterDimensionDirection = True
                Me.SetStatusMessage("Select the start point.")

            Case Commands.DrawLine
                Me.SetStatusMessage("Select the start point.")

            Case Commands.DrawRectangle
                Me.SetStatusMessage("Select the first corner.")

            Case Commands.DrawCircle
                Me.SetStatusMessage("Select the center point.")

            Case Commands.DrawLeader
                Me.SetStatusMessage("Select the first point.")

            Case Commands.DrawText
                Me.SetStatusMessage("Select the text insertion point.")

            Case Commands.DrawGrid
                Me.SetStatusMessage("Select the first corner.")
        End Select

        'Cancel any command in progress
        If ActiveCommand <> Commands.PickingMode AndAlso Me._Point1 IsNot Nothing Then
            Me._Point1 = Nothing
            Me._Point2 = Nothing
            RedrawRequired = True
        End If

        If Me._TempFont IsNot Nothing Then
            Me._TempFont.Dispose()
            Me._TempFont = Nothing
        End If

        If Me._SelectedObjects.Count > 0 Then
            Me._SelectedObjects.Clear()
            RedrawRequired = True
        End If

        If Me._ActiveObject IsNot Nothing Then
            Me._ActiveObject = Nothing
            RedrawRequired = True
        End If

        If Me._SnapPoint IsNot Nothing Then
            Me._SnapPoint = Nothing
            RedrawRequired = True
        End If

        ' The field decides here, not the parameter. Every caller passes the current
        ' _ActiveCommand, so the two agree.
        If Me._ActiveCommand = Commands.SelectPrintArea Then
            Me._SecondBufferRequired = True
            Me.DrawPlot(False)
        Else
            Me._SecondBufferRequired = False
            If RedrawRequired Then
                Me.DrawPlot(False)
            End If
        End If
    End Sub

#End Region

#Region " NEW DRAW FUNCTIONALITIES "

    ''' <summary>
    ''' Write-only. The other members read _Document without a Nothing check.
    ''' </summary>
    Public WriteOnly Property Document() As ABDocument
        Set(ByVal Value As ABDocument)
            Me._Document = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting a different command resets the control to that command's idle state; setting the
    ''' same command does nothing.
    ''' </summary>
    Public Property ActiveCommand() As Commands
        Get
            Return _ActiveCommand
        End Get
        Set(ByVal Value As Commands)
            If Me._ActiveCommand <> Value Then
                Me._ActiveCommand = Value
                Me.ResetToReadyState(Value)
            End If
        End Set
    End Property

    'Returns the entity the user has activated
    Public ReadOnly Property ActiveObject() As IABObject
        Get
            Return Me._ActiveObject
        End Get
    End Property

    'Returns the entities the user has selected
    Public ReadOnly Property SelectedObjects() As List(Of IABObject)
        Get
            Return Me._SelectedObjects
        End Get
    End Property

    ''' <summary>
    ''' Changing the value does not redraw; the next buffer rebuild applies it.
    ''' </summary>
    Public Property AutoScale() As Boolean
        Get
            Return _AutoScale
        End Get
        Set(ByVal Value As Boolean)
            _AutoScale = Value
        End Set
    End Property

    ''' <summary>
    ''' Rounded to a quarter unit, and zero while nothing can be drawn.
    ''' </summary>
    Public ReadOnly Property PlotPerimeter() As Double
        Get
            Return _PlotPerimeter
        End Get
    End Property

    Public ReadOnly Property BoxLength() As Double
        Get
            Return _BoxLength
        End Get
    End Property

    Public ReadOnly Property BoxWidth() As Double
        Get
            Return _BoxWidth
        End Get
    End Property

    ''' <summary>
    ''' Only the bitmap is dropped. The path and label lists stay, and the next DrawToScreen
    ''' rebuilds the matrix and the bitmap from them.
    ''' </summary>
    Public Sub ClearBuffer()
        If Me._Buffer IsNot Nothing Then
            Me._Buffer.Dispose()
            Me._Buffer = Nothing
        End If
    End Sub

    'Assign the selected object to highlight
    Public Sub SetActiveObject(ByVal [Object] As IABObject)
        'If it is the same object then there is no reason for a redraw
        If Me._ActiveObject IsNot [Object] Then
            ' Only the highlight changes, so DrawPlot(False) reuses the buffer.
            Me._ActiveObject = [Object]
            Me.DrawPlot(False)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole selection with the given points and makes ActivePoint active, without
    ''' checking that it belongs to Selection.
    ''' </summary>
    Public Sub SetSelectionPoints(ByVal Selection As List(Of ABPoint), ByVal ActivePoint As ABPoint)
        Dim p As ABPoint

        If Me._SelectedObjects.Count > 0 Then
            Me._SelectedObjects.Clear()
        End If

        For Each p In Selection
            'Only points can be selected in a selection list
            Me._SelectedObjects.Add(p)
        Next

        Me._ActiveObject = ActivePoint
        Me.DrawPlot(False)
    End Sub

    ''' <summary>
    ''' Add programmatically a new linear dimension between the specified points
    ''' </summary>
    ''' <param name="StartPoint"></param>
    ''' <param name="EndPoint"></param>
    ''' <remarks></remarks>
    Public Sub AddLinearDimension(ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint)
        ' Adds the dimension without any redraw here. Invalid points are skipped without notice.
        If StartPoint.IsValid AndAlso EndPoint.IsValid Then
            Me._Document.AddEntity(New ABLinearDimension(StartPoint, EndPoint))
        End If
    End Sub

    ''' <summary>
    ''' With Shift and no selection yet, the earlier active object and the new item form a
    ''' two-member selection, unless they are the same object. With Shift and an existing selection,
    ''' the item is added once. Without Shift, a click inside the selection keeps it and a click
    ''' outside clears it. In every case the item becomes active.
    ''' </summary>
    Private Sub DrawingItemClicked(ByVal Item As IABObject)
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            If Me._SelectedObjects.Count = 0 Then
                If Me._ActiveObject IsNot Nothing AndAlso Me._ActiveObject IsNot Item Then
                    Me._SelectedObjects.Add(Me._ActiveObject)
                    Me._SelectedObjects.Add(Item)
                End If
            Else
                If Not Me._SelectedObjects.Contains(Item) Then
                    Me._SelectedObjects.Add(Item)
                End If
            End If
        Else
            If Not Me._SelectedObjects.Contains(Item) Then
                'The user selected an object outside the group without pressing shift
                Me._SelectedObjects.Clear()
            End If
        End If

        'Set this object as the active object
        Me._ActiveObject = Item

        Me.DrawPlot(False) 'Do not clear the second buffer
    End Sub

    ''' <summary>
    ''' Draws the cached paths onto the printer canvas through a matrix fitted to the viewport or to
    ''' the chosen print window, and filters entities by the print options. It then adds the
    ''' box-size frame and all labels with the canvas transform reset, placing them at points
    ''' transformed by the same matrix.
    ''' </summary>
    Public Sub PrintPlot(ByVal PrintDocument As ABPrintDocument)
        Dim minX As Single
        Dim minY As Single
        Dim maxX As Single
        Dim maxY As Single
        Dim pt As PointF
        Dim ptF1 As PointF
        Dim dashWidth As Single

        Dim grfx As System.Drawing.Graphics = PrintDocument.Canvas

        'Control should be the same as in UpdateGraphic. If for Print we have an unseen width then
        'it make no sense to print something that was not drawn unless SHOWING the logic
        If Me._GraphicsPathAttrList Is Nothing Then
            ' Builds the lists if the screen has never built them; otherwise printing uses the
            ' same geometry as the screen.
            Me.CreateGraphicsPath()
        End If

        'Create the print transformation
        Dim PrintMatrix As Matrix = Me.GetPrintTransformationMatrix(PrintDocument.Viewport, PrintDocument.PrintWindow_Point1, PrintDocument.PrintWindow_Point2)

        'set the clipping area. we are going to deal with print margins later
        grfx.SetClip(PrintDocument.Viewport)

        'Set the graphics path to draw
        grfx.Transform = PrintMatrix
        ' The print matrix is set on the canvas, so paths in plot coordinates come out at print
        ' scale.
        For Each grPathAttr As GraphicsPathAttributes In Me._GraphicsPathAttrList
            With grPathAttr
                If Not PrintThisEntity(.DrawingEntity, PrintDocument) Then Continue For

                If .Pen Is Nothing Then
                    ' Brush entries are filled and pen entries stroked, both through the print
                    ' colour mapping.
                    grfx.FillPath(Me.GetPrintBrush(.Brush, PrintDocument.PrintInColor), .Path)
                Else
                    ' The cached pen keeps whatever Width the last screen draw gave it.
                    grfx.DrawPath(Me.GetPrintPen(.Pen, PrintDocument.PrintInColor), .Path)
                End If
            End With
        Next

        'reset the transformation matrix to identity
        grfx.ResetTransform()

        'calculated values are returned as screen units (pixels*100)
        'So convert value to plot units removing the screen scale, and print scale 
        'dims in plot unit ft-in-16
        If Me._BoundingBoxPointList.Count > 2 Then
            ' Points are transformed by hand and the bounds collected in canvas units, because the
            ' canvas transform was reset.
            minX = Single.MaxValue
            minY = Single.MaxValue
            maxX = Single.MinValue
            maxY = Single.MinValue
            For Each pt In Tools.GetTransformPoints(Me._BoundingBoxPointList, PrintMatrix)
                SetMinMax(pt, minX, minY, maxX, maxY)
            Next

            Dim blackBrush As New SolidBrush(Color.Black)
            Dim blackDashPen As New Pen(Color.Black)

            blackDashPen.DashStyle = Drawing2D.DashStyle.Dot
            grfx.DrawRectangle(blackDashPen, minX, minY, maxX - minX, maxY - minY)

            Dim sText As String
            ' The printed size uses the rounded _BoxLength and _BoxWidth from the last screen
            ' draw, not the printed extents.
            Select Case Me._Document.UnitSystem
                Case Main.UnitSystems.Imperial_FeetInches
                    sText = String.Format("Box Size: {1} x {0}", Ralrilia.Controls.LengthTextBox.Common.GetFormattedValue(_BoxLength, 2, True), Ralrilia.Controls.LengthTextBox.Common.GetFormattedValue(_BoxWidth, 2, True))

                Case Main.UnitSystems.Imperial_InchesOnly
                    sText = String.Format("Box Size: {1:f2}"" x {0:f2}""", _BoxLength, _BoxWidth)

                Case Else
                    sText = String.Format("Box Size: {1:f2}cm x {0:f2}cm", _BoxLength * 2.54, _BoxWidth * 2.54)

            End Select

            ' With FlipX the label goes 20 units above the box; otherwise it goes 7 units below
            ' the box's bottom edge.
            If Me._Document.PrimaryPlot.FlipX Then
                pt = New PointF(minX, minY - 20)
            Else
                pt = New PointF(minX, maxY + 7)
            End If

            grfx.DrawString(sText, _PlotLabelFont, blackBrush, pt)

            blackBrush.Dispose()
            blackDashPen.Dispose()
        End If

        'Draw the texts.. 
        dashWidth = My.Settings.DataPointSize
        For Each text As TextAttributes In Me._TextAttrList
            If Not PrintThisEntity(text.DrawingEntity, PrintDocument) Then Continue For

            If text.DrawingEntity IsNot Nothing AndAlso TypeOf text.DrawingEntity Is ABTextBase Then
                'Draw text attributes on entities that implement the ABTextBase object.

                Dim labelText As ABTextBase = DirectCast(text.DrawingEntity, ABTextBase)
                ' Text entities are placed by transforming their own point and adding their fixed
                ' screen offset, as on screen.
                ptF1 = Tools.GetTransformPoint(labelText.TextPoint.PlotCoordinates, PrintMatrix)
                If Not labelText.ScreenLocationOffset.IsEmpty Then
                    ptF1 = PointF.Add(ptF1, labelText.ScreenLocationOffset)
                End If

                'get the text dimension to size the label box
                Dim objRectF As RectangleF = Me.GetTextLayoutArea(grfx, labelText.TextString, labelText.TextFont, ptF1, labelText.StringFormat)
                ' Any visible background prints as white, and the border is drawn only for a
                ' colour that is not fully transparent.
                If labelText.BackgroundColor.A > 0 Then
                    grfx.FillRectangle(Brushes.White, Rectangle.Ceiling(objRectF))
                End If
                If labelText.BorderColor.A > 0 Then
                    grfx.DrawRectangle(Me.GetPrintPen(Me.GetPenFromColor(labelText.BorderColor), PrintDocument.PrintInColor), Rectangle.Ceiling(objRectF))
                End If
                grfx.DrawString(labelText.TextString, labelText.TextFont, Me.GetPrintBrush(Me.GetBrushFromColor(labelText.TextColor), PrintDocument.PrintInColor), objRectF, labelText.StringFormat)

            Else
                'An ABPoint, ABLeader, ABGrid, ABPerimeterDimension entities.

                ptF1 = Tools.GetTransformPoint(text.TextPoint, PrintMatrix)
                'draw the node
                If text.NodeBrush IsNot Nothing Then
                    grfx.FillEllipse(Me.GetPrintBrush(text.NodeBrush, PrintDocument.PrintInColor), ptF1.X - dashWidth / 2, ptF1.Y - dashWidth / 2, dashWidth, dashWidth)
                End If

                'draw the string
                If text.AlwaysDraw OrElse Me._Document.DrawLabel Then
                    ' Plain labels print in the 10-point _PlotLabelFont, against 12 points on
                    ' screen, and are laid out around the point by GetTextLayoutArea.
                    Dim objRectF As RectangleF = Me.GetTextLayoutArea(grfx, text.TextString, _PlotLabelFont, ptF1, text.StringFormat)
                    If text.BackgroundBrush Is Nothing Then
                        grfx.DrawString(text.TextString, _PlotLabelFont, Me.GetPrintBrush(text.TextBrush, PrintDocument.PrintInColor), objRectF, text.StringFormat)
                    Else
                        grfx.FillRectangle(Brushes.White, objRectF)
                        grfx.DrawString(text.TextString, _PlotLabelFont, Me.GetPrintBrush(text.TextBrush, PrintDocument.PrintInColor), objRectF, text.StringFormat)
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses the same flips and rotation as the screen matrix, but fits the result to the viewport
    ''' with a 10 percent margin and centres it there. The fit covers the whole content, or only the
    ''' rectangle between the two print window points. Example: content 500 by 200 in a 1000 by 800
    ''' viewport scales by min(2, 4) times 0.9, that is 1.8.
    ''' </summary>
    Private Function GetPrintTransformationMatrix(ByVal Viewport As RectangleF, ByVal WindowPt1 As ABPoint, ByVal WindowPt2 As ABPoint) As Matrix
        Dim PrintDimension As RectangleF
        Dim PrintScaleFactor As Single
        Dim TransformMatrix As Matrix

        'Create a printImage transformation based on the screen transformation
        'setup the FlipX FlipY and rotation values
        If Me._Document.PrimaryPlot.FlipX Then
            If Me._Document.PrimaryPlot.FlipY Then
                TransformMatrix = New Matrix(-1, 0, 0, -1, 0, 0)
            Else
                TransformMatrix = New Matrix(1, 0, 0, -1, 0, 0)
            End If
        Else
            If Me._Document.PrimaryPlot.FlipY Then
                TransformMatrix = New Matrix(-1, 0, 0, 1, 0, 0)
            Else
                TransformMatrix = New Matrix(1, 0, 0, 1, 0, 0)
            End If
        End If
        If Me._Document.Rotation <> 0 Then
            ' Prepend applies the rotation to plot coordinates before the flip.
            TransformMatrix.Rotate(Me._Document.Rotation, Drawing2D.MatrixOrder.Prepend)
        End If

        Dim printPointsAreUndefined As Boolean
        ' Both window points must exist and be valid; otherwise the whole content is printed.
        printPointsAreUndefined = Not (WindowPt1 IsNot Nothing AndAlso WindowPt2 IsNot Nothing AndAlso _
                WindowPt1.IsValid AndAlso WindowPt2.IsValid)

        'The scale factor must be calculated after the image is translated to zero offset.
        'Calling the GetScreenBoundingBox will calculate offset for the new origin.
        If printPointsAreUndefined Then
            ' Inflate is 0 here, unlike the 24 used on screen, so the fit follows the content
            ' exactly.
            PrintDimension = Me.GetScreenBoundingBox(TransformMatrix, 0)
        Else
            Dim ptf1 As PointF
            Dim ptf2 As PointF
            ptf1 = Tools.GetTransformPoint(WindowPt1.PlotCoordinates, TransformMatrix)
            ptf2 = Tools.GetTransformPoint(WindowPt2.PlotCoordinates, TransformMatrix)
            ' Only the size matters for the scale, so this rectangle starts at zero.
            PrintDimension = New RectangleF(0, 0, Math.Abs(ptf2.X - ptf1.X), Math.Abs(ptf2.Y - ptf1.Y))
        End If

        ' A zero width or height falls back to the other axis; if both are zero, the scale is 1
        ' before the margin.
        If PrintDimension.Width = 0 Then
            If PrintDimension.Height = 0 Then
                PrintScaleFactor = 1
            Else
                PrintScaleFactor = Viewport.Height / PrintDimension.Height
            End If
        ElseIf PrintDimension.Height = 0 Then
            PrintScaleFactor = Viewport.Width / PrintDimension.Width
        Else
            PrintScaleFactor = Math.Min(Viewport.Width / PrintDimension.Width, Viewport.Height / PrintDimension.Height)
        End If
        PrintScaleFactor *= 0.9F 'Have some margins
        If PrintScaleFactor <> 1 Then
            TransformMatrix.Scale(PrintScaleFactor, PrintScaleFactor, MatrixOrder.Append)
        End If

        'The dimensions need to be re-calculated to take into account the new scale factor
        If printPointsAreUndefined Then
            ' Measured again after scaling, because the origin shift needs the scaled left and top
            ' edges.
            PrintDimension = Me.GetScreenBoundingBox(TransformMatrix, 0)
        Else
            Dim p1 As PointF
            Dim p2 As PointF
            p1 = Tools.GetTransformPoint(WindowPt1.PlotCoordinates, TransformMatrix)
            p2 = Tools.GetTransformPoint(WindowPt2.PlotCoordinates, TransformMatrix)
            PrintDimension = New RectangleF(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Abs(p2.X - p1.X), Math.Abs(p2.Y - p1.Y))
        End If

        'Adjust to origin
        TransformMatrix.Translate(-PrintDimension.X, -PrintDimension.Y, MatrixOrder.Append)

        'adjust the print window to be centered in the viewport area
        Dim dx As Single
        Dim dy As Single

        ' Centres the content: a 900-wide result in a 1000-wide viewport leaves 50 on each side.
        ' The viewport's own left and top are then added.
        dx = (Viewport.Width - PrintDimension.Width) / 2
        dy = (Viewport.Height - PrintDimension.Height) / 2

        TransformMatrix.Translate(dx + Viewport.Left, dy + Viewport.Top, _
                        MatrixOrder.Append)


        Return TransformMatrix
    End Function

    ''' <summary>
    ''' Entries without an entity, such as stake lines and stake labels, print regardless of the
    ''' options. Other entities are checked against the print switch for their type.
    ''' </summary>
    Private Function PrintThisEntity(ByVal DrawingEntity As IABObject, ByVal PrintDocument As ABPrintDocument) As Boolean
        If DrawingEntity Is Nothing Then Return True

        If TypeOf DrawingEntity Is ABGrid AndAlso PrintDocument.PrintGrid = False Then
            Return False
        ElseIf (TypeOf DrawingEntity Is ABLinearDimension OrElse TypeOf DrawingEntity Is ABPerimeterDimension) AndAlso _
                PrintDocument.PrintDimensions = False Then
            Return False
        ElseIf (TypeOf DrawingEntity Is ABText OrElse TypeOf DrawingEntity Is ABLeader) AndAlso _
                PrintDocument.PrintTexts = False Then
            Return False
        ElseIf (TypeOf DrawingEntity Is ABLine OrElse TypeOf DrawingEntity Is ABCircle OrElse _
                TypeOf DrawingEntity Is ABRectangle) AndAlso PrintDocument.PrintDrawingObjects = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Get the pen used to print.
    ''' </summary>
    ''' <param name="Pen"></param>
    ''' <param name="PrintInColor"></param>
    ''' <returns></returns>
    ''' <remarks>When not printing in color, this function returns a Black Pen.
    ''' The Thickness however is not rescaled to print scale.</remarks>
    Private Function GetPrintPen(ByVal Pen As Pen, ByVal PrintInColor As Boolean) As Pen
        ' In colour prints, white becomes black and yellow becomes goldenrod; monochrome prints
        ' use black for every pen.
        If PrintInColor Then
            Select Case Pen.Color
                Case Color.White
                    Return Pens.Black
                Case Color.Yellow
                    Return Pens.Goldenrod
                Case Else
                    Return Pen
            End Select
        Else
            Return Pens.Black
        End If
    End Function

    ''' <summary>
    ''' Solid brushes get the same mapping; other brush types pass through unchanged in colour mode.
    ''' </summary>
    Private Function GetPrintBrush(ByVal Brush As Brush, ByVal PrintInColor As Boolean) As Brush
        If PrintInColor Then
            If TypeOf Brush Is SolidBrush Then
                Select Case DirectCast(Brush, SolidBrush).Color
                    Case Color.White
                        Return Brushes.Black
                    Case Color.Yellow
                        Return Brushes.Goldenrod
                End Select
            End If
            Return Brush
        Else
            Return Brushes.Black
        End If
    End Function

    ''' <summary>
    ''' Draws at once through CreateGraphics instead of invalidating. With DataChanged, the lists
    ''' are rebuilt from the document and the buffer is dropped; without it, only the overlay
    ''' changes. Nothing happens while the document reports IsInitializing.
    ''' </summary>
    Public Sub DrawPlot(ByVal DataChanged As Boolean)
        If Me._Document.IsInitializing Then Exit Sub

        If DataChanged Then
            'The data has changed. Recalculate the points and the pens
            'The next paint will be redrawn
            Me.ClearBuffer()
            Me.CreateGraphicsPath()
        End If

        'Draw on screen
        Using grfx As Graphics = Me.CreateGraphics()
            Me.DrawToScreen(grfx)
        End Using
    End Sub

    ''' <summary>
    ''' Has three outcomes. With no stake distance, a logo splash replaces the plot and the matrices
    ''' are cleared. With no geometry, nothing is drawn. Otherwise the buffer is reused or rebuilt,
    ''' and the overlay goes either directly on screen or onto a copy of the buffer.
    ''' </summary>
    Private Sub DrawToScreen(ByVal grfx As Graphics)
        'If there is no stake distance then there is not enough data for the plot
        If Me._Document.PrimaryPlot.StakeDistance = 0.0# Then
            Me.ClearBuffer()
            Me._TransformMatrix = Nothing
            Me._InvertedMatrix = Nothing
            grfx.ResetTransform()

            Using grBrush As New Drawing2D.LinearGradientBrush(New Point(Me.Width \ 2, 0), New Point(Me.Width \ 2, Me.Height \ 2), Color.DodgerBlue, Color.WhiteSmoke)
                Using ImgAttr As New System.Drawing.Imaging.ImageAttributes
                    Dim rc As Rectangle
                    Dim cy As Integer
                    Dim cx As Integer
                    Dim CT_Logo As System.Drawing.Image

                    rc = New Rectangle(New Point(0, 0), Me.Size)
                    CT_Logo = My.Resources.Ralrilia_Logo_2
                    cy = rc.Height \ 3
                    ' The logo takes a third of the height unless that would exceed half the
                    ' width. A client of 600 by 300 with a 200 by 100 logo gives 200 by 100. A
                    ' client of 300 by 600 gives a width of 400, capped to 150 by 75.
                    cx = (cy * CT_Logo.Width) \ CT_Logo.Height
                    If cx > rc.Width \ 2 Then
                        cx = rc.Width \ 2
                        cy = (cx * CT_Logo.Height) \ CT_Logo.Width
                    End If
                    rc = New System.Drawing.Rectangle((rc.Width - cx) \ 2, (rc.Height - cy) \ 2, cx, cy)

                    ' White pixels of the logo become transparent so the gradient shows through.
                    ImgAttr.SetColorKey(Color.White, Color.White)
                    grBrush.WrapMode = WrapMode.TileFlipXY
                    grfx.FillRectangle(grBrush, New Rectangle(New Point(0, 0), Me.Size))
                    grfx.DrawRectangle(Pens.Navy, Rectangle.Inflate(New Rectangle(New Point(0, 0), Me.Size), -1, -1))
                    grfx.DrawImage(CT_Logo, rc, 0, 0, CT_Logo.Width, CT_Logo.Height, GraphicsUnit.Pixel, ImgAttr)
                    CT_Logo.Dispose()
                End Using
            End Using

            ' The reported values fall to zero, and each event is raised only if its value was not
            ' already zero.
            If Me._BoxLength <> 0 Then
                Me._BoxLength = 0
                RaiseEvent LengthChanged(Me, EventArgs.Empty)
            End If

            If Me._BoxWidth <> 0 Then
                Me._BoxWidth = 0
                RaiseEvent WidthChanged(Me, EventArgs.Empty)
            End If

            If Me._PlotPerimeter <> 0 Then
                Me._PlotPerimeter = 0
                RaiseEvent PerimeterChanged(Me, EventArgs.Empty)
            End If

            Exit Sub
        End If

        'No need to redraw the plot unless it has changed. otherwise, copy the buffer but update a second buffer.
        If Me._GraphicsPathAttrList Is Nothing Then

            If Me._BoxLength <> 0 Then
                Me._BoxLength = 0
                RaiseEvent LengthChanged(Me, EventArgs.Empty)
            End If

            If Me._BoxWidth <> 0 Then
                Me._BoxWidth = 0
                RaiseEvent WidthChanged(Me, EventArgs.Empty)
            End If

            If Me._PlotPerimeter <> 0 Then
                Me._PlotPerimeter = 0
                RaiseEvent PerimeterChanged(Me, EventArgs.Empty)
            End If

            Exit Sub
        End If


        ' An existing buffer means the matrix and the static plot are current, so only the overlay
        ' below is redrawn.
        Dim DoNotDrawOnBuffer As Boolean = Me._Buffer IsNot Nothing

        'Resize the buffer to fit the maingrfx
        If Not DoNotDrawOnBuffer Then

            'Now that PlotGraphicsPathAttribute is calculate, lets calculate the screen representation
            'Create transformation based on user options and scale dimensions
            Dim TransformMatrix As Matrix = Me.GetScreenTransformationMatrix()
            ' Sized to the client area; Resize clears the buffer so its size stays in step.
            Me._Buffer = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height, grfx)

            Using grBuffer As Graphics = Graphics.FromImage(Me._Buffer)
                'set the transformation
                grBuffer.Transform = TransformMatrix

                'now draw the visible Shaded area. Measurements drawn with dimension constant
                For Each attr As GraphicsPathAttributes In Me._GraphicsPathAttrList
                    ' Brush entries fill; pen entries stroke with a width divided by the scale, so
                    ' lines keep their pixel thickness at any zoom.
                    With attr
                        If .Pen Is Nothing Then
                            grBuffer.FillPath(.Brush, .Path)
                        Else
                            'adjust the width of the point to remain constant irrespective of zoom
                            attr.Pen.Width = .PenWidth / Me._ScaleFactor
                            grBuffer.DrawPath(attr.Pen, .Path)
                        End If
                    End With
                Next

                'reset the transformation matrix to identity
                grBuffer.ResetTransform()

                ' The dashed box spans the screen bounds of all pool and break points after the
                ' transform.
                If Me._BoundingBoxPointList.Count > 2 Then
                    Dim minX As Single = Single.MaxValue
                    Dim minY As Single = Single.MaxValue
                    Dim maxX As Single = Single.MinValue
                    Dim maxY As Single = Single.MinValue
                    For Each pt As PointF In Tools.GetTransformPoints(Me._BoundingBoxPointList, TransformMatrix)
                        Me.SetMinMax(pt, minX, minY, maxX, maxY)
                    Next
                    Using grBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White)
                        grBuffer.DrawRectangle(Me._PenDashWhite, minX, minY, maxX - minX, maxY - minY)
                        Dim sText As String
                        ' Pixels divided by the scale give plot units: 300 pixels at scale 2 are
                        ' 150. The metric case multiplies by 2.54, so plot units are treated as
                        ' inches.
                        Dim plotMaxX As Double = (maxX - minX) / Me._ScaleFactor
                        Dim plotMaxY As Double = (maxY - minY) / Me._ScaleFactor
                        Select Case Me._Document.UnitSystem
                            Case Main.UnitSystems.Imperial_FeetInches
                                sText = String.Format("Box Size: {1} x {0}", Ralrilia.Controls.LengthTextBox.Common.GetFormattedValue(plotMaxX, 2, True), Ralrilia.Controls.LengthTextBox.Common.GetFormattedValue(plotMaxY, 2, True))

                            Case Main.UnitSystems.Imperial_InchesOnly
                                sText = String.Format("Box Size: {1:f2}"" x {0:f2}""", plotMaxX, plotMaxY)

                            Case Else
                                sText = String.Format("Box Size: {1:f2}cm x {0:f2}cm", plotMaxX * 2.54, plotMaxY * 2.54)

                        End Select

                        Dim pt As PointF
                        If Me._Document.PrimaryPlot.FlipX Then
                            pt = New PointF(minX, minY - 20)
                        Else
                            pt = New PointF(minX, maxY + 7)
                        End If
                        ' The size string shows the vertical extent first and the horizontal one
                        ' second. It is placed under the box or, with FlipX, above it.
                        grBuffer.DrawString(sText, Me._LabelFont, grBrush, pt)
                        'check to see if anything changed on screen repaint
                        If Me._BoxLength <> plotMaxX Then
                            ' Stored and reported rounded to the nearest quarter.
                            Me._BoxLength = RoundToNearestQuarter(plotMaxX)
                            RaiseEvent LengthChanged(Me, EventArgs.Empty)
                        End If


                        If Me._BoxWidth <> plotMaxY Then
                            Me._BoxWidth = RoundToNearestQuarter(plotMaxY)
                            RaiseEvent WidthChanged(Me, EventArgs.Empty)
                        End If

                    End Using
                End If

                'draw the text at full scale font size and text location
                Dim mDashSize As Single = My.Settings.DataPointSize
                For Each text As TextAttributes In Me._TextAttrList
                    If text.DrawingEntity IsNot Nothing AndAlso TypeOf text.DrawingEntity Is ABTextBase Then
                        'Draw text attributes on entities that implement the ABTextBase object.

                        Dim labelText As ABTextBase = DirectCast(text.DrawingEntity, ABTextBase)
                        Dim objPtF1 As PointF
                        objPtF1 = Tools.GetTransformPoint(labelText.TextPoint.PlotCoordinates, TransformMatrix)
                        If Not labelText.ScreenLocationOffset.IsEmpty Then
                            objPtF1 = PointF.Add(objPtF1, labelText.ScreenLocationOffset)
                        End If

                        'get the text dimension to size the label box
                        labelText.TextLayoutArea = Me.GetTextLayoutArea(grBuffer, labelText.TextString, labelText.TextFont, objPtF1, labelText.StringFormat)

                        ' The measured layout area is stored on the entity before drawing.
                        ' Background and border are drawn only for colours with non-zero alpha.
                        If labelText.BackgroundColor.A > 0 Then
                            grBuffer.FillRectangle(Me.GetBrushFromColor(labelText.BackgroundColor), Rectangle.Ceiling(labelText.TextLayoutArea))
                        End If

                        If labelText.BorderColor.A > 0 Then
                            grBuffer.DrawRectangle(Me.GetPenFromColor(labelText.BorderColor), Rectangle.Ceiling(labelText.TextLayoutArea))
                        End If
                        grBuffer.DrawString(labelText.TextString, labelText.TextFont, Me.GetBrushFromColor(labelText.TextColor), objPtF1, labelText.StringFormat)

                    Else
                        'This could also be a ABPoint, ABLeader, ABGrid, ABPerimeterDimension. 
                        'For those entities we draw exactly where the text is.

                        Dim pointText As TextAttributes = text
                        Dim pointF1 As PointF
                        ' Plain labels sit at their transformed plot point, and the node circle is
                        ' centred on it with a DataPointSize diameter.
                        pointF1 = Tools.GetTransformPoint(pointText.TextPoint, TransformMatrix)
                        If pointText.NodeBrush IsNot Nothing Then
                            grBuffer.FillEllipse(pointText.NodeBrush, pointF1.X - mDashSize / 2, pointF1.Y - mDashSize / 2, mDashSize, mDashSize)
                        End If
                        If pointText.AlwaysDraw OrElse Me._Document.DrawLabel Then
                            ' The background box is measured with the same font and format as the
                            ' string, so it fits the text.
                            If text.BackgroundBrush IsNot Nothing Then
                                Dim r1 As RectangleF = Me.GetTextLayoutArea(grBuffer, pointText.TextString, Me._LabelFont, pointF1, pointText.StringFormat)
                                grBuffer.FillRectangle(pointText.BackgroundBrush, r1)
                            End If
                            grBuffer.DrawString(pointText.TextString, Me._LabelFont, pointText.TextBrush, pointF1, pointText.StringFormat)
                        End If
                    End If
                Next
            End Using

            ' When orientation, zoom or offset change, point screen coordinates are only reset and
            ' recomputed when needed, while drawing objects are recomputed at once.
            If Me._TransformMatrix Is Nothing OrElse Not Me._TransformMatrix.Equals(TransformMatrix) Then
                'If the screen orientation, zoom, offset changed we have to update the screen coordinates of all the points
                For Each p As ABPoint In Me._AllPointList
                    p.ResetScreenCoordinates()
                Next

                If Me._Point1 IsNot Nothing Then Me._Point1.ResetScreenCoordinates()
                If Me._Point2 IsNot Nothing Then Me._Point2.ResetScreenCoordinates()

                'Now re-calculate screen coordinate for all the drawing objects
                For Each objDrawingEntity As IABObject In Me._Document.DrawingObjectList
                    objDrawingEntity.CalculateScreenCoordinates(TransformMatrix)
                Next

                Me._TransformMatrix = TransformMatrix
                If Me._InvertedMatrix IsNot Nothing Then Me._InvertedMatrix.Dispose()
                ' Screen-to-plot conversion needs the inverse; a non-invertible matrix leaves it
                ' Nothing.
                If Me._TransformMatrix.IsInvertible Then
                    Me._InvertedMatrix = TransformMatrix.Clone()
                    Me._InvertedMatrix.Invert()
                Else
                    Me._InvertedMatrix = Nothing
                End If
            End If
        End If

        ' A copy is used whenever something must be drawn over the plot but later removed: a
        ' preview, the rubber band, the print window or a multi-selection.
        If Me._SecondBufferRequired OrElse Me._SelectedObjects.Count > 0 Then   ' Or rubber band
            'lets draw on a copy of the buffer
            Using grBitmap As New Bitmap(Me._Buffer)
                Using grfxBitmap As Graphics = Graphics.FromImage(grBitmap)

                    'The current object is highlighted by a solide dark yellow ellipse drawn around it
                    'If it is a point then it is transparent and a another point will be visible.
                    Me.DrawObjectState(grfxBitmap)

                    'with the SourceOver mode,  we need to draw on a copy of the original image. We now want 
                    ' to draw transparent boxes using the SourceOver copy mode. The items to be transparent follow the next command
                    grfxBitmap.CompositingMode = Drawing2D.CompositingMode.SourceOver

                    'now draw the command image (if there is an action being done and the mouse is over the screen)
                    Select Case Me._ActiveCommand
                        Case Commands.PickingMode
                            Me.DrawToScreenPickingMode(grfxBitmap)

                        Case Commands.SelectPrintArea
                            Me.DrawToScreenSelectPrintArea(grfxBitmap)

                        Case Commands.DrawLinearDimension
                            Me.DrawToScreenLinearDimension(grfxBitmap)

                        Case Commands.DrawPerimeterDimension
                            Me.DrawToScreenPerimeterDimension(grfxBitmap)

                        Case Commands.DrawLine
                            Me.DrawToScreenLine(grfxBitmap)

                        Case Commands.DrawRectangle
                            Me.DrawToScreenRectangle(grfxBitmap)

                        Case Commands.DrawCircle
                            Me.DrawToScreenCircle(grfxBitmap)

                        Case Commands.DrawLeader
                            Me.DrawToScreenLeader(grfxBitmap)

                        Case Commands.DrawGrid
                            Me.DrawToScreenGrid(grfxBitmap)

                    End Select

                End Using

                'Now that the command image has been drawn, lets change the compositing mode
                'to SourceCopy. this will overwrite any areas with enhanced possible.
                'Use of SourceOver mode, will mix colors and not look good
                grfx.CompositingMode = Drawing2D.CompositingMode.SourceCopy
                ' SourceCopy writes the composed frame over the window as it is.
                grfx.DrawImage(grBitmap, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)

            End Using
        Else
            'with the SourceCopy mode, Draw the buffer directly on the screen
            grfx.CompositingMode = Drawing2D.CompositingMode.SourceCopy
            ' Without an overlay, the buffer goes straight to the screen and the highlights are
            ' drawn directly on the window afterwards.
            grfx.DrawImage(Me._Buffer, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)

            'The current object is highlighted by a solide dark yellow ellipse drawn around it
            'If it is a point then it is transparent and a another point will be visible.
            Me.DrawObjectState(grfx)
        End If

    End Sub

    ''' <summary>
    ''' Draws the rubber band only while one is being dragged.
    ''' </summary>
    Private Sub DrawToScreenPickingMode(ByVal grfxBitmap As Graphics)
        If Me._SelectionBox.IsEmpty Then Return

        'Redraw the current selection box
        grfxBitmap.FillRectangle(Me._BrushSelection, Me._SelectionBox)
        grfxBitmap.DrawRectangle(Me._PenDashWhite, Me._SelectionBox)

    End Sub

    ''' <summary>
    ''' Dims everything outside the print window. The pick in progress takes priority, then the
    ''' window already stored in the print document; with neither, the whole area is dimmed.
    ''' </summary>
    Private Sub DrawToScreenSelectPrintArea(ByVal grfxBitmap As Graphics)
        Dim x As Single
        Dim y As Single
        Dim width As Single
        Dim height As Single

        If Me._Point1 IsNot Nothing AndAlso Me._Point2 IsNot Nothing Then
            Dim ptf1 As PointF
            Dim ptf2 As PointF
            ptf1 = Tools.GetTransformPoint(Me._Point1.PlotCoordinates, Me._TransformMatrix)
            ptf2 = Tools.GetTransformPoint(Me._Point2.PlotCoordinates, Me._TransformMatrix)
            x = Math.Min(ptf1.X, ptf2.X)
            y = Math.Min(ptf1.Y, ptf2.Y)
            width = Math.Max(ptf1.X, ptf2.X) - x
            height = Math.Max(ptf1.Y, ptf2.Y) - y

            Using gp As New Drawing2D.GraphicsPath()
                ' The outer client rectangle and the window rectangle share one path, and the
                ' default alternate fill mode leaves the inner rectangle unfilled.
                gp.AddRectangle(New RectangleF(0, 0, Me.ClientSize.Width, Me.ClientSize.Height))
                gp.AddRectangle(New RectangleF(x, y, width, height))
                grfxBitmap.FillPath(Me._BrushPrintWindow, gp)
                grfxBitmap.DrawRectangle(Pens.White, x, y, width, height)
            End Using
        ElseIf Me._Document.PrintDocument.PrintWindow_Point1 IsNot Nothing AndAlso _
                Me._Document.PrintDocument.PrintWindow_Point2 IsNot Nothing AndAlso _
                Me._Document.PrintDocument.PrintWindow_Point1.IsValid AndAlso _
                Me._Document.PrintDocument.PrintWindow_Point2.IsValid Then
            Dim ptf1 As PointF
            Dim ptf2 As PointF
            ptf1 = Tools.GetTransformPoint(Me._Document.PrintDocument.PrintWindow_Point1.PlotCoordinates, Me._TransformMatrix)
            ptf2 = Tools.GetTransformPoint(Me._Document.PrintDocument.PrintWindow_Point2.PlotCoordinates, Me._TransformMatrix)
            x = Math.Min(ptf1.X, ptf2.X)
            y = Math.Min(ptf1.Y, ptf2.Y)
            width = Math.Max(ptf1.X, ptf2.X) - x
            height = Math.Max(ptf1.Y, ptf2.Y) - y

            Using gp As New Drawing2D.GraphicsPath()
                gp.AddRectangle(New RectangleF(0, 0, Me.ClientSize.Width, Me.ClientSize.Height))
                gp.AddRectangle(New RectangleF(x, y, width, height))
                grfxBitmap.FillPath(Me._BrushPrintWindow, gp)
                grfxBitmap.DrawRectangle(Pens.White, x, y, width, height)
            End Using
        Else
            grfxBitmap.FillRectangle(Me._BrushPrintWindow, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height)
        End If
    End Sub

    ''' <summary>
    ''' Draws a dashed line between the picks and centres the formatted distance on its midpoint.
    ''' The distance comes from the points themselves, not from pixels.
    ''' </summary>
    Private Sub DrawToScreenLinearDimension(ByVal grfxBitmap As Graphics)
        If Me._Point1 Is Nothing OrElse Me._Point2 Is Nothing Then Return

        Dim LinearDistance As Double
        Dim start_pt As PointF
        Dim end_pt As PointF
        Dim midpointF As PointF

        'Redraw the current dimension
        If Me._TempFont Is Nothing Then
            ' Created once while the command is active; ResetToReadyState disposes it.
            Me._TempFont = New Font(My.Settings.DefaultDimensionFontName, My.Settings.DefaultDimensionFontSize, My.Settings.DefaultDimensionFontStyle)
        End If

        start_pt = Tools.GetTransformPoint(Me._Point1.PlotCoordinates, Me._TransformMatrix)
        end_pt = Tools.GetTransformPoint(Me._Point2.PlotCoordinates, Me._TransformMatrix)

        'Calculate the midpoint between the next 2 points
        midpointF = New PointF((start_pt.X + end_pt.X) / 2, (start_pt.Y + end_pt.Y) / 2)

        'We have to find the text midpoint
        LinearDistance = Me._Point1.GetDistanceTo(Me._Point2)

        Dim Txt As String
        Txt = Me.GetDimensionText(LinearDistance, 2)

        grfxBitmap.DrawLine(Me._PenDashWhite, start_pt, end_pt)
        grfxBitmap.DrawString(Txt, Me._TempFont, Brushes.Yellow, midpointF, Me._StringFormatCenterMiddle)

    End Sub

    ''' <summary>
    ''' Builds the perimeter route between the two series points in screen coordinates; Nothing
    ''' means no route exists and nothing is drawn. The label sits 6 pixels right of and 24 pixels
    ''' above the end point on an orange box, the same offset given to finished perimeter
    ''' dimensions.
    ''' </summary>
    Private Sub DrawToScreenPerimeterDimension(ByVal grfxBitmap As Graphics)
        If Me._Point1 Is Nothing OrElse Me._Point2 Is Nothing Then Return

        Dim PerimeterDistance As Double = 0
        Using Pth As GraphicsPath = ABPerimeterDimension.GetPerimeterPath_ScreenCoordinates(Me._Point1, Me._Point2, Me._PerimeterDimensionDirection, PerimeterDistance)
            If Pth Is Nothing Then Exit Sub

            If Me._TempFont Is Nothing Then
                Me._TempFont = New Font(My.Settings.DefaultPerimeterDimensionFontName, My.Settings.DefaultPerimeterDimensionFontSize, My.Settings.DefaultPerimeterDimensionFontStyle)
            End If

            grfxBitmap.DrawPath(Me._PenThickDashOrange, Pth)

            Dim ptF As PointF
            Dim TextString As String
            Dim objRectF As RectangleF
            Dim objSizeF As SizeF

            ptF = Me._Point2.ScreenCoordinates
            ptF.X += 6
            ptF.Y -= 24
            TextString = String.Format("#{0} to #{1}: {2}", Me._Point1.Label, Me._Point2.Label, Me.GetDimensionText(PerimeterDistance, 0))

            'lets draw a box behind the label
            objSizeF = grfxBitmap.MeasureString(TextString, Me._TempFont)
            ' Two pixels of padding on every side of the measured text.
            objRectF = New RectangleF(ptF.X - 2, _
                ptF.Y - 2, _
                objSizeF.Width + 4, _
                objSizeF.Height + 4)

            grfxBitmap.FillRectangle(Brushes.Orange, objRectF)
            grfxBitmap.DrawString(TextString, Me._TempFont, Brushes.DarkBlue, ptF)
        End Using
    End Sub

    ''' <summary>
    ''' Dashed line plus preview arrows from the default line settings. The arrow size is multiplied
    ''' by the scale, so it grows with the zoom like plot geometry.
    ''' </summary>
    Private Sub DrawToScreenLine(ByVal grfxBitmap As Graphics)
        Dim start_pt As PointF
        Dim end_pt As PointF

        If Me._Point1 Is Nothing OrElse Me._Point2 Is Nothing Then Return

        start_pt = Tools.GetTransformPoint(Me._Point1.PlotCoordinates, Me._TransformMatrix)
        end_pt = Tools.GetTransformPoint(Me._Point2.PlotCoordinates, Me._TransformMatrix)

        'Redraw the current Line
        grfxBitmap.DrawLine(Me._PenDashWhite, start_pt, end_pt)

        'We need to draw the arrow.
        If My.Settings.DefaultLineArrowSize <= 0 Then Exit Sub

        If My.Settings.DefaultLineStartArrowStyle <> ABArrowBase.ArrowStyle.None Then
            ' The start arrow is built at start_pt with end_pt as the second argument; the end
            ' arrow below swaps the two.
            Using gPth As GraphicsPath = ABArrowBase.GetArrowGraphicPath(start_pt, end_pt, CType(My.Settings.DefaultLineStartArrowStyle, ABArrowBase.ArrowStyle), My.Settings.DefaultLineArrowSize * Me._ScaleFactor)
                Select Case My.Settings.DefaultLineStartArrowStyle
                    Case ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.DotBlank
                        'Outline it
                        grfxBitmap.DrawPath(System.Drawing.Pens.White, gPth)
                    Case Else
                        'Fill it
                        grfxBitmap.FillPath(Brushes.White, gPth)
                End Select
            End Using

        End If

        If My.Settings.DefaultLineEndArrowStyle <> ABArrowBase.ArrowStyle.None Then
            Using gPth As GraphicsPath = ABArrowBase.GetArrowGraphicPath(end_pt, start_pt, CType(My.Settings.DefaultLineEndArrowStyle, ABArrowBase.ArrowStyle), My.Settings.DefaultLineArrowSize * Me._ScaleFactor)
                Select Case My.Settings.DefaultLineEndArrowStyle
                    Case ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.DotBlank
                        'Outline it
                        grfxBitmap.DrawPath(System.Drawing.Pens.White, gPth)
                    Case Else
                        'Fill it
                        grfxBitmap.FillPath(Brushes.White, gPth)
                End Select
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Rectangle preview spanning both picks, axis-aligned on screen like the finished rectangle.
    ''' </summary>
    Private Sub DrawToScreenRectangle(ByVal grfxBitmap As Graphics)
        Dim Ptf1 As PointF
        Dim Ptf2 As PointF
        Dim x As Single
        Dim y As Single
        Dim height As Single
        Dim width As Single

        If Me._Point1 Is Nothing OrElse Me._Point2 Is Nothing Then Return

        Ptf1 = Tools.GetTransformPoint(Me._Point1.PlotCoordinates, Me._TransformMatrix)
        Ptf2 = Tools.GetTransformPoint(Me._Point2.PlotCoordinates, Me._TransformMatrix)
        x = Math.Min(Ptf1.X, Ptf2.X)
        y = Math.Min(Ptf1.Y, Ptf2.Y)
        width = Math.Max(Ptf1.X, Ptf2.X) - x
        height = Math.Max(Ptf1.Y, Ptf2.Y) - y

        'Redraw the current rectangle
        grfxBitmap.DrawRectangle(Me._PenDashWhite, x, y, width, height)

    End Sub

    Private Sub DrawToScreenCircle(ByVal grfxBitmap As Graphics)
        Dim ptf1 As PointF
        Dim ptf2 As PointF
        Dim x As Single
        Dim y As Single
        Dim r As Single
        Dim rc As Single

        If Me._Point1 Is Nothing OrElse Me._Point2 Is Nothing Then Return
        ptf1 = Tools.GetTransformPoint(Me._Point1.PlotCoordinates, Me._TransformMatrix)
        ptf2 = Tools.GetTransformPoint(Me._Point2.PlotCoordinates, Me._TransformMatrix)
        ' Radius in pixels between the two transformed picks.
        r = CSng(Me.GetDistance(ptf1, ptf2))
        rc = My.Settings.DefaultCircleCenterMarkSize / 2
        x = ptf1.X
        y = ptf1.Y

        'Redraw the current circle
        grfxBitmap.DrawEllipse(Me._PenDashWhite, x - r, y - r, r * 2, r * 2)
        ' The centre mark setting is a full length. It is halved here and multiplied by the scale,
        ' matching the plot-unit mark of a finished circle.
        If rc > 0 Then
            If Me._ScaleFactor > 0 Then
                rc *= Me._ScaleFactor
            End If
            grfxBitmap.DrawLine(Pens.Gray, x - rc, y, x + rc, y)
            grfxBitmap.DrawLine(Pens.Gray, x, y - rc, x, y + rc)
        End If
    End Sub

    ''' <summary>
    ''' Leader preview: a dashed segment with arrows from the leader defaults, because the third
    ''' point does not exist yet.
    ''' </summary>
    Private Sub DrawToScreenLeader(ByVal grfxBitmap As Graphics)
        Dim start_pt As PointF
        Dim end_pt As PointF

        If Me._Point1 Is Nothing OrElse Me._Point2 Is Nothing Then Return
        start_pt = Tools.GetTransformPoint(Me._Point1.PlotCoordinates, Me._TransformMatrix)
        end_pt = Tools.GetTransformPoint(Me._Point2.PlotCoordinates, Me._TransformMatrix)

        'Redraw the current Line
        grfxBitmap.DrawLine(Me._PenDashWhite, start_pt, end_pt)

        'We need to draw the arrow.
        If My.Settings.DefaultLeaderArrowSize <= 0 Then Exit Sub

        If My.Settings.DefaultLeaderStartArrowStyle <> ABArrowBase.ArrowStyle.None Then
            Using gPth As GraphicsPath = ABArrowBase.GetArrowGraphicPath(start_pt, end_pt, CType(My.Settings.DefaultLeaderStartArrowStyle, ABArrowBase.ArrowStyle), My.Settings.DefaultLeaderArrowSize * Me._ScaleFactor)
                Select Case My.Settings.DefaultLeaderStartArrowStyle
                    Case ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.DotBlank
                        'Outline it
                        grfxBitmap.DrawPath(System.Drawing.Pens.White, gPth)
                    Case Else
                        'Fill it
                        grfxBitmap.FillPath(Brushes.White, gPth)
                End Select
            End Using
        End If

        If My.Settings.DefaultLeaderEndArrowStyle <> ABArrowBase.ArrowStyle.None Then
            Using gPth As GraphicsPath = ABArrowBase.GetArrowGraphicPath(end_pt, start_pt, CType(My.Settings.DefaultLeaderEndArrowStyle, ABArrowBase.ArrowStyle), My.Settings.DefaultLeaderArrowSize * Me._ScaleFactor)
                Select Case My.Settings.DefaultLeaderEndArrowStyle
                    Case ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.DotBlank
                        'Outline it
                        grfxBitmap.DrawPath(System.Drawing.Pens.White, gPth)
                    Case Else
                        'Fill it
                        grfxBitmap.FillPath(Brushes.White, gPth)
                End Select
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Grid preview: the same teal fill as the rubber band inside a dashed outline.
    ''' </summary>
    Private Sub DrawToScreenGrid(ByVal grfxBitmap As Graphics)
        Dim Ptf1 As PointF
        Dim Ptf2 As PointF
        Dim x As Single
        Dim y As Single
        Dim height As Single
        Dim width As Single

        If Me._Point1 Is Nothing OrElse Me._Point2 Is Nothing Then Return

        Ptf1 = Tools.GetTransformPoint(Me._Point1.PlotCoordinates, Me._TransformMatrix)
        Ptf2 = Tools.GetTransformPoint(Me._Point2.PlotCoordinates, Me._TransformMatrix)
        x = Math.Min(Ptf1.X, Ptf2.X)
        y = Math.Min(Ptf1.Y, Ptf2.Y)
        width = Math.Max(Ptf1.X, Ptf2.X) - x
        height = Math.Max(Ptf1.Y, Ptf2.Y) - y

        'Redraw the current grid area
        grfxBitmap.FillRectangle(_BrushSelection, x, y, width, height)
        grfxBitmap.DrawRectangle(Me._PenDashWhite, x, y, width, height)

    End Sub

    ''' <summary>
    ''' Outlines the selection, marks the active object, then draws the snap square, in that order
    ''' so the active mark sits above the selection.
    ''' </summary>
    Private Sub DrawObjectState(ByVal grfx As Graphics)
        'At this time the screen transform matrix is the same. Just draw on it
        Dim drawingObject As IABObject
        For Each drawingObject In Me._SelectedObjects
            'make sure the objects can be highligted
            'That is they are valid and the Point is actually within limits.
            If Not (TypeOf drawingObject Is ABPoint OrElse Me._Document.DrawingObjectList.Contains(drawingObject)) Then Continue For

            ' Matrix changes reset screen coordinates, so they are recomputed here before drawing.
            If Not drawingObject.IsScreenCoordinateDefined Then
                drawingObject.CalculateScreenCoordinates(Me._TransformMatrix)
            End If

            ' The active object is skipped here and drawn once, in its own style, below.
            If drawingObject IsNot Me._ActiveObject Then
                drawingObject.DrawSelectionState(grfx, Me._PenSelection)
            End If
        Next

        If Me._ActiveObject IsNot Nothing Then
            'make sure the objects can be highligted
            'That is they are valid and the Point is actually within limits.
            If TypeOf Me._ActiveObject Is ABPoint OrElse Me._Document.DrawingObjectList.Contains(Me._ActiveObject) Then
                If Not Me._ActiveObject.IsScreenCoordinateDefined Then
                    Me._ActiveObject.CalculateScreenCoordinates(Me._TransformMatrix)
                End If
                Me._ActiveObject.DrawActiveState(grfx)
            Else
                ' An entity removed from the document stops being active here.
                Me._ActiveObject = Nothing
            End If
        End If

        'Draw a square on top of the snap point to show that we can track to it
        'unless another object is being dragged
        If Me._SnapPoint IsNot Nothing AndAlso Not Me._ObjectDragActivated Then
            Dim d As Single
            Dim r As Single
            Dim x As Single
            Dim y As Single

            'Draw a yellow square node at the current location
            d = My.Settings.SnapPointSize
            ' A square SnapPointSize pixels wide, centred on the snap point.
            r = d / 2
            x = Me._SnapPoint.ScreenCoordinates.X - r
            y = Me._SnapPoint.ScreenCoordinates.Y - r
            grfx.DrawRectangle(Me._PenSnapPoint, x, y, d, d)
        End If

    End Sub

    ''' <summary>
    ''' Returns a box around the measured text, placed by the format's alignment and padded by 2 on
    ''' every side. Example: text 40 by 12 centred at (100,50) gives left 80 and top 44, so the box
    ''' is (78,42,44,16).
    ''' </summary>
    Private Function GetTextLayoutArea(ByVal grfx As Graphics, ByVal TextString As String, ByVal TextFont As Font, ByVal TextPoint As PointF, ByVal StringFormat As StringFormat) As RectangleF
        Dim sF As SizeF = grfx.MeasureString(TextString, TextFont, TextPoint, StringFormat)
        Dim x As Single
        Select Case StringFormat.Alignment
            Case StringAlignment.Near
                x = TextPoint.X
            Case StringAlignment.Center
                x = TextPoint.X - sF.Width / 2
            Case StringAlignment.Far
                x = TextPoint.X - sF.Width
        End Select

        Dim y As Single
        Select Case StringFormat.LineAlignment
            Case StringAlignment.Near
                y = TextPoint.Y
            Case StringAlignment.Center
                y = TextPoint.Y - sF.Height / 2
            Case StringAlignment.Far
                y = TextPoint.Y - sF.Height
        End Select

        Return New RectangleF(x - 2, y - 2, sF.Width + 4, sF.Height + 4)
    End Function

    ''' <summary>
    ''' Builds the plot-to-screen matrix from flips, rotation, a scale (fitted under auto scale,
    ''' otherwise the stored one), a shift of the content to the origin, the offsets, and a final
    ''' shift that keeps a wheel-zoom point under the cursor. Each call may change _ScaleFactor,
    ''' _dx, _dy and _MouseWheelPosition.
    ''' </summary>
    Private Function GetScreenTransformationMatrix() As Matrix
        Dim TransformMatrix As Matrix
        Dim GraphicsDimensions As RectangleF

        'This procedure calculates the screen offset and scaling factor based on
        'all the visible objects.

        'Create the screen transformation based on user defined filters
        'setup the FlipX FlipY and rotation values
        If Me._Document.PrimaryPlot.FlipX Then
            If Me._Document.PrimaryPlot.FlipY Then
                TransformMatrix = New Matrix(-1, 0, 0, -1, 0, 0)
            Else
                TransformMatrix = New Matrix(1, 0, 0, -1, 0, 0)
            End If
        Else
            If Me._Document.PrimaryPlot.FlipY Then
                TransformMatrix = New Matrix(-1, 0, 0, 1, 0, 0)
            Else
                TransformMatrix = New Matrix(1, 0, 0, 1, 0, 0)
            End If
        End If
        If Me._Document.Rotation <> 0 Then
            TransformMatrix.Rotate(Me._Document.Rotation, Drawing2D.MatrixOrder.Prepend)
        End If

        'The scale factor must be calculated after the image is translated to zero offset.
        'Calling the GetScreenBoundingBox will calculate offset for the new origin.
        If Me._AutoScale Then
            'Change the screen offset based on the visible shapes.
            GraphicsDimensions = Me.GetScreenBoundingBox(TransformMatrix)

            ' Auto scale example: a client of 800 by 600 and content of 400 by 200 give min(2, 3),
            ' so the scale is 2.
            If GraphicsDimensions.Width = 0 Then
                If GraphicsDimensions.Height = 0 Then
                    Me._ScaleFactor = 1
                Else
                    Me._ScaleFactor = Math.Max(Me.ClientSize.Height / GraphicsDimensions.Height, MinScaleValue)
                End If

            ElseIf GraphicsDimensions.Height = 0 Then
                Me._ScaleFactor = Math.Max(Me.ClientSize.Width / GraphicsDimensions.Width, MinScaleValue)
            Else
                Me._ScaleFactor = Math.Max(Math.Min(Me.ClientSize.Width / GraphicsDimensions.Width, Me.ClientSize.Height / GraphicsDimensions.Height), MinScaleValue)
            End If
        End If

        If Me._ScaleFactor <> 1 Then
            TransformMatrix.Scale(Me._ScaleFactor, Me._ScaleFactor, MatrixOrder.Append)
        End If

        'Change the screen offset based on the visible shapes.
        GraphicsDimensions = Me.GetScreenBoundingBox(TransformMatrix)

        'Adjust to origin
        TransformMatrix.Translate(-GraphicsDimensions.X, -GraphicsDimensions.Y, MatrixOrder.Append)

        ' Under auto scale the offsets centre the content: a client width of 800 and a content
        ' width of 420 give _dx = 190.
        If Me._AutoScale Then
            'when autoscale, the offset values center the drawing in the client area
            Me._dx = (Me.ClientSize.Width - GraphicsDimensions.Width) / 2
            Me._dy = (Me.ClientSize.Height - GraphicsDimensions.Height) / 2
        End If

        If (Me._dx <> 0) OrElse (Me._dy <> 0) Then
            TransformMatrix.Translate(Me._dx, Me._dy, MatrixOrder.Append)
        End If

        'If we are zooming in or out at the cursor position then we need
        'to scroll back to the original mouse cursor location to center the zoom there
        If Me._MouseWheelPosition IsNot Nothing AndAlso Me._MouseWheelPosition.IsValid AndAlso _
                Me._TransformMatrix IsNot Nothing Then
            ' Example: the point under the cursor was at (300,200) on the old matrix and lands at
            ' (330,220) on the new one, so the view shifts by (-30,-20). The shift is also added
            ' to _dx and _dy so later rebuilds keep it.
            Dim x As Single
            Dim y As Single
            Dim ptf1 As PointF
            Dim ptf2 As PointF
            ptf1 = Tools.GetTransformPoint(Me._MouseWheelPosition.PlotCoordinates, Me._TransformMatrix)
            ptf2 = Tools.GetTransformPoint(Me._MouseWheelPosition.PlotCoordinates, TransformMatrix)
            x = ptf1.X - ptf2.X
            y = ptf1.Y - ptf2.Y
            TransformMatrix.Translate(x, y, MatrixOrder.Append)
            Me._MouseWheelPosition = Nothing
            Me._dx += x
            Me._dy += y
        End If

        Return TransformMatrix
    End Function

    ''' <summary>
    ''' Returns the screen bounds of every valid point, stake point and drawing entity under the
    ''' given matrix, grown by Inflate on each side. With points at x from 10 to 110 and the default
    ''' of 24, the box runs from -14 to 134.
    ''' </summary>
    Private Function GetScreenBoundingBox(ByVal TransformMatrix As Matrix, Optional ByVal Inflate As Single = 24) As RectangleF
        Dim objDrawingEntity As IABObject
        Dim objPoint As ABPoint
        Dim minX As Single
        Dim minY As Single
        Dim maxX As Single
        Dim maxY As Single
        Dim g As Graphics

        minX = Single.MaxValue
        minY = Single.MaxValue
        maxX = Single.MinValue
        maxY = Single.MinValue

        'Check all the plotted points
        For Each objPoint In Me._AllPointList
            'Create the bounding box for all valid points defined by the specified series
            If objPoint.IsValid Then
                ' Only the points' plot coordinates are measured; their node circles and labels
                ' are not.
                Me.SetMinMax(Tools.GetTransformPoint(objPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
            End If
        Next

        'Check A, B, X, Y
        If Me._PointA IsNot Nothing AndAlso Me._PointA.IsValid Then
            Me.SetMinMax(Tools.GetTransformPoint(Me._PointA.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
        End If
        If Me._PointB IsNot Nothing AndAlso Me._PointB.IsValid Then
            Me.SetMinMax(Tools.GetTransformPoint(Me._PointB.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
        End If
        If Me._PointX IsNot Nothing AndAlso Me._PointX.IsValid Then
            Me.SetMinMax(Tools.GetTransformPoint(Me._PointX.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
        End If
        If Me._PointY IsNot Nothing AndAlso Me._PointY.IsValid Then
            Me.SetMinMax(Tools.GetTransformPoint(Me._PointY.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
        End If

        g = Nothing

        Try
            ' A Graphics is created only when a text-bearing entity needs measuring, and the
            ' Finally block releases it even if an entity throws.
            For Each objDrawingEntity In Me._Document.DrawingObjectList
                'Add the bounding elements of the drawing entities
                If objDrawingEntity.IsValid Then

                    If TypeOf objDrawingEntity Is ABLine Then
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABLine).StartPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABLine).EndPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                    ElseIf TypeOf objDrawingEntity Is ABLinearDimension Then
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABLinearDimension).StartPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABLinearDimension).EndPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        If DirectCast(objDrawingEntity, ABLinearDimension).TextPoint IsNot Nothing AndAlso DirectCast(objDrawingEntity, ABLinearDimension).TextPoint.IsValid Then
                            Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABLinearDimension).TextPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        End If
                    ElseIf TypeOf objDrawingEntity Is ABRectangle Then
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABRectangle).Point1.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABRectangle).Point2.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABRectangle).Point3.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABRectangle).Point4.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)

                    ElseIf TypeOf objDrawingEntity Is ABCircle Then
                        'The circle is bounded by a box
                        Dim objRectF As RectangleF
                        Dim pt1 As PointF
                        Dim pt2 As PointF
                        Dim pt3 As PointF
                        Dim pt4 As PointF
                        ' The circle's box corners are transformed one by one because rotation can
                        ' turn the box.
                        objRectF = objDrawingEntity.GetBoundingBox
                        pt1 = objRectF.Location
                        pt2 = New PointF(objRectF.X + objRectF.Width, objRectF.Y)
                        pt3 = New PointF(objRectF.X + objRectF.Width, objRectF.Y + objRectF.Height)
                        pt4 = New PointF(objRectF.X, objRectF.Y + objRectF.Height)
                        Me.SetMinMax(Tools.GetTransformPoint(pt1, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(pt2, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(pt3, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(pt4, TransformMatrix), minX, minY, maxX, maxY)
                    ElseIf TypeOf objDrawingEntity Is ABLeader Then
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABLeader).StartPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABLeader).EndPoint.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                    ElseIf TypeOf objDrawingEntity Is ABGrid Then
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABGrid).Point1.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABGrid).Point2.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABGrid).Point3.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                        Me.SetMinMax(Tools.GetTransformPoint(DirectCast(objDrawingEntity, ABGrid).Point4.PlotCoordinates, TransformMatrix), minX, minY, maxX, maxY)
                    End If

                    'Texts have to be treated like Node elements.
                    'Text are treated like rectangle node element.

                    If TypeOf objDrawingEntity Is ABText OrElse _
                            TypeOf objDrawingEntity Is ABLeader OrElse _
                            TypeOf objDrawingEntity Is ABPerimeterDimension Then
                        Dim ndLabel As ABTextBase
                        Dim ptf1 As PointF
                        Dim ptf2 As PointF
                        Dim ptf3 As PointF
                        Dim ptf4 As PointF
                        Dim ptf5 As PointF

                        If g Is Nothing Then g = Me.CreateGraphics()
                        'getting the correct dimension of the text string
                        ndLabel = DirectCast(objDrawingEntity, ABTextBase)
                        ' The label's measured size is added in pixels at the transformed point,
                        ' so the matrix scale does not affect it.
                        ptf1 = Tools.GetTransformPoint(ndLabel.TextPoint.PlotCoordinates, TransformMatrix)
                        Dim sF As SizeF
                        sF = g.MeasureString(ndLabel.TextString, ndLabel.TextFont)
                        ptf2 = ptf1
                        ptf3 = New PointF(ptf1.X + sF.Width, ptf1.Y)
                        ptf4 = New PointF(ptf1.X + sF.Width, ptf1.Y + sF.Height)
                        ptf5 = New PointF(ptf1.X, ptf1.Y + sF.Height)

                        Me.SetMinMax(ptf2, minX, minY, maxX, maxY)
                        Me.SetMinMax(ptf3, minX, minY, maxX, maxY)
                        Me.SetMinMax(ptf4, minX, minY, maxX, maxY)
                        Me.SetMinMax(ptf5, minX, minY, maxX, maxY)
                    End If
                End If
            Next

        Finally
            If g IsNot Nothing Then
                g.Dispose()
                g = Nothing
            End If
        End Try

        'inflate the bounding box to capture complete elements
        minX -= Inflate
        minY -= Inflate
        maxX += Inflate
        maxY += Inflate

        'create a screenbox return value
        Return New RectangleF(minX, minY, maxX - minX, maxY - minY)

    End Function

    ''' <summary>
    ''' Rebuilds every cached path and label from the document in plot coordinates. It first
    ''' disposes and clears the old lists. When the stake distance is positive, it adds the primary
    ''' stake, the primary series, the secondary stake and series, the perimeter total and each
    ''' valid drawing entity. List order is drawing order, so later entries are drawn over earlier
    ''' ones.
    ''' </summary>
    Private Sub CreateGraphicsPath()
        Dim pt1 As PointF
        Dim pt2 As PointF

        Dim objGraphicsPath As GraphicsPath

        ' Each entry owns its path, so it is disposed before the list is cleared.
        If Me._GraphicsPathAttrList IsNot Nothing Then
            'clean up the resources used by all the GraphicsPathAttributes before reallocating new list
            For Each gPAttr As GraphicsPathAttributes In Me._GraphicsPathAttrList
                gPAttr.Dispose()
            Next
            Me._GraphicsPathAttrList.Clear()
        End If

        If Me._TextAttrList IsNot Nothing Then Me._TextAttrList.Clear()
        If Me._BoundingBoxPointList IsNot Nothing Then Me._BoundingBoxPointList.Clear()
        If Me._AllPointList IsNot Nothing Then Me._AllPointList.Clear()

        ' The stake points are emptied here and positioned again below only when a plot exists.
        If Me._PointA IsNot Nothing Then Me._PointA.SetEmpty()
        If Me._PointB IsNot Nothing Then Me._PointB.SetEmpty()
        If Me._PointX IsNot Nothing Then Me._PointX.SetEmpty()
        If Me._PointY IsNot Nothing Then Me._PointY.SetEmpty()

        ' With no positive stake distance, the lists are left empty or Nothing.
        If Me._Document.PrimaryPlot.StakeDistance > 0 Then
            Dim pointCount As Integer
            Dim poolSeriesPointCount As Integer
            Dim objSeries As ABSeries

            pointCount = 0
            poolSeriesPointCount = 0

            'the capacity must the number of primary series + secondary series + object series
            Dim GraphicObjectCapacity As Integer = Me._Document.DrawingObjectList.Count + 4
            Dim Texts As Integer = Me._Document.DrawingObjectList.Count + 8

            'Lets reserve some buffer for the new arrays
            For Each objSeries In Me._Document.PrimaryPlot.Series
                GraphicObjectCapacity += 1
                pointCount += objSeries.Count
                Texts += objSeries.Count
                If objSeries.IsPoolSeries Then
                    poolSeriesPointCount += objSeries.Count
                End If
            Next

            For Each objSeries In Me._Document.SecondaryPlot.Series
                GraphicObjectCapacity += 1
                pointCount += objSeries.Count
                Texts += objSeries.Count
                If objSeries.IsPoolSeries Then
                    poolSeriesPointCount += objSeries.Count
                End If
            Next

            'Reserve some capacity for the data structure
            Me._AllPointList = New List(Of ABPoint)(pointCount)
            Me._BoundingBoxPointList = New List(Of PointF)(poolSeriesPointCount)
            Me._GraphicsPathAttrList = New List(Of GraphicsPathAttributes)(GraphicObjectCapacity)
            Me._TextAttrList = New List(Of TextAttributes)(Texts)

            Dim objPlot As ABPlot
            Dim pool_perimeter As Double = 0 'Perimeter of all the point series the user generate. This is purely used for production purpose.

            'Lets draw the Stake line first
            objPlot = Me._Document.PrimaryPlot
            ' Both stake points belong to the primary plot's PseudoSeries.
            If Me._PointA Is Nothing Then Me._PointA = New ABPoint(objPlot.PseudoSeries)
            If Me._PointB Is Nothing Then Me._PointB = New ABPoint(objPlot.PseudoSeries)
            Me._PointA.Label = objPlot.LabelA
            Me._PointA.SetPlotCoordinate(New PointF(0.001, 0.001))
            Me._PointB.Label = objPlot.LabelB
            Me._PointB.SetPlotCoordinate(New PointF(objPlot.StakeDistance - 0.001, 0.001))
            ' The primary stake runs along the x axis from the origin to (StakeDistance, 0), and
            ' its distance label sits at the midpoint.
            pt1 = New PointF(0, 0)
            pt2 = New PointF(objPlot.StakeDistance, 0)

            'Capture the main label location
            Dim ptfStake As PointF = New PointF((pt1.X + pt2.X) / 2, pt2.Y)

            Dim objBrush As Brush
            Dim objPen As Pen
            ' All stake labels share one cached brush, including the secondary stake labels below.
            objBrush = Me.GetBrushFromColor(My.Settings.StakeLabelColor)

            ' the Stake Path will be built from Primary Stake and Secondary Stake
            objGraphicsPath = New GraphicsPath()
            objGraphicsPath.AddLine(pt1, pt2)

            objPen = Me.GetPenFromColor(My.Settings.StakeColor)

            Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(objGraphicsPath, objPen))
            ' The stake end labels and the distance label are always drawn, on a black box,
            ' centred on their points.
            Me._TextAttrList.Add(New TextAttributes(Nothing, objPlot.LabelA, pt1, objBrush, Brushes.Black, Me._StringFormatCenterMiddle))
            Me._TextAttrList.Add(New TextAttributes(Nothing, objPlot.LabelB, pt2, objBrush, Brushes.Black, Me._StringFormatCenterMiddle))
            Me._TextAttrList.Add(New TextAttributes(Nothing, Me.GetDimensionText(objPlot.StakeDistance, 2), ptfStake, objBrush, Brushes.Black, Me._StringFormatCenterMiddle))

            'Trace all the series and plot then on the plane
            For Each objSeries In objPlot.Series
                ' A hidden primary series contributes nothing: no path, no labels, no pool
                ' perimeter and no hit testing.
                If Not objSeries.Visible Then Continue For

                Dim labelBrush As Brush
                Dim nodeBrush As Brush
                Dim pointFList As List(Of PointF)
                Dim lastPoolPoint As ABPoint
                Dim firstPoolPoint As ABPoint
                Dim objPoint As ABPoint

                labelBrush = Me.GetBrushFromColor(objSeries.LabelColor)
                nodeBrush = Me.GetBrushFromColor(objSeries.SeriesColor)
                pointFList = New List(Of PointF)(objSeries.Count)
                firstPoolPoint = Nothing
                lastPoolPoint = Nothing

                'Verify that there is at least one point to save on time and memory
                For Each objPoint In objSeries
                    ' Invalid points are skipped, so an ordinary series with a gap is joined
                    ' across it.
                    If objPoint.IsValid Then
                        Me._AllPointList.Add(objPoint)
                        pointFList.Add(objPoint.PlotCoordinates)
                        ' Break series points get their own labels below instead of ordinary ones,
                        ' and they always count toward the box.
                        If objSeries.IsBreakSeries Then
                            Me._BoundingBoxPointList.Add(objPoint.PlotCoordinates)
                        Else
                            Me._TextAttrList.Add(New TextAttributes(objPoint, objPoint.Label, objPoint.PlotCoordinates, labelBrush, nodeBrush))
                        End If

                        ' Pool perimeter adds the distance between consecutive valid points. If
                        ' GetDistanceTo gives 5 and 6 for two steps, 11 is added, and a closed
                        ' series later adds the step from the last point back to the first.
                        If objSeries.IsPoolSeries Then
                            Me._BoundingBoxPointList.Add(objPoint.PlotCoordinates)
                            If firstPoolPoint Is Nothing Then
                                firstPoolPoint = objPoint
                            Else
                                pool_perimeter += lastPoolPoint.GetDistanceTo(objPoint)
                            End If
                            lastPoolPoint = objPoint
                        End If
                    ElseIf objSeries.IsBreakSeries Then
                        pointFList.Add(New PointF(0, 0))
                    End If
                Next

                'Complete the perimeter loop of the final and first points.
                If objSeries.IsPoolSeries AndAlso objSeries.Closed AndAlso Not lastPoolPoint Is firstPoolPoint Then
                    pool_perimeter += lastPoolPoint.GetDistanceTo(firstPoolPoint)
                End If

                If pointFList.Count > 0 Then
                    'The path can be initialized. Verify who want to draw something
                    If objSeries.IsBreakSeries Then
                        'Special treatment for break series (shallow or hopper) 
                        Dim Sbrush As Brush = Me.GetBrushFromColor(My.Settings.ShallowBreakLabel)
                        Dim SNodeBrush As Brush = Me.GetBrushFromColor(My.Settings.ShallowBreakColor)
                        Dim Hbrush As Brush = Me.GetBrushFromColor(My.Settings.HopperBreakLabel)
                        Dim HNodeBrush As Brush = Me.GetBrushFromColor(My.Settings.HopperBreakColor)
                        Dim ShallowGraphicsPath As GraphicsPath
                        Dim HopperGraphicsPath As GraphicsPath

                        ' Indexes 0 to 3 are read directly, so a break series is expected to hold
                        ' at least four points: 0 and 1 form the shallow pair and 2 and 3 the
                        ' hopper pair, each labelled in its own colours.
                        If objSeries(0).IsValid Then Me._TextAttrList.Add(New TextAttributes(objSeries(0), objSeries(0).Label, objSeries(0).PlotCoordinates, Sbrush, SNodeBrush))
                        If objSeries(1).IsValid Then Me._TextAttrList.Add(New TextAttributes(objSeries(1), objSeries(1).Label, objSeries(1).PlotCoordinates, Sbrush, SNodeBrush))
                        If objSeries(2).IsValid Then Me._TextAttrList.Add(New TextAttributes(objSeries(2), objSeries(2).Label, objSeries(2).PlotCoordinates, Hbrush, HNodeBrush))
                        If objSeries(3).IsValid Then Me._TextAttrList.Add(New TextAttributes(objSeries(3), objSeries(3).Label, objSeries(3).PlotCoordinates, Hbrush, HNodeBrush))

                        ' Each pair gets a line and a distance label at its midpoint only when
                        ' both of its points are valid.
                        If objSeries(0).IsValid AndAlso objSeries(1).IsValid Then
                            pt1 = pointFList(0)
                            pt2 = pointFList(1)
                            'build the shallow graphicpath and its pen
                            ShallowGraphicsPath = New GraphicsPath()
                            ShallowGraphicsPath.AddLine(pt1, pt2)
                            Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(ShallowGraphicsPath, Me.GetPenFromColor(My.Settings.ShallowBreakColor)))
                            Me._TextAttrList.Add(New TextAttributes(Nothing, Me.GetDimensionText(objSeries(0).GetDistanceTo(objSeries(1)), 2), New PointF((pt1.X + pt2.X) / 2, (pt1.Y + pt2.Y) / 2), Sbrush, Brushes.Black, Me._StringFormatCenterMiddle))
                        End If

                        If objSeries(2).IsValid AndAlso objSeries(3).IsValid Then
                            'get the accurate plot distance between hoppers
                            pt1 = pointFList(2)
                            pt2 = pointFList(3)

                            'build the hopper graphicpath and its pen
                            HopperGraphicsPath = New GraphicsPath()
                            HopperGraphicsPath.AddLine(pt1, pt2)
                            Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(HopperGraphicsPath, Me.GetPenFromColor(My.Settings.HopperBreakColor)))
                            Me._TextAttrList.Add(New TextAttributes(Nothing, Me.GetDimensionText(objSeries(2).GetDistanceTo(objSeries(3)), 2), New PointF((pt1.X + pt2.X) / 2, (pt1.Y + pt2.Y) / 2), Hbrush, Brushes.Black, Me._StringFormatCenterMiddle))
                        End If
                    Else
                        'Treat all other normal series here
                        Dim points() As System.Drawing.PointF
                        points = pointFList.ToArray()
                        ' A series draws lines only when it has two or more valid points. A closed
                        ' series needs three for a polygon; otherwise it stays an open polyline.
                        If objSeries.DrawLines AndAlso pointFList.Count > 1 Then
                            Dim pseudoseriespath As GraphicsPath
                            pseudoseriespath = New GraphicsPath()
                            If (objSeries.Closed AndAlso pointFList.Count > 2) Then
                                pseudoseriespath.AddPolygon(points)
                            Else
                                pseudoseriespath.AddLines(points)
                            End If

                            Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(pseudoseriespath, Me.GetPenFromColor(objSeries.SeriesColor)))
                        End If
                    End If
                End If
            Next

            objPlot = Me._Document.SecondaryPlot
            ' The secondary stake and series are added only for a valid secondary plot whose two
            ' stake points both come out valid.
            If objPlot.IsSecondaryPlotValid Then
                If Me._PointX Is Nothing Then Me._PointX = New ABPoint(Me._Document.PrimaryPlot.PseudoSeries)
                If Me._PointY Is Nothing Then Me._PointY = New ABPoint(Me._Document.PrimaryPlot.PseudoSeries)
                ' Positioned from the secondary plot's own values, while belonging to the primary
                ' plot's PseudoSeries.
                Me._PointX.SetData(objPlot.XA, objPlot.XB)
                Me._PointY.SetData(objPlot.YA, objPlot.YB)
                If Me._PointX.IsValid AndAlso Me._PointY.IsValid Then
                    Dim objPath As GraphicsPath
                    pt1 = Me._PointX.PlotCoordinates
                    pt2 = Me._PointY.PlotCoordinates

                    'Capture the main label location
                    ptfStake.X = (pt1.X + pt2.X) / 2
                    ptfStake.Y = (pt1.Y + pt2.Y) / 2

                    'the graphicspath uses a color pen and the label use a brush.
                    objPen = Me.GetPenFromColor(My.Settings.StakeColor)

                    objPath = New GraphicsPath()
                    objPath.AddLine(pt1, pt2)
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(objPath, objPen))
                    ' The secondary stake labels reuse the primary stake's brush.
                    Me._TextAttrList.Add(New TextAttributes(Nothing, objPlot.LabelA, pt1, objBrush, Brushes.Black, Me._StringFormatCenterMiddle))
                    Me._TextAttrList.Add(New TextAttributes(Nothing, objPlot.LabelB, pt2, objBrush, Brushes.Black, Me._StringFormatCenterMiddle))
                    Me._TextAttrList.Add(New TextAttributes(Nothing, Me.GetDimensionText(objPlot.StakeDistance, 2), ptfStake, objBrush, Brushes.Black, Me._StringFormatCenterMiddle))

                    'Trace all the series and plot then on the plane
                    For Each objSeries In objPlot.Series
                        Dim labelBrush As Brush
                        Dim nodeBrush As Brush
                        Dim pointFList As List(Of PointF)
                        Dim lastPoolPoint As ABPoint
                        Dim firstPoolPoint As ABPoint
                        Dim objPoint As ABPoint

                        labelBrush = Me.GetBrushFromColor(objSeries.LabelColor)
                        nodeBrush = Me.GetBrushFromColor(objSeries.SeriesColor)
                        pointFList = New List(Of PointF)(objSeries.Count)
                        lastPoolPoint = Nothing
                        firstPoolPoint = Nothing

                        ' Secondary series are not filtered by Visible and have no break handling;
                        ' every valid point gets an ordinary label.
                        For Each objPoint In objSeries
                            If objPoint.IsValid Then
                                Me._AllPointList.Add(objPoint)
                                pointFList.Add(objPoint.PlotCoordinates)
                                Me._TextAttrList.Add(New TextAttributes(objPoint, objPoint.Label, objPoint.PlotCoordinates, labelBrush, nodeBrush))

                                If objSeries.IsPoolSeries Then
                                    Me._BoundingBoxPointList.Add(objPoint.PlotCoordinates)
                                    If firstPoolPoint Is Nothing Then
                                        firstPoolPoint = objPoint
                                    Else
                                        pool_perimeter += lastPoolPoint.GetDistanceTo(objPoint)
                                    End If
                                    lastPoolPoint = objPoint
                                End If
                            End If
                        Next

                        'Complete the perimeter loop of the final and first points.
                        If objSeries.IsPoolSeries AndAlso objSeries.Closed AndAlso Not lastPoolPoint Is firstPoolPoint Then
                            pool_perimeter += lastPoolPoint.GetDistanceTo(firstPoolPoint)
                        End If

                        If pointFList.Count > 0 Then
                            Dim points() As System.Drawing.PointF
                            points = pointFList.ToArray()
                            If objSeries.DrawLines AndAlso pointFList.Count > 1 Then
                                objGraphicsPath = New GraphicsPath()
                                If (objSeries.Closed AndAlso pointFList.Count > 2) Then
                                    objGraphicsPath.AddPolygon(points)
                                Else
                                    objGraphicsPath.AddLines(points)
                                End If

                                Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(objGraphicsPath, Me.GetPenFromColor(objSeries.SeriesColor)))
                            End If
                        End If
                    Next
                End If
            End If

            ' The stored perimeter is rounded to the nearest quarter, and the event is raised
            ' after it is stored.
            If Me._PlotPerimeter <> pool_perimeter Then
                'if the perimeter has changed then update
                Me._PlotPerimeter = RoundToNearestQuarter(pool_perimeter)
                RaiseEvent PerimeterChanged(Me, EventArgs.Empty)
            End If

            Dim objDrawingEntity As IABObject
            ' Invalid entities produce nothing. Each valid one goes to the builder for its type,
            ' and a type not listed here adds nothing.
            For Each objDrawingEntity In Me._Document.DrawingObjectList
                If Not objDrawingEntity.IsValid Then Continue For

                If TypeOf objDrawingEntity Is ABLinearDimension Then
                    Me.CreateGraphicsPathLinearDimension(CType(objDrawingEntity, ABLinearDimension))

                ElseIf TypeOf objDrawingEntity Is ABPerimeterDimension Then
                    Me.CreateGraphicsPathPerimeterDimension(CType(objDrawingEntity, ABPerimeterDimension))

                ElseIf TypeOf objDrawingEntity Is ABLine Then
                    Me.CreateGraphicsPathLine(CType(objDrawingEntity, ABLine))

                ElseIf TypeOf objDrawingEntity Is ABCircle Then
                    Me.CreateGraphicsPathCircle(CType(objDrawingEntity, ABCircle))

                ElseIf TypeOf objDrawingEntity Is ABRectangle Then
                    Me.CreateGraphicsPathRectangle(CType(objDrawingEntity, ABRectangle))

                ElseIf TypeOf objDrawingEntity Is ABLeader Then
                    Me.CreateGraphicsPathLeader(CType(objDrawingEntity, ABLeader))

                ElseIf TypeOf objDrawingEntity Is ABText Then
                    Me.CreateGraphicsPathText(CType(objDrawingEntity, ABText))

                ElseIf TypeOf objDrawingEntity Is ABGrid Then
                    Me.CreateGraphicsPathGrid(CType(objDrawingEntity, ABGrid))
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds the dimension line from start to end with the entity's colour, dash style and
    ''' Thickness, then its arrowheads and its text. For a fixed text location, it also adds a line
    ''' from the text point back to the midpoint.
    ''' </summary>
    Private Sub CreateGraphicsPathLinearDimension(ByVal LinearDimension As ABLinearDimension)
        'Here we just calcuate the plot coordinates of the paths
        Dim oLinearDimension As ABLinearDimension = LinearDimension
        Dim objPath As System.Drawing.Drawing2D.GraphicsPath
        Dim dimensionPointF As PointF
        Dim LabelPt As ABPoint

        objPath = New GraphicsPath()
        objPath.AddLine(oLinearDimension.StartPoint.PlotCoordinates, oLinearDimension.EndPoint.PlotCoordinates)
        Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(LinearDimension, objPath, Me.GetPenFromColor(oLinearDimension.LineColor, oLinearDimension.DashStyle), oLinearDimension.Thickness))

        'Skip building the arrow if the start and end arrows are not visibles
        If oLinearDimension.StartArrowStyle <> ABArrowBase.ArrowStyle.None AndAlso oLinearDimension.ArrowSize > 0 Then
            Select Case oLinearDimension.StartArrowStyle
                Case ABArrowBase.ArrowStyle.DotBlank, ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.Oblique, ABArrowBase.ArrowStyle.Open
                    'outline only these arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(LinearDimension, ABArrowBase.GetArrowGraphicPath(oLinearDimension.StartPoint, oLinearDimension.EndPoint, oLinearDimension.StartArrowStyle, oLinearDimension.ArrowSize, oLinearDimension.Thickness), Me.GetPenFromColor(oLinearDimension.LineColor)))
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(LinearDimension, ABArrowBase.GetArrowGraphicPath(oLinearDimension.EndPoint, oLinearDimension.StartPoint, oLinearDimension.EndArrowStyle, oLinearDimension.ArrowSize, oLinearDimension.Thickness), Me.GetPenFromColor(oLinearDimension.LineColor)))
                Case Else
                    'fill every other arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(LinearDimension, ABArrowBase.GetArrowGraphicPath(oLinearDimension.StartPoint, oLinearDimension.EndPoint, oLinearDimension.StartArrowStyle, oLinearDimension.ArrowSize, oLinearDimension.Thickness), Me.GetBrushFromColor(oLinearDimension.LineColor)))
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(LinearDimension, ABArrowBase.GetArrowGraphicPath(oLinearDimension.EndPoint, oLinearDimension.StartPoint, oLinearDimension.EndArrowStyle, oLinearDimension.ArrowSize, oLinearDimension.Thickness), Me.GetBrushFromColor(oLinearDimension.LineColor)))
            End Select
        End If

        ' The text is formatted from the distance between the two end points.
        oLinearDimension.DimensionTextString = Me.GetDimensionText(oLinearDimension.StartPoint.GetDistanceTo(oLinearDimension.EndPoint), 2)

        dimensionPointF = New PointF((oLinearDimension.StartPoint.PlotX + oLinearDimension.EndPoint.PlotX) / 2, (oLinearDimension.StartPoint.PlotY + oLinearDimension.EndPoint.PlotY) / 2)
        ' The midpoint becomes an ABPoint of the primary PseudoSeries through its A and B
        ' distances. It can be Nothing when that point is not valid.
        LabelPt = Me.GetPlotPointFromPlotLocation(dimensionPointF)
        'Set the text point relative to the point definition
        If oLinearDimension.TextPoint Is Nothing OrElse Not oLinearDimension.IsFixedTextLocation Then
            oLinearDimension.TextPoint = LabelPt
        Else
            ' CloseFigure ends the dimension line's figure, so the connector starts as a separate
            ' segment instead of joining the end point.
            objPath.CloseFigure()
            objPath.AddLine(LinearDimension.TextPoint.PlotCoordinates, LabelPt.PlotCoordinates)
        End If

        Me._TextAttrList.Add(New TextAttributes(LinearDimension))
    End Sub

    ''' <summary>
    ''' Adds the perimeter route in plot coordinates with the entity's pen. When no route exists,
    ''' the entity gets neither path nor label.
    ''' </summary>
    Private Sub CreateGraphicsPathPerimeterDimension(ByVal PerimeterDimension As ABPerimeterDimension)
        'Here we just calcuate the plot coordinates of the paths
        Dim oPerimeterDimension As ABPerimeterDimension = PerimeterDimension
        Dim PerimeterDistance As Double = 0

        Dim gPth As GraphicsPath = ABPerimeterDimension.GetPerimeterPath_PlotCoordinates(oPerimeterDimension.StartPoint, oPerimeterDimension.EndPoint, oPerimeterDimension.Direction, PerimeterDistance)
        If gPth IsNot Nothing Then
            Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(PerimeterDimension, gPth, Me.GetPenFromColor(oPerimeterDimension.LineColor, oPerimeterDimension.DashStyle), oPerimeterDimension.Thickness))

            ' Same text format as the preview: start label, end label, then the distance formatted
            ' with tolerance 0.
            oPerimeterDimension.DimensionTextString = String.Format("#{0} to #{1}: {2}", oPerimeterDimension.StartPoint.Label, oPerimeterDimension.EndPoint.Label, Me.GetDimensionText(PerimeterDistance, 0))

            If oPerimeterDimension.TextPoint Is Nothing OrElse Not oPerimeterDimension.IsFixedTextLocation Then
                ' An unfixed label is anchored on a clone of the end point, a separate object from
                ' the series point.
                oPerimeterDimension.TextPoint = DirectCast(oPerimeterDimension.EndPoint.Clone(), ABPoint)
            End If
            ' The same pixel offset, 6 right and 24 up, as the preview label.
            oPerimeterDimension.ScreenLocationOffset = New SizeF(6, -24)
            Me._TextAttrList.Add(New TextAttributes(PerimeterDimension))
        End If
    End Sub

    ''' <summary>
    ''' Adds the line path plus an arrowhead at each end whose style is not None, when ArrowSize is
    ''' positive.
    ''' </summary>
    Private Sub CreateGraphicsPathLine(ByVal Line As ABLine)
        'Here we just calcuate the plot coordinates of the paths
        Dim oLine As ABLine = Line

        Dim objPath As System.Drawing.Drawing2D.GraphicsPath
        objPath = New GraphicsPath()
        objPath.AddLine(oLine.StartPoint.PlotCoordinates, oLine.EndPoint.PlotCoordinates)
        Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Line, objPath, Me.GetPenFromColor(oLine.LineColor, oLine.DashStyle), oLine.Thickness))

        ' Dot blank, closed blank, oblique and open heads are outlined with the line's pen; every
        ' other style is filled with its brush.
        If oLine.StartArrowStyle <> ABArrowBase.ArrowStyle.None AndAlso oLine.ArrowSize > 0 Then
            Select Case oLine.StartArrowStyle
                Case ABArrowBase.ArrowStyle.DotBlank, ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.Oblique, ABArrowBase.ArrowStyle.Open
                    'outline only these arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Line, ABArrowBase.GetArrowGraphicPath(oLine.StartPoint, oLine.EndPoint, oLine.StartArrowStyle, oLine.ArrowSize, oLine.Thickness), Me.GetPenFromColor(oLine.LineColor)))
                Case Else
                    'fill every other arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Line, ABArrowBase.GetArrowGraphicPath(oLine.StartPoint, oLine.EndPoint, oLine.StartArrowStyle, oLine.ArrowSize, oLine.Thickness), Me.GetBrushFromColor(oLine.LineColor)))
            End Select
        End If

        ' The end arrow is built at EndPoint with StartPoint as the direction reference.
        If oLine.EndArrowStyle <> ABArrowBase.ArrowStyle.None AndAlso oLine.ArrowSize > 0 Then
            Select Case oLine.EndArrowStyle
                Case ABArrowBase.ArrowStyle.DotBlank, ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.Oblique, ABArrowBase.ArrowStyle.Open
                    'outline only these arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Line, ABArrowBase.GetArrowGraphicPath(oLine.EndPoint, oLine.StartPoint, oLine.EndArrowStyle, oLine.ArrowSize, oLine.Thickness), Me.GetPenFromColor(oLine.LineColor)))
                Case Else
                    'fill every other arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Line, ABArrowBase.GetArrowGraphicPath(oLine.EndPoint, oLine.StartPoint, oLine.EndArrowStyle, oLine.ArrowSize, oLine.Thickness), Me.GetBrushFromColor(oLine.LineColor)))
            End Select
        End If

    End Sub

    ''' <summary>
    ''' The circle is added as an ellipse in its bounding square: centre (5,5) and radius 2 give the
    ''' square at (3,3) with side 4.
    ''' </summary>
    Private Sub CreateGraphicsPathCircle(ByVal Circle As ABCircle)
        'Here we just calcuate the plot coordinates of the paths
        Dim oCircle As ABCircle = Circle
        Dim objPath As System.Drawing.Drawing2D.GraphicsPath
        objPath = New GraphicsPath()
        Dim xc As Single = oCircle.CenterPoint.PlotX
        Dim yc As Single = oCircle.CenterPoint.PlotY
        Dim r As Single = oCircle.Radius
        Dim w As Single = r * 2
        Dim x As Single = xc - r
        Dim y As Single = yc - r

        objPath.AddEllipse(x, y, w, w)
        Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Circle, objPath, Me.GetPenFromColor(oCircle.LineColor, oCircle.DashStyle), oCircle.Thickness))


        'Skip drawing the mark if its size is 0 or less
        Dim cr As Single = My.Settings.DefaultCircleCenterMarkSize / 2
        ' The centre mark here is in plot units and scales with the zoom. Its size comes from the
        ' default setting, not from the entity.
        If cr > 0 Then
            Dim gPath As GraphicsPath = New GraphicsPath()
            gPath.AddLine(xc - cr, yc, xc + cr, yc)
            ' CloseFigure separates the two strokes, so the cross has no joining segment.
            gPath.CloseFigure()
            gPath.AddLine(xc, yc - cr, xc, yc + cr)
            Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Circle, gPath, Me.GetPenFromColor(Color.Gray)))
        End If
    End Sub

    ''' <summary>
    ''' A polygon through the four corners in stored order, closed back to Point1.
    ''' </summary>
    Private Sub CreateGraphicsPathRectangle(ByVal Rectangle As ABRectangle)
        Dim obRect As ABRectangle = Rectangle
        Dim objPath As System.Drawing.Drawing2D.GraphicsPath
        objPath = New GraphicsPath()
        objPath.AddPolygon(New PointF() {obRect.Point1.PlotCoordinates, obRect.Point2.PlotCoordinates, obRect.Point3.PlotCoordinates, obRect.Point4.PlotCoordinates})
        Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Rectangle, objPath, Me.GetPenFromColor(obRect.LineColor, obRect.DashStyle), obRect.Thickness))
    End Sub

    ''' <summary>
    ''' The two segments, start to end and end to text point, share one path. The end arrow is built
    ''' at the text point with the end point as reference.
    ''' </summary>
    Private Sub CreateGraphicsPathLeader(ByVal Leader As ABLeader)
        'Here we just calcuate the plot coordinates of the paths
        Dim oLeader As ABLeader = Leader
        Dim objPath As System.Drawing.Drawing2D.GraphicsPath
        objPath = New GraphicsPath()

        objPath.AddLine(oLeader.StartPoint.PlotCoordinates, oLeader.EndPoint.PlotCoordinates)
        objPath.AddLine(oLeader.EndPoint.PlotCoordinates, oLeader.TextPoint.PlotCoordinates)
        Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Leader, objPath, Me.GetPenFromColor(oLeader.LineColor, oLeader.DashStyle), oLeader.Thickness))

        'We need to draw the arrows
        If oLeader.StartArrowStyle <> ABArrowBase.ArrowStyle.None AndAlso oLeader.ArrowSize > 0 Then
            Select Case oLeader.StartArrowStyle
                Case ABArrowBase.ArrowStyle.DotBlank, ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.Oblique, ABArrowBase.ArrowStyle.Open
                    'outline only these arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Leader, ABArrowBase.GetArrowGraphicPath(oLeader.StartPoint, oLeader.EndPoint, oLeader.StartArrowStyle, oLeader.ArrowSize, oLeader.Thickness), Me.GetPenFromColor(oLeader.LineColor)))
                Case Else
                    'fill every other arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Leader, ABArrowBase.GetArrowGraphicPath(oLeader.StartPoint, oLeader.EndPoint, oLeader.StartArrowStyle, oLeader.ArrowSize, oLeader.Thickness), Me.GetBrushFromColor(oLeader.LineColor)))
            End Select
        End If

        If oLeader.EndArrowStyle <> ABArrowBase.ArrowStyle.None AndAlso oLeader.ArrowSize > 0 Then
            Select Case oLeader.EndArrowStyle
                Case ABArrowBase.ArrowStyle.DotBlank, ABArrowBase.ArrowStyle.ClosedBlank, ABArrowBase.ArrowStyle.Oblique, ABArrowBase.ArrowStyle.Open
                    'outline only these arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Leader, ABArrowBase.GetArrowGraphicPath(oLeader.TextPoint, oLeader.EndPoint, oLeader.EndArrowStyle, oLeader.ArrowSize, oLeader.Thickness), Me.GetPenFromColor(oLeader.LineColor)))
                Case Else
                    'fill every other arrow style
                    Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Leader, ABArrowBase.GetArrowGraphicPath(oLeader.TextPoint, oLeader.EndPoint, oLeader.EndArrowStyle, oLeader.ArrowSize, oLeader.Thickness), Me.GetBrushFromColor(oLeader.LineColor)))
            End Select
        End If

        ' The label comes from the leader itself, through the entity-only TextAttributes
        ' constructor.
        Me._TextAttrList.Add(New TextAttributes(Leader))
    End Sub

    ''' <summary>
    ''' Texts have no path; the label entry holds the whole entity.
    ''' </summary>
    Private Sub CreateGraphicsPathText(ByVal TextObject As ABText)
        Me._TextAttrList.Add(New TextAttributes(TextObject))
    End Sub

    ''' <summary>
    ''' Draws the grid outline and its webbing lines in one path with the entity's pen. The webbing
    ''' list is computed only when it is not already calculated.
    ''' </summary>
    Private Sub CreateGraphicsPathGrid(ByVal Grid As ABGrid)
        'Here we just calcuate the plot coordinates of the paths
        Dim objGrid As ABGrid = Grid
        Dim objPath As System.Drawing.Drawing2D.GraphicsPath
        objPath = New GraphicsPath()
        objPath.AddPolygon(New PointF() {objGrid.Point1.PlotCoordinates, objGrid.Point2.PlotCoordinates, objGrid.Point3.PlotCoordinates, objGrid.Point4.PlotCoordinates})
        'Do not remove any web since we are here to create the grid
        If Not objGrid.IsWebbingListCalculated Then objGrid.CalculateWebbingList()
        For Each oWeb As ABGrid.LineDefinition In objGrid.WebbingList
            objPath.CloseFigure()   'dont remove this line
            objPath.AddLine(oWeb.StartPoint.PlotCoordinates, oWeb.EndPoint.PlotCoordinates)
        Next
        Me._GraphicsPathAttrList.Add(New GraphicsPathAttributes(Grid, objPath, Me.GetPenFromColor(objGrid.LineColor, objGrid.DashStyle), objGrid.Thickness))

        'Update the screen location for this grid
        If Me._TransformMatrix IsNot Nothing Then
            Grid.CalculateScreenCoordinates(Me._TransformMatrix)
        End If
    End Sub

    ''' <summary>
    ''' Solid pen of that colour from the cache.
    ''' </summary>
    Private Function GetPenFromColor(ByVal Color As Color) As Pen
        Return Me.GetPenFromColor(Color, DashStyle.Solid)
    End Function

    ''' <summary>
    ''' Returns the shared cached pen for the style and colour, creating it on first use. Dash is
    ''' drawn as a custom 4-on, 2-off pattern; other styles are used as they are, with round caps at
    ''' both ends. Because the pen is shared, callers never dispose it.
    ''' </summary>
    Private Function GetPenFromColor(ByVal Color As Color, ByVal DashStyle As DashStyle) As Pen
        'Look for the pen that is already created.
        Dim penColorList As Dictionary(Of System.Drawing.Color, System.Drawing.Pen) = Me._PenList(DashStyle)
        If penColorList.ContainsKey(Color) Then Return penColorList.Item(Color)

        'Then lets create the missing pen and cache the results 
        Dim pn As New Pen(Color)
        Select Case DashStyle
            Case Drawing2D.DashStyle.Dash
                pn.DashStyle = Drawing2D.DashStyle.Custom
                pn.DashPattern = New Single() {4, 2}

            Case Else
                pn.DashStyle = DashStyle
        End Select

        pn.StartCap = Drawing2D.LineCap.Round
        pn.EndCap = Drawing2D.LineCap.Round
        penColorList.Add(Color, pn)
        Return pn
    End Function

    ''' <summary>
    ''' Shared cached solid brush for the colour; callers never own or dispose it.
    ''' </summary>
    Private Function GetBrushFromColor(ByVal Color As Color) As Brush
        'Look for the brush that is already created.
        If Me._BrushList.ContainsKey(Color) Then Return Me._BrushList.Item(Color)

        'Then lets create the missing brush and cache the results 
        Dim br As New SolidBrush(Color)
        Me._BrushList.Add(Color, br)
        Return br
    End Function

    ''' <summary>
    ''' Formats a length in the document's unit system. With 12.5 plot units, inches-only gives
    ''' 12.50" and metric gives 31.75 cm. Tolerance affects only the feet-and-inches format.
    ''' </summary>
    Private Function GetDimensionText(ByVal Measurement As Double, Optional ByVal Tolerance As Integer = 2) As String
        Select Case Me._Document.UnitSystem
            Case Main.UnitSystems.Imperial_FeetInches
                Return Ralrilia.Controls.LengthTextBox.Common.GetFormattedValue(Measurement, Tolerance, True)
            Case Main.UnitSystems.Imperial_InchesOnly
                Return String.Format("{0:f2}""", Measurement)
            Case Else
                Return String.Format("{0:f2} cm", Measurement * 2.54)
        End Select
    End Function

    'Get a new point based on the relative location of the point in the Plot
    Private Function GetPlotPointFromPlotLocation(ByVal Location As PointF) As ABPoint
        ' Uses the primary plot's PseudoSeries.
        Return Me.GetPlotPointFromPlotLocation(Location, Me._Document.PrimaryPlot.PseudoSeries)
    End Function

    ''' <summary>
    ''' Turns a plot location into a point defined by its distances to the two stake ends. With
    ''' StakeDistance 10 and location (3,4), A is 5 and B is sqrt(65), about 8.06. Both distances
    ''' are the same for y and -y, so a negative y is restored with FlipYCoordinate. Returns Nothing
    ''' when the new point reports itself invalid.
    ''' </summary>
    Private Function GetPlotPointFromPlotLocation(ByVal Location As PointF, ByVal ParentSeries As ABSeries) As ABPoint

        Dim A As Double
        Dim B As Double
        Dim newPoint As ABPoint

        'Get the current mouse position into plot unit
        A = Math.Sqrt(Location.X ^ 2 + Location.Y ^ 2)
        B = Math.Sqrt((ParentSeries.Plot.StakeDistance - Location.X) ^ 2 + Location.Y ^ 2)
        newPoint = New ABPoint(ParentSeries)
        newPoint.SetData(A, B)
        If newPoint.IsValid Then
            If Location.Y < 0 Then newPoint.FlipYCoordinate()
            Return newPoint
        End If

        Return Nothing
    End Function

    Private Function GetPlotPointFromScreenLocation(ByVal Location As Point) As ABPoint
        Return Me.GetPlotPointFromScreenLocation(Location, Me._Document.PrimaryPlot.PseudoSeries)
    End Function

    ''' <summary>
    ''' Does the same conversion starting from a screen location, through the inverse matrix. For a
    ''' secondary series, the plot point is carried into that plot's frame by its inverted
    ''' transformation and flips; without that matrix, the result is Nothing.
    ''' </summary>
    Private Function GetPlotPointFromScreenLocation(ByVal Location As Point, ByVal ParentSeries As ABSeries) As ABPoint
        Dim A As Double
        Dim B As Double
        Dim newPoint As ABPoint
        Dim newPointF As PointF
        Dim FlipY As Boolean

        If Me._InvertedMatrix Is Nothing Then Return Nothing

        'Get the plot point from the screen location and the flipY transverse
        newPointF = Tools.GetTransformPoint(Location, Me._InvertedMatrix)
        ' The sign of y is taken from the primary plot location, before any secondary transform.
        FlipY = newPointF.Y < 0
        If Not ParentSeries.Plot.IsPrimaryPlot Then
            'If this is a secondary plot then we need to translate the transformation a little further
            If ParentSeries.Plot.SecondaryInvertedTransformationMatrix Is Nothing Then
                Return Nothing
            Else
                ' The sign is removed before the secondary inverse is applied. The secondary
                ' plot's own flips come next, FlipX acting on y and FlipY on x, as in the primary
                ' matrices.
                If FlipY Then newPointF.Y *= -1
                Tools.ApplyTransformPoint(newPointF, ParentSeries.Plot.SecondaryInvertedTransformationMatrix)
                If ParentSeries.Plot.FlipX Then newPointF.Y *= -1
                If ParentSeries.Plot.FlipY Then newPointF.X *= -1
            End If
        End If

        A = Math.Sqrt((newPointF.X) ^ 2 + (newPointF.Y) ^ 2)
        B = Math.Sqrt((ParentSeries.Plot.StakeDistance - newPointF.X) ^ 2 + (newPointF.Y) ^ 2)
        newPoint = New ABPoint(ParentSeries)
        newPoint.SetData(A, B)
        If newPoint.IsValid Then
            If FlipY Then newPoint.FlipYCoordinate()
            ' The new point gets screen coordinates at once, so it can be drawn as a preview
            ' without another step.
            newPoint.CalculateScreenCoordinates(Me._TransformMatrix)
            Return newPoint
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Converts a screen location for handle drags: the free conversion runs in RelativePoint's
    ''' series, then a fixed mode moves the point along its direction so one distance matches
    ''' RelativePoint. Nothing at any step returns Nothing, and the handle stays where it is.
    ''' </summary>
    Private Function GetPlotPointFromScreenLocation(ByVal Location As Point, ByVal RelativePoint As ABPoint, ByVal DragMode As DragMode) As ABPoint
        Dim newPoint As ABPoint

        If Me._InvertedMatrix Is Nothing Then Return Nothing

        newPoint = Me.GetPlotPointFromScreenLocation(Location, RelativePoint.Series)

        If newPoint Is Nothing Then Return Nothing
        ' Raw plot location, used only for the sign of y in the fixed modes.
        Dim newPointF As PointF = Tools.GetTransformPoint(Location, Me._InvertedMatrix)

        ' Keeps the direction from the origin and sets the distance to RelativePoint.A. Example:
        ' RelativePoint.A 10, new point (3,4) and StakeDistance 20. The slope 4/3 gives (6,8), at
        ' distance 10, and B becomes sqrt(14^2 + 8^2) = sqrt(260), about 16.12.
        If DragMode = ABGraphControl.DragMode.FixALocation Then
            Dim B As Double
            Dim A As Double
            Dim ratio_x As Double
            Dim ratio_y As Double
            ' A point on the vertical through the origin has no slope, so it is placed straight
            ' above the origin at distance A.
            If newPoint.PlotX = 0 Then
                ratio_x = 0
                ratio_y = RelativePoint.A
            Else
                ratio_y = newPoint.PlotY / newPoint.PlotX
                ratio_x = Math.Sign(newPoint.PlotX) * RelativePoint.A / Math.Sqrt(1 + ratio_y ^ 2)
                ratio_y = ratio_y * ratio_x
            End If
            A = RelativePoint.A
            B = Math.Sqrt((RelativePoint.Series.Plot.StakeDistance - ratio_x) ^ 2 + (ratio_y) ^ 2)
            newPoint = New ABPoint(RelativePoint.Series)
            newPoint.SetData(A, B)
            If newPoint.IsValid Then
                If newPointF.Y < 0 Then newPoint.FlipYCoordinate()
                Return newPoint
            End If
            Return Nothing

        ElseIf DragMode = ABGraphControl.DragMode.FixBLocation Then
            Dim ratio_x As Double
            Dim ratio_y As Double
            Dim StakeDistance As Double = RelativePoint.Series.Plot.StakeDistance

            ' Keeps the direction from (StakeDistance, 0) and sets that distance to
            ' RelativePoint.B; a point directly above that end is placed straight up. Example:
            ' StakeDistance 20, RelativePoint.B 5 and new point (14,8). The slope -4/3 gives
            ' (17,4), at distance 5, and A becomes sqrt(305), about 17.46.
            If newPoint.PlotX = StakeDistance Then
                ratio_x = StakeDistance
                ratio_y = RelativePoint.B
            Else
                ratio_y = newPoint.PlotY / (newPoint.PlotX - StakeDistance)
                ratio_x = StakeDistance + Math.Sign(newPoint.PlotX - StakeDistance) * RelativePoint.B / Math.Sqrt(1 + ratio_y ^ 2)
                ratio_y = ratio_y * (ratio_x - StakeDistance)
            End If

            Dim A As Double = Math.Sqrt(ratio_x ^ 2 + ratio_y ^ 2)
            Dim B As Double = RelativePoint.B
            newPoint = New ABPoint(RelativePoint.Series)
            newPoint.SetData(A, B)

            If newPoint.IsValid Then
                If newPointF.Y < 0 Then newPoint.FlipYCoordinate()
                Return newPoint
            End If
            Return Nothing
        Else
            ' Free mode returns the converted mouse position unchanged.
            Return newPoint
        End If
    End Function

#End Region

#Region " SET STATUS AND LOG MESSAGE "

    ''' <summary>
    ''' Raises StatusMessageChanged only when the text differs from the last one sent. The Static
    ''' local is kept per control instance and starts as Nothing. String.Compare treats two Nothing
    ''' values as equal, so clearing an already clear status raises nothing.
    ''' </summary>
    <DebuggerStepThrough()> _
    Private Sub SetStatusMessage(ByVal NewMessage As String)
        Static OldMessage As String

        If String.Compare(OldMessage, NewMessage) <> 0 Then
            RaiseEvent StatusMessageChanged(Me, New MessageEventArgs(NewMessage))
            OldMessage = NewMessage
        End If
    End Sub

#End Region

End Class
