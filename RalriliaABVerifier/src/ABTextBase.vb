' Base class for annotations that draw a text string at an anchor point. It stores the string, the
' font, the layout rectangle, an optional screen offset and the string format, plus a brush and
' pen set for each of two looks: active and selected. Each draw helper fills the layout rectangle,
' outlines it, and then draws the string at the anchor's screen coordinates, shifted by the offset
' when one is set. Dispose releases the font and string format that the instance holds.
#Region "ABTextBase"

Friend MustInherit Class ABTextBase
    Inherits ABArrowBase
    Implements IDisposable

#Region "Class Variables"

    ''' <summary>
    ''' The anchor point; it must be set and have screen coordinates before either draw helper runs,
    ''' since both read _TextPoint.ScreenCoordinates.
    ''' </summary>
    Protected _TextPoint As ABPoint
    Protected _TextString As String
    Protected _TextFont As Font
    ''' <summary>
    ''' Used as given in the device coordinates of the Graphics passed to the draw helpers; nothing
    ''' in this class computes it, so callers must keep it current.
    ''' </summary>
    Protected _TextLayoutArea As System.Drawing.RectangleF
    ''' <summary>
    ''' An empty size (0,0) means the text is drawn exactly at the anchor.
    ''' </summary>
    Protected _ScreenLocationOffset As System.Drawing.SizeF
    Protected _StringFormat As System.Drawing.StringFormat
    Protected _TextColor As Color
    Protected _BorderColor As Color
    Protected _BackgroundColor As Color
    Protected _ActiveTextBackgroundBrush As Brush
    Protected _ActiveTextForegroundBrush As Brush
    Protected _ActiveTextBorderPen As Pen

    Protected _SelectionTextBackgroundBrush As Brush
    Protected _SelectionTextForegroundBrush As Brush
    Protected _SelectionTextBorderPen As Pen

    Protected _IsFixedTextLocation As Boolean
    Private disposedValue As Boolean = False ' To detect redundant calls

#End Region 'Class Variables

#Region "Constructors"

    Protected Sub New()
        Me.New(False)
    End Sub

    Protected Sub New(ByVal IsFixedTextLocation As Boolean)
        _IsFixedTextLocation = IsFixedTextLocation
        ' The system brushes and pens assigned here are shared, stock objects, and Dispose never
        ' touches them; only the font and string format are released.
        _ActiveTextBackgroundBrush = System.Drawing.Brushes.Black
        _ActiveTextForegroundBrush = System.Drawing.Brushes.Red
        _ActiveTextBorderPen = System.Drawing.Pens.Yellow

        _SelectionTextBackgroundBrush = System.Drawing.Brushes.Black
        _SelectionTextForegroundBrush = System.Drawing.Brushes.SlateGray
        _SelectionTextBorderPen = System.Drawing.Pens.SlateGray
        _TextColor = System.Drawing.Color.White
        ' Color.Empty leaves the border and background colors unset by default.
        _BorderColor = System.Drawing.Color.Empty
        _BackgroundColor = System.Drawing.Color.Empty
    End Sub

#End Region 'Constructors

#Region "Properties"

    Public Overridable Property TextString() As String
        Get
            Return _TextString
        End Get
        Set(ByVal NewTextString As String)
            _TextString = NewTextString
        End Set
    End Property

    ' The point on the graph that the text is placed at.
    Public Property TextPoint() As ABPoint
        Get
            Return _TextPoint
        End Get
        Set(ByVal NewTextPoint As ABPoint)
            _TextPoint = NewTextPoint
        End Set
    End Property

    Public Property TextLayoutArea() As System.Drawing.RectangleF
        Get
            Return _TextLayoutArea
        End Get
        Set(ByVal NewTextLayoutArea As System.Drawing.RectangleF)
            _TextLayoutArea = NewTextLayoutArea
        End Set
    End Property

    Public Property TextFont() As Font
        Get
            Return _TextFont
        End Get
        Set(ByVal NewFont As Font)
            _TextFont = NewFont
        End Set
    End Property

    ' The offset to apply to the screen coordinate when drawing the text.
    Public Property ScreenLocationOffset() As System.Drawing.SizeF
        Get
            Return _ScreenLocationOffset
        End Get
        Set(ByVal NewScreenLocationOffset As System.Drawing.SizeF)
            _ScreenLocationOffset = NewScreenLocationOffset
        End Set
    End Property

    ' The string format for the text.
    Public Property StringFormat() As System.Drawing.StringFormat
        Get
            Return _StringFormat
        End Get
        Set(ByVal NewStringFormat As System.Drawing.StringFormat)
            _StringFormat = NewStringFormat
        End Set
    End Property

    ' The color of the text.
    Public Property TextColor() As Color
        Get
            Return _TextColor
        End Get
        Set(ByVal NewColor As Color)
            _TextColor = NewColor
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal NewColor As Color)
            _BorderColor = NewColor
        End Set
    End Property

    Public Property BackgroundColor() As Color
        Get
            Return _BackgroundColor
        End Get
        Set(ByVal NewColor As Color)
            _BackgroundColor = NewColor
        End Set
    End Property

    Public ReadOnly Property IsFixedTextLocation() As Boolean
        Get
            Return _IsFixedTextLocation
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ' Draws the text when the object is in some selected state.
    Protected Sub DrawTextSelectionState(ByVal grfx As Graphics)
        ' Rectangle.Ceiling rounds each coordinate of the float rectangle up to whole pixels
        ' before filling and outlining.
        grfx.FillRectangle(_SelectionTextBackgroundBrush, System.Drawing.Rectangle.Ceiling(_TextLayoutArea))
        grfx.DrawRectangle(_SelectionTextBorderPen, System.Drawing.Rectangle.Ceiling(_TextLayoutArea))
        If _ScreenLocationOffset.IsEmpty Then
            grfx.DrawString(TextString, _TextFont, _SelectionTextForegroundBrush, _TextPoint.ScreenCoordinates, _StringFormat)
        Else
            ' The offset moves only the text, not the box: an anchor at (40,60) with an offset of
            ' (5,−10) draws the string at (45,50).
            grfx.DrawString(TextString, _TextFont, _SelectionTextForegroundBrush, PointF.Add(_TextPoint.ScreenCoordinates, _ScreenLocationOffset), _StringFormat)
        End If
    End Sub

    ' Draws the text when the object is active.
    Protected Sub DrawTextActiveState(ByVal grfx As Graphics)
        ' Same sequence as the selection look, but with the active brushes and pen; here the fill
        ' uses the float rectangle unrounded.
        grfx.FillRectangle(_ActiveTextBackgroundBrush, _TextLayoutArea)
        grfx.DrawRectangle(_ActiveTextBorderPen, System.Drawing.Rectangle.Ceiling(_TextLayoutArea))
        If _ScreenLocationOffset.IsEmpty Then
            grfx.DrawString(TextString, _TextFont, _ActiveTextForegroundBrush, _TextPoint.ScreenCoordinates, _StringFormat)
        Else
            grfx.DrawString(TextString, _TextFont, _ActiveTextForegroundBrush, PointF.Add(_TextPoint.ScreenCoordinates, _ScreenLocationOffset), _StringFormat)
        End If
    End Sub


    ' IDisposable
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The string format is disposed unless it is the very object returned by
                ' GenericDefault or GenericTypographic; the field is set to Nothing afterward so
                ' no reference to a disposed object remains.
                If _StringFormat IsNot Nothing AndAlso _StringFormat IsNot StringFormat.GenericDefault AndAlso _StringFormat IsNot StringFormat.GenericTypographic Then
                    _StringFormat.Dispose()
                    _StringFormat = Nothing
                End If
                If _TextFont IsNot Nothing Then
                    _TextFont.Dispose()
                    _TextFont = Nothing
                End If
            End If
        End If
        ' The flag is set even when disposing is False, so any later call, managed or not, skips
        ' all the cleanup.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Calls SuppressFinalize after the explicit cleanup, so the runtime does not also finalize
        ' the object.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region 'Methods

End Class

#End Region 'ABTextBase
