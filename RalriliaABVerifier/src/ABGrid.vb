' Models a four-cornered grid on a plot and fills it with evenly spaced webbing lines that run
' between opposite edges. The corners are kept in order and drawn as the polygon
' Point1-Point2-Point3-Point4. CalculateWebbingList builds the lines from the plot coordinates of
' the corners, and any change to a spacing empties the list until it is rebuilt.
' CalculateScreenCoordinates projects the corners and webbing endpoints to the screen and caches
' the transform and its inverse. GetDragPoint and SetDragPointTo rely on those cached matrices to
' turn mouse positions back into plot coordinates while moving the whole grid or shifting one set
' of webbing.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports CTSecurity
Imports System.ComponentModel

Friend NotInheritable Class ABGrid
    Inherits ABLineBase
    Implements IABObject

    ''' <summary>
    ''' Plot-space step between successive vertical webbing lines. The setter keeps it in (0, 72].
    ''' </summary>
    Private _SpaceX As Single
    Private _SpaceY As Single
    ''' <summary>
    ''' Plot-space distance from the start edges to the first vertical webbing line. The setter
    ''' keeps it in (0, SpaceX], and a webbing drag clamps it to [12, 72].
    ''' </summary>
    Private _FirstSpaceX As Single
    Private _FirstSpaceY As Single

    ''' <summary>
    ''' Corners in drawing order. Point1-Point4 and Point2-Point3 carry the vertical webbing, while
    ''' Point1-Point2 and Point4-Point3 carry the horizontal webbing.
    ''' </summary>
    Private _Point1 As ABPoint
    Private _Point2 As ABPoint
    Private _Point3 As ABPoint
    Private _Point4 As ABPoint

    ''' <summary>
    ''' The object GetDragPoint found under the mouse. It is either one of the four corner objects
    ''' itself or a temporary point made for an edge or webbing hit.
    ''' </summary>
    Private _DragPoint As ABPoint
    Private _DragMode As DragMode
    ''' <summary>
    ''' The caller's matrix object from the last CalculateScreenCoordinates, not a copy.
    ''' _InvertTransformMatrix is a privately owned inverted clone that maps screen positions back
    ''' to plot space.
    ''' </summary>
    Private _TransformMatrix As Matrix
    Private _InvertTransformMatrix As Matrix

    ''' <summary>
    ''' Vertical and horizontal webbing lines held in one list. The Vertical flag on each
    ''' LineDefinition tells them apart.
    ''' </summary>
    Private _WebbingList As List(Of LineDefinition)

    Public Sub New(ByVal Point1 As ABPoint, ByVal Point2 As ABPoint, ByVal Point3 As ABPoint, ByVal Point4 As ABPoint)
        ' The first offsets take the same default settings as the spacings, so the first line sits
        ' one full step in from the edge.
        Me.New(Point1, Point2, Point3, Point4, My.Settings.DefaultGridLineColor, My.Settings.DefaultGridDashStyle, My.Settings.DefaultGridLineThickness, My.Settings.DefaultGridSpaceX, My.Settings.DefaultGridSpaceY, My.Settings.DefaultGridSpaceX, My.Settings.DefaultGridSpaceY)
    End Sub
    Public Sub New(ByVal Point1 As ABPoint, ByVal Point2 As ABPoint, ByVal Point3 As ABPoint, ByVal Point4 As ABPoint, ByVal LineColor As System.Drawing.Color, ByVal DashStyle As System.Drawing.Drawing2D.DashStyle, ByVal Thickness As Single, ByVal SpaceX As Single, ByVal SpaceY As Single, ByVal FirstSpaceX As Single, ByVal FirstSpaceY As Single)
        _Point1 = Point1
        _Point2 = Point2
        _Point3 = Point3
        _Point4 = Point4
        _SpaceX = SpaceX
        _SpaceY = SpaceY
        _FirstSpaceX = FirstSpaceX
        _FirstSpaceY = FirstSpaceY
        _LineColor = LineColor
        _DashStyle = DashStyle
        _Thickness = Thickness

        ' The capacity of 40 only preallocates. The list starts empty, so IsWebbingListCalculated
        ' reads False until CalculateWebbingList runs.
        _WebbingList = New List(Of LineDefinition)(40)
    End Sub

    ''' <summary>
    ''' Rebuilds both directions from the current plot coordinates of the corners. Call it after
    ''' corners or spacings change, then call CalculateScreenCoordinates so the new endpoints get
    ''' screen positions before they are drawn or hit-tested.
    ''' </summary>
    Public Sub CalculateWebbingList()
        If _WebbingList.Count > 0 Then
            _WebbingList.Clear()
        End If

        CalculateVerticalWebbing()
        CalculateHorizontalWebbing()
    End Sub
    Private Sub CalculateVerticalWebbing()
        Dim StartVectorX As Double = _Point4.PlotX - _Point1.PlotX
        Dim StartVectorY As Double = _Point4.PlotY - _Point1.PlotY
        Dim EndVectorX As Double = _Point3.PlotX - _Point2.PlotX
        Dim EndVectorY As Double = _Point3.PlotY - _Point2.PlotY

        Dim StartPointDistance As Double = _Point1.GetDistanceTo(_Point4)
        Dim EndPointDistance As Double = _Point2.GetDistanceTo(_Point3)

        ' Using the shorter edge keeps every endpoint on its own edge, so no line extends past
        ' either corner.
        Dim MinLength As Double = Math.Min(StartPointDistance, EndPointDistance)
        ' If even the first offset does not fit, no vertical lines are added. The divisions below
        ' then only run with edge lengths greater than that offset.
        If MinLength > _FirstSpaceX Then
            ' Unit direction vectors, so f is a true plot-space distance along each edge even when
            ' the two edges differ in length.
            Dim NormalizedStartVectorX As Double = StartVectorX / StartPointDistance
            Dim NormalizedStartVectorY As Double = StartVectorY / StartPointDistance

            Dim NormalizedEndVectorX As Double = EndVectorX / EndPointDistance
            Dim NormalizedEndVectorY As Double = EndVectorY / EndPointDistance

            Dim LocalSeries As ABSeries = _Point1.Series
            Dim LineNumber As Integer = 1

            ' f is a Single that accumulates SpaceX, and the same value is stored as the line's
            ' DistanceFromZero.
            Dim f As Single = _FirstSpaceX
            Do While f < MinLength
                Dim NewStartPoint As New ABPoint(LocalSeries)
                Dim NewEndPoint As New ABPoint(LocalSeries)

                NewStartPoint.SetPlotCoordinate(New PointF(CSng(_Point1.PlotX + f * NormalizedStartVectorX), CSng(_Point1.PlotY + f * NormalizedStartVectorY)))
                NewEndPoint.SetPlotCoordinate(New PointF(CSng(_Point2.PlotX + f * NormalizedEndVectorX), CSng(_Point2.PlotY + f * NormalizedEndVectorY)))

                _WebbingList.Add(New LineDefinition(True, LineNumber, f, NewStartPoint, NewEndPoint))
                f += _SpaceX
                LineNumber += 1
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Mirror of CalculateVerticalWebbing along the other pair of edges. Endpoints lie on
    ''' Point1→Point2 and Point4→Point3, and offsets use FirstSpaceY and SpaceY.
    ''' </summary>
    Private Sub CalculateHorizontalWebbing()
        Dim StartVectorX As Double = _Point2.PlotX - _Point1.PlotX
        Dim StartVectorY As Double = _Point2.PlotY - _Point1.PlotY
        Dim EndVectorX As Double = _Point3.PlotX - _Point4.PlotX
        Dim EndVectorY As Double = _Point3.PlotY - _Point4.PlotY

        Dim StartPointDistance As Double = _Point1.GetDistanceTo(_Point2)
        Dim EndPointDistance As Double = _Point4.GetDistanceTo(_Point3)

        Dim MinLength As Double = Math.Min(StartPointDistance, EndPointDistance)
        If MinLength > _FirstSpaceY Then
            Dim NormalizedStartVectorX As Double = StartVectorX / StartPointDistance
            Dim NormalizedStartVectorY As Double = StartVectorY / StartPointDistance

            Dim NormalizedEndVectorX As Double = EndVectorX / EndPointDistance
            Dim NormalizedEndVectorY As Double = EndVectorY / EndPointDistance

            Dim LocalSeries As ABSeries = _Point1.Series
            Dim LineNumber As Integer = 1

            Dim f As Single = _FirstSpaceY
            Do While f < MinLength
                Dim NewStartPoint As New ABPoint(LocalSeries)
                Dim NewEndPoint As New ABPoint(LocalSeries)

                NewStartPoint.SetPlotCoordinate(New PointF(CSng(_Point1.PlotX + f * NormalizedStartVectorX), CSng(_Point1.PlotY + f * NormalizedStartVectorY)))
                NewEndPoint.SetPlotCoordinate(New PointF(CSng(_Point4.PlotX + f * NormalizedEndVectorX), CSng(_Point4.PlotY + f * NormalizedEndVectorY)))

                ' False marks the line as horizontal, which is what HorizontalWebbing and the drag
                ' modes test.
                _WebbingList.Add(New LineDefinition(False, LineNumber, f, NewStartPoint, NewEndPoint))
                f += _SpaceY
                LineNumber += 1
            Loop
        End If
    End Sub

    Public ReadOnly Property Point1() As ABPoint
        Get
            Return _Point1
        End Get
    End Property
    Public ReadOnly Property Point2() As ABPoint
        Get
            Return _Point2
        End Get
    End Property
    Public ReadOnly Property Point3() As ABPoint
        Get
            Return _Point3
        End Get
    End Property
    Public ReadOnly Property Point4() As ABPoint
        Get
            Return _Point4
        End Get
    End Property
    Public ReadOnly Property WebbingList() As List(Of LineDefinition)
        Get
            Return _WebbingList
        End Get
    End Property
    ''' <summary>
    ''' Also reads False when the grid is too small for any line to fit, or after a spacing setter
    ''' has cleared the list.
    ''' </summary>
    Public ReadOnly Property IsWebbingListCalculated() As Boolean
        Get
            Return _WebbingList.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Values that are unchanged, not positive or above 72 are silently ignored. An accepted change
    ''' clears the webbing, and the caller must call CalculateWebbingList again.
    ''' </summary>
    Public Property SpaceX() As Single
        Get
            Return _SpaceX
        End Get
        Set(ByVal value As Single)
            If value <> _SpaceX AndAlso value > 0 AndAlso value <= 72 Then
                _SpaceX = value
                _WebbingList.Clear()
            End If
        End Set
    End Property
    Public Property SpaceY() As Single
        Get
            Return _SpaceY
        End Get
        Set(ByVal value As Single)
            If value <> _SpaceY AndAlso value > 0 AndAlso value <= 72 Then
                _SpaceY = value
                _WebbingList.Clear()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The new value must be positive and no larger than the current SpaceX. Otherwise it is
    ''' ignored. An accepted change clears the webbing.
    ''' </summary>
    Public Property FirstSpaceX() As Single
        Get
            Return _FirstSpaceX
        End Get
        Set(ByVal value As Single)
            If value <> _FirstSpaceX AndAlso value > 0 AndAlso value <= _SpaceX Then
                _FirstSpaceX = value
                _WebbingList.Clear()
            End If
        End Set
    End Property
    Public Property FirstSpaceY() As Single
        Get
            Return _FirstSpaceY
        End Get
        Set(ByVal value As Single)
            If value <> _FirstSpaceY AndAlso value > 0 AndAlso value <= _SpaceY Then
                _FirstSpaceY = value
                _WebbingList.Clear()
            End If
        End Set
    End Property

    Public ReadOnly Property Name() As String Implements IABObject.Name
        Get
            Return "Grid"
        End Get
    End Property
    ''' <summary>
    ''' Valid only when all four corners exist and each reports itself valid. The drawing and
    ''' bounding-box code check this before touching the corners.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
        Get
            If (_Point1 Is Nothing OrElse Not _Point1.IsValid) _
                OrElse (_Point2 Is Nothing OrElse Not _Point2.IsValid) _
                OrElse (_Point3 Is Nothing OrElse Not _Point3.IsValid) _
                OrElse (_Point4 Is Nothing OrElse Not _Point4.IsValid) Then
                Return False
            End If
            Return True
        End Get
    End Property
    Public ReadOnly Property IsSelectable() As Boolean Implements IABObject.IsSelectable
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
        Get
            If (_Point1 Is Nothing OrElse Not _Point1.IsScreenCoordinateDefined) _
                OrElse (_Point2 Is Nothing OrElse Not _Point2.IsScreenCoordinateDefined) _
                OrElse (_Point3 Is Nothing OrElse Not _Point3.IsScreenCoordinateDefined) _
                OrElse (_Point4 Is Nothing OrElse Not _Point4.IsScreenCoordinateDefined) Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Projects corners and webbing endpoints with the given matrix and caches it for drag
    ''' handling. If the matrix cannot be inverted, the previous inverse is kept and the new one is
    ''' not stored.
    ''' </summary>
    Public Sub CalculateScreenCoordinates(ByVal TransformMatrix As System.Drawing.Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates
        If _Point1 IsNot Nothing Then
            _Point1.CalculateScreenCoordinates(TransformMatrix)
        End If
        If _Point2 IsNot Nothing Then
            _Point2.CalculateScreenCoordinates(TransformMatrix)
        End If
        If _Point3 IsNot Nothing Then
            _Point3.CalculateScreenCoordinates(TransformMatrix)
        End If
        If _Point4 IsNot Nothing Then
            _Point4.CalculateScreenCoordinates(TransformMatrix)
        End If

        ' LineDefinition is a structure, but its points are shared references, so updating them
        ' through the loop copy changes the points held in the list.
        For Each lineDef As LineDefinition In _WebbingList
            lineDef.StartPoint.CalculateScreenCoordinates(TransformMatrix)
            lineDef.EndPoint.CalculateScreenCoordinates(TransformMatrix)
        Next

        _TransformMatrix = TransformMatrix
        ' The old inverse is disposed before it is replaced, because this class owns its clone.
        If TransformMatrix.IsInvertible Then
            If _InvertTransformMatrix IsNot Nothing Then
                _InvertTransformMatrix.Dispose()
            End If
            _InvertTransformMatrix = TransformMatrix.Clone
            _InvertTransformMatrix.Invert()
        End If
    End Sub
    ''' <summary>
    ''' Corners are tested first, in order 1 to 4, and the first one within Tolerance wins and is
    ''' returned itself. After that, an edge hit yields a fresh point at the mouse position, and a
    ''' webbing hit then overrides an edge hit. The result is Nothing when nothing is under the
    ''' mouse.
    ''' </summary>
    Public Function GetDragPoint(ByVal Location As PointF, ByVal Tolerance As Single) As IABObject Implements IABObject.GetDragPoint
        _DragPoint = Nothing
        If (_Point1 IsNot Nothing) AndAlso _Point1.IsScreenCoordinateDefined AndAlso (ABGraphControl.GetDistance(_Point1.ScreenCoordinates, Location) <= Tolerance) Then
            _DragPoint = _Point1
            _DragMode = DragMode.AnyPoint
        ElseIf (_Point2 IsNot Nothing) AndAlso _Point2.IsScreenCoordinateDefined AndAlso (ABGraphControl.GetDistance(_Point2.ScreenCoordinates, Location) <= Tolerance) Then
            _DragPoint = _Point2
            _DragMode = DragMode.AnyPoint
        ElseIf (_Point3 IsNot Nothing) AndAlso _Point3.IsScreenCoordinateDefined AndAlso (ABGraphControl.GetDistance(_Point3.ScreenCoordinates, Location) <= Tolerance) Then
            _DragPoint = _Point3
            _DragMode = DragMode.AnyPoint
        ElseIf (_Point4 IsNot Nothing) AndAlso _Point4.IsScreenCoordinateDefined AndAlso (ABGraphControl.GetDistance(_Point4.ScreenCoordinates, Location) <= Tolerance) Then
            _DragPoint = _Point4
            _DragMode = DragMode.AnyPoint
        ElseIf _InvertTransformMatrix IsNot Nothing AndAlso _Point1.IsScreenCoordinateDefined AndAlso _Point2.IsScreenCoordinateDefined AndAlso _Point3.IsScreenCoordinateDefined AndAlso _Point4.IsScreenCoordinateDefined Then
            If ABGraphControl.IsLocationOnLine(Location, _Point1.ScreenCoordinates, _Point2.ScreenCoordinates, Tolerance) _
                OrElse ABGraphControl.IsLocationOnLine(Location, _Point2.ScreenCoordinates, _Point3.ScreenCoordinates, Tolerance) _
                OrElse ABGraphControl.IsLocationOnLine(Location, _Point3.ScreenCoordinates, _Point4.ScreenCoordinates, Tolerance) _
                OrElse ABGraphControl.IsLocationOnLine(Location, _Point4.ScreenCoordinates, _Point1.ScreenCoordinates, Tolerance) Then
                ' An edge drag uses AnyPoint mode with a point that is none of the corners, so
                ' SetDragPointTo takes its last branch and translates all four corners.
                _DragPoint = New ABPoint(_Point1.Series)
                _DragPoint.SetPlotCoordinate(Tools.GetTransformPoint(Location, _InvertTransformMatrix))
                _DragPoint.CalculateScreenCoordinates(_TransformMatrix)
                _DragMode = DragMode.AnyPoint
            End If

            ' This runs even after an edge hit. The first matching webbing line replaces that
            ' result and sets a webbing drag mode.
            For Each lineDef As LineDefinition In _WebbingList
                If lineDef.StartPoint.IsScreenCoordinateDefined AndAlso lineDef.EndPoint.IsScreenCoordinateDefined AndAlso ABGraphControl.IsLocationOnLine(Location, lineDef.StartPoint.ScreenCoordinates, lineDef.EndPoint.ScreenCoordinates, Tolerance) Then
                    _DragPoint = New ABPoint(_Point1.Series)
                    _DragPoint.SetPlotCoordinate(Tools.GetTransformPoint(Location, _InvertTransformMatrix))
                    _DragPoint.CalculateScreenCoordinates(_TransformMatrix)
                    If lineDef.Vertical Then
                        _DragMode = DragMode.VerticalWebbing
                    Else
                        _DragMode = DragMode.HorizontalWebbing
                    End If
                    Exit For
                End If
            Next
        End If
        Return _DragPoint
    End Function
    ''' <summary>
    ''' NewPosition must be an ABPoint, or DirectCast throws. Webbing modes move only the first
    ''' offset and regenerate one direction. Other drags translate the grid by the screen delta from
    ''' the drag point.
    ''' </summary>
    Public Sub SetDragPointTo(ByVal NewPosition As IABObject) Implements IABObject.SetDragPointTo
        If _DragPoint IsNot Nothing Then
            Dim x As Single
            Dim y As Single
            Select Case _DragMode
                Case DragMode.VerticalWebbing
                    ' The plot-X movement is signed by the direction from Point1 to Point4, so
                    ' dragging toward Point4 increases the offset. The result is clamped to [12,
                    ' 72]. For example, 20 plus a 5-unit drag with Point4 to the left of Point1
                    ' gives 20 - 5 = 15.
                    _FirstSpaceX = Math.Min(Math.Max(12, _FirstSpaceX + ((DirectCast(NewPosition, ABPoint).PlotX - _DragPoint.PlotX) * Math.Sign(_Point4.PlotX - _Point1.PlotX))), 72)
                    ' Only the vertical lines are removed and rebuilt, and their numbers restart
                    ' at 1. Horizontal lines are kept, and the new vertical lines are appended
                    ' after them.
                    _WebbingList.RemoveAll(AddressOf VerticalWebbing)
                    CalculateVerticalWebbing()
                Case DragMode.HorizontalWebbing
                    ' Same rule for the horizontal offset, signed by the Y direction from Point4
                    ' to Point3.
                    _FirstSpaceY = Math.Min(Math.Max(12, _FirstSpaceY + ((DirectCast(NewPosition, ABPoint).PlotY - _DragPoint.PlotY) * Math.Sign(_Point3.PlotY - _Point4.PlotY))), 72)
                    _WebbingList.RemoveAll(AddressOf HorizontalWebbing)
                    CalculateHorizontalWebbing()
                Case Else
                    ' Delta in screen space, so each point is shifted on screen and then mapped
                    ' back through the inverse matrix. This keeps the movement matched to the
                    ' mouse under any transform.
                    x = DirectCast(NewPosition, ABPoint).ScreenCoordinates.X - _DragPoint.ScreenCoordinates.X
                    y = DirectCast(NewPosition, ABPoint).ScreenCoordinates.Y - _DragPoint.ScreenCoordinates.Y

                    Dim DeltaPoint As New SizeF(x, y)
                    ' The dragged corner is skipped here because the CopyFrom at the end places
                    ' it. A temporary edge point matches no corner, so the Else branch moves all
                    ' four.
                    If _DragPoint Is _Point1 Then
                        _Point2.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point2.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point2.CalculateScreenCoordinates(_TransformMatrix)

                        _Point3.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point3.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point3.CalculateScreenCoordinates(_TransformMatrix)

                        _Point4.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point4.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point4.CalculateScreenCoordinates(_TransformMatrix)
                    ElseIf _DragPoint Is _Point2 Then
                        _Point1.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point1.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point1.CalculateScreenCoordinates(_TransformMatrix)

                        _Point3.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point3.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point3.CalculateScreenCoordinates(_TransformMatrix)

                        _Point4.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point4.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point4.CalculateScreenCoordinates(_TransformMatrix)
                    ElseIf _DragPoint Is _Point3 Then
                        _Point1.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point1.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point1.CalculateScreenCoordinates(_TransformMatrix)

                        _Point2.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point2.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point2.CalculateScreenCoordinates(_TransformMatrix)

                        _Point4.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point4.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point4.CalculateScreenCoordinates(_TransformMatrix)
                    ElseIf _DragPoint Is _Point4 Then
                        _Point1.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point1.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point1.CalculateScreenCoordinates(_TransformMatrix)

                        _Point2.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point2.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point2.CalculateScreenCoordinates(_TransformMatrix)

                        _Point3.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point3.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point3.CalculateScreenCoordinates(_TransformMatrix)
                    Else
                        _Point1.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point1.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point1.CalculateScreenCoordinates(_TransformMatrix)

                        _Point2.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point2.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point2.CalculateScreenCoordinates(_TransformMatrix)

                        _Point3.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point3.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point3.CalculateScreenCoordinates(_TransformMatrix)

                        _Point4.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point4.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        _Point4.CalculateScreenCoordinates(_TransformMatrix)
                    End If
                    ' Webbing endpoints are shifted by the same delta instead of being
                    ' recalculated, so the list stays populated and aligned with the moved
                    ' corners.
                    For Each lineDef As LineDefinition In _WebbingList
                        lineDef.StartPoint.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(lineDef.StartPoint.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        lineDef.StartPoint.CalculateScreenCoordinates(_TransformMatrix)

                        lineDef.EndPoint.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(lineDef.EndPoint.ScreenCoordinates, DeltaPoint), _InvertTransformMatrix))
                        lineDef.EndPoint.CalculateScreenCoordinates(_TransformMatrix)
                    Next
            End Select
            ' Moves a dragged corner to the new position. For a temporary point, it resets the
            ' reference so the next call measures only the further movement.
            _DragPoint.CopyFrom(DirectCast(NewPosition, ABPoint))
        End If
    End Sub
    ''' <summary>
    ''' Draws the highlighted outline, corner handles, each numbered webbing line and a strap-count
    ''' label. Nothing is drawn unless the grid is valid.
    ''' </summary>
    Public Sub DrawActiveState(ByVal grfx As System.Drawing.Graphics) Implements IABObject.DrawActiveState
        If IsValid Then

            Using activePen As New Pen(Color.Goldenrod)
                activePen.Width = 3

                If _Point1.IsScreenCoordinateDefined AndAlso _Point2.IsScreenCoordinateDefined AndAlso _Point3.IsScreenCoordinateDefined AndAlso _Point4.IsScreenCoordinateDefined Then
                    ' The outline needs screen positions for all four corners, while the corner
                    ' dots below are drawn regardless.
                    grfx.DrawPolygon(activePen, New PointF() {_Point1.ScreenCoordinates, _Point2.ScreenCoordinates, _Point3.ScreenCoordinates, _Point4.ScreenCoordinates})

                End If

                _Point1.DrawSquareDot(grfx, System.Drawing.Brushes.Blue, 6)
                _Point2.DrawSquareDot(grfx, System.Drawing.Brushes.Blue, 6)
                _Point3.DrawSquareDot(grfx, System.Drawing.Brushes.Blue, 6)
                _Point4.DrawSquareDot(grfx, System.Drawing.Brushes.Blue, 6)
                If _WebbingList.Count > 0 Then
                    Dim LineFont As Font = Nothing
                    Dim lblRect As RectangleF
                    Dim lblTotal As String = ""
                    Dim lblSize As SizeF
                    Dim locationStart As Single

                    Dim locationY As Single
                    Try
                        LineFont = New Font("Arial", 12, FontStyle.Regular)
                        Dim HV As Integer = 0
                        Dim VE As Integer = 0
                        ' Lines without screen coordinates are not drawn but are still counted in
                        ' the label totals.
                        For Each strapline As LineDefinition In _WebbingList
                            If strapline.StartPoint.IsScreenCoordinateDefined AndAlso strapline.EndPoint.IsScreenCoordinateDefined Then
                                ' LineNumber is passed where a string is expected and is converted
                                ' implicitly. It is drawn in magenta at the line's start point.
                                grfx.DrawString(strapline.LineNumber, LineFont, Brushes.Magenta, strapline.StartPoint.ScreenCoordinates)
                                grfx.DrawLine(activePen, strapline.StartPoint.ScreenCoordinates, strapline.EndPoint.ScreenCoordinates)
                                strapline.StartPoint.DrawSquareDot(grfx, System.Drawing.Brushes.Blue, 3)
                                strapline.EndPoint.DrawSquareDot(grfx, System.Drawing.Brushes.Blue, 3)
                            End If
                            If strapline.Vertical Then
                                VE += 1
                            Else
                                HV += 1
                            End If

                        Next

                        ' Doubles the number of webbing lines and adds 8. For example, 3 vertical
                        ' and 4 horizontal lines give "Total: 14+8=22 straps".
                        lblTotal = String.Format("Total: {0}+8={1} straps", (HV + VE) * 2, (HV + VE) * 2 + 8)
                        lblSize = grfx.MeasureString(lblTotal, LineFont)
                        ' The label is anchored at the leftmost and topmost corner on screen and
                        ' raised by its own height plus 6, so it sits just above the grid.
                        locationStart = Math.Min(Math.Min(Math.Min(_Point1.ScreenCoordinates.X, _Point2.ScreenCoordinates.X), _Point3.ScreenCoordinates.X), _Point4.ScreenCoordinates.X)
                        locationY = Math.Min(Math.Min(Math.Min(_Point1.ScreenCoordinates.Y, _Point2.ScreenCoordinates.Y), _Point3.ScreenCoordinates.Y), _Point4.ScreenCoordinates.Y)

                        locationY = locationY - lblSize.Height - 6
                        lblRect = New RectangleF(locationStart, locationY, lblSize.Width + 6, lblSize.Height + 3)
                        grfx.FillRectangle(Brushes.Black, lblRect)
                        grfx.DrawString(lblTotal, LineFont, Brushes.Cyan, lblRect)
                    Finally
                        If LineFont IsNot Nothing Then
                            LineFont.Dispose()
                        End If
                    End Try

                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Draws enlarged corner handles and the outline with the caller's pen. Nothing is drawn unless
    ''' every corner has screen coordinates.
    ''' </summary>
    Public Sub DrawSelectionState(ByVal grfx As System.Drawing.Graphics, ByVal SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
        If IsValid AndAlso _Point1.IsScreenCoordinateDefined AndAlso _Point2.IsScreenCoordinateDefined AndAlso _Point3.IsScreenCoordinateDefined AndAlso _Point4.IsScreenCoordinateDefined Then

            _Point1.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            _Point2.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            _Point3.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            _Point4.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            grfx.DrawPolygon(SelectionPen, New PointF() {_Point1.ScreenCoordinates, _Point2.ScreenCoordinates, _Point3.ScreenCoordinates, _Point4.ScreenCoordinates})
        End If
    End Sub
    ''' <summary>
    ''' A hit on any of the four edges or any webbing line within Tolerance counts. Each edge is
    ''' tested only when both of its corners exist and have screen positions.
    ''' </summary>
    Public Function IsOn(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As Boolean Implements IABObject.IsOn
        If (_Point1 IsNot Nothing) AndAlso _Point1.IsScreenCoordinateDefined AndAlso (_Point2 IsNot Nothing) AndAlso _Point2.IsScreenCoordinateDefined _
            AndAlso ABGraphControl.IsLocationOnLine(Location, _Point1.ScreenCoordinates, _Point2.ScreenCoordinates, Tolerance) Then
            Return True
        End If
        If (_Point2 IsNot Nothing) AndAlso _Point2.IsScreenCoordinateDefined AndAlso (_Point3 IsNot Nothing) AndAlso _Point3.IsScreenCoordinateDefined _
            AndAlso ABGraphControl.IsLocationOnLine(Location, _Point2.ScreenCoordinates, _Point3.ScreenCoordinates, Tolerance) Then
            Return True
        End If
        If (_Point3 IsNot Nothing) AndAlso _Point3.IsScreenCoordinateDefined AndAlso (_Point4 IsNot Nothing) AndAlso _Point4.IsScreenCoordinateDefined _
            AndAlso ABGraphControl.IsLocationOnLine(Location, _Point3.ScreenCoordinates, _Point4.ScreenCoordinates, Tolerance) Then
            Return True
        End If
        If (_Point1 IsNot Nothing) AndAlso _Point1.IsScreenCoordinateDefined AndAlso (_Point4 IsNot Nothing) AndAlso _Point4.IsScreenCoordinateDefined _
            AndAlso ABGraphControl.IsLocationOnLine(Location, _Point1.ScreenCoordinates, _Point4.ScreenCoordinates, Tolerance) Then
            Return True
        End If

        For Each lineDef As LineDefinition In _WebbingList
            If lineDef.StartPoint.IsScreenCoordinateDefined AndAlso lineDef.EndPoint.IsScreenCoordinateDefined AndAlso ABGraphControl.IsLocationOnLine(Location, lineDef.StartPoint.ScreenCoordinates, lineDef.EndPoint.ScreenCoordinates, Tolerance) Then
                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Always False, so a box selection never picks up a grid.
    ''' </summary>
    Public Function IsWithinBox(ByVal Rectangle As RectangleF) As Boolean Implements IABObject.IsWithinBox
        Return False
    End Function
    ''' <summary>
    ''' The grid offers no snap points.
    ''' </summary>
    Public Function GetSnapPoint(ByVal SnapArea As RectangleF) As IABObject Implements IABObject.GetSnapPoint
        Return Nothing
    End Function
    ''' <summary>
    ''' Axis-aligned plot-space box of the four corners. Webbing endpoints lie on the edges, so they
    ''' fall inside it too. An invalid grid yields RectangleF.Empty.
    ''' </summary>
    Public Function GetBoundingBox() As RectangleF Implements IABObject.GetBoundingBox
        If IsValid Then
            Dim x As Single
            Dim y As Single
            Dim MaxX As Single
            Dim MaxY As Single

            x = Math.Min(Math.Min(Math.Min(_Point1.PlotX, _Point2.PlotX), _Point3.PlotX), _Point4.PlotX)
            y = Math.Min(Math.Min(Math.Min(_Point1.PlotY, _Point2.PlotY), _Point3.PlotY), _Point4.PlotY)

            MaxX = Math.Max(Math.Max(Math.Max(_Point1.PlotX, _Point2.PlotX), _Point3.PlotX), _Point4.PlotX)
            MaxY = Math.Max(Math.Max(Math.Max(_Point1.PlotY, _Point2.PlotY), _Point3.PlotY), _Point4.PlotY)

            Return New RectangleF(x, y, MaxX - x, MaxY - y)
        End If

        Return RectangleF.Empty
    End Function

    ''' <summary>
    ''' Predicates for List.RemoveAll when one direction of webbing is rebuilt after a drag.
    ''' </summary>
    Private Shared Function VerticalWebbing(ByVal LineDef As LineDefinition) As Boolean
        Return LineDef.Vertical
    End Function
    Private Shared Function HorizontalWebbing(ByVal LineDef As LineDefinition) As Boolean
        Return Not LineDef.Vertical
    End Function

    ''' <summary>
    ''' One webbing line. LineNumber is 1-based and counts within its own direction, and
    ''' DistanceFromZero is the offset f along the start edge where the line was generated.
    ''' </summary>
    Public Structure LineDefinition
        Private _Vertical As Boolean
        Private _LineNumber As Integer
        Private _DistanceFromZero As Single
        Private _StartPoint As ABPoint
        Private _EndPoint As ABPoint

        Public Sub New(ByVal Vertical As Boolean, ByVal LineNumber As Integer, ByVal DistanceFromZero As Single, ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint)
            _Vertical = Vertical
            _LineNumber = LineNumber
            _DistanceFromZero = DistanceFromZero
            _StartPoint = StartPoint
            _EndPoint = EndPoint
        End Sub
        Public ReadOnly Property Vertical() As Boolean
            Get
                Return _Vertical
            End Get
        End Property
        Public ReadOnly Property LineNumber() As Integer
            Get
                Return _LineNumber
            End Get
        End Property
        Public ReadOnly Property DistanceFromZero() As Single
            Get
                Return _DistanceFromZero
            End Get
        End Property
        Public ReadOnly Property StartPoint() As ABPoint
            Get
                Return _StartPoint
            End Get
        End Property
        Public ReadOnly Property EndPoint() As ABPoint
            Get
                Return _EndPoint
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' AnyPoint covers both corner drags and whole-grid edge drags. The webbing modes change only
    ''' the matching first offset.
    ''' </summary>
    Private Enum DragMode As Integer
        AnyPoint = 0
        VerticalWebbing = 1
        HorizontalWebbing = 2
    End Enum
End Class
