''' <summary>
''' Represents a measurement annotation between a start point and an end point, with a label from
''' ABTextBase. When no user text is set, the label falls back to a separately assigned dimension
''' string. Both arrowheads always share one style, kept in step by the overridden arrow style
''' setters. Hit testing, snapping and highlighting use the screen coordinates from
''' CalculateScreenCoordinates, while GetBoundingBox uses plot coordinates. GetDragPoint stores the
''' hit point, and SetDragPointTo moves it and marks the text location fixed when the text was the
''' one dragged.
''' </summary>
Friend NotInheritable Class ABLinearDimension
  Inherits ABTextBase
  Implements IABObject

  Private _StartPoint As ABPoint
  Private _EndPoint As ABPoint
  ''' <summary>
  ''' Point found by the last GetDragPoint call, which may be the inherited text point, or Nothing
  ''' after a miss.
  ''' </summary>
  Private _DragPoint As ABPoint
  ''' <summary>
  ''' Fallback label that TextString returns when no user text is set.
  ''' </summary>
  Private _DimensionTextString As String

  Public Sub New(ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint)
    ' Uses settings defaults and passes IsFixedTextLocation as False.
    Me.New(StartPoint, EndPoint, False, New Font(My.Settings.DefaultDimensionFontName, My.Settings.DefaultDimensionFontSize, My.Settings.DefaultDimensionFontStyle),
           My.Settings.DefaultDimensionFontColor, My.Settings.DefaultDimensionBorderColor, My.Settings.DefaultDimensionBackgroundColor,
           My.Settings.DefaultDimensionArrowStyle, My.Settings.DefaultDimensionArrowSize, My.Settings.DefaultDimensionLineColor,
           My.Settings.DefaultDimensionDashStyle, My.Settings.DefaultDimensionLineThickness)
  End Sub

  ''' <summary>
  ''' Uses the same defaults but lets the caller choose whether the text location starts fixed.
  ''' </summary>
  Public Sub New(ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint, ByVal IsFixedTextLocation As Boolean)
    Me.New(StartPoint, EndPoint, IsFixedTextLocation, New Font(My.Settings.DefaultDimensionFontName, My.Settings.DefaultDimensionFontSize, My.Settings.DefaultDimensionFontStyle),
           My.Settings.DefaultDimensionFontColor, My.Settings.DefaultDimensionBorderColor, My.Settings.DefaultDimensionBackgroundColor,
           My.Settings.DefaultDimensionArrowStyle, My.Settings.DefaultDimensionArrowSize, My.Settings.DefaultDimensionLineColor,
           My.Settings.DefaultDimensionDashStyle, My.Settings.DefaultDimensionLineThickness)
  End Sub

  Public Sub New(ByVal StartPoint As ABPoint, _
                 ByVal EndPoint As ABPoint, _
                 ByVal IsFixedTextLocation As Boolean, _
                 ByVal TextFont As Font, _
                 ByVal TextColor As Color, _
                 ByVal BorderColor As Color, _
                 ByVal BackgroundColor As Color, _
                 ByVal ArrowStyle As ArrowStyle, _
                 ByVal ArrowSize As Single, _
                 ByVal LineColor As Color, _
                 ByVal DashStyle As Drawing2D.DashStyle, _
                 ByVal Thickness As Single)
    ' The flag goes to ABTextBase; SetDragPointTo later forces it True once the text has been
    ' dragged.
    MyBase.New(IsFixedTextLocation)
    _StartPoint = StartPoint
    _EndPoint = EndPoint

    _StringFormat = New StringFormat(StringFormat.GenericDefault)
    _StringFormat.LineAlignment = StringAlignment.Center
    ' Text is centred both horizontally and vertically on its text point.
    _StringFormat.Alignment = StringAlignment.Center

    _TextColor = TextColor
    _BorderColor = BorderColor
    _BackgroundColor = BackgroundColor

    ' A single ArrowStyle argument fills both ends, matching the property setters below.
    _StartArrowStyle = ArrowStyle
    _EndArrowStyle = ArrowStyle
    _ArrowSize = ArrowSize
    _LineColor = LineColor
    _DashStyle = DashStyle
    _Thickness = Thickness

    ' A Nothing font falls back to a new font built from the dimension font settings.
    If TextFont Is Nothing Then
      _TextFont = New Font(My.Settings.DefaultDimensionFontName, My.Settings.DefaultDimensionFontSize, My.Settings.DefaultDimensionFontStyle)
    Else
      _TextFont = TextFont
    End If
  End Sub

  ''' <summary>
  ''' Setting either arrow style sets both, so these properties never leave the ends different; each
  ''' getter still reads its own field.
  ''' </summary>
  Public Overrides Property StartArrowStyle() As ArrowStyle
    Get
      Return _StartArrowStyle
    End Get
    Set(ByVal value As ArrowStyle)
      _StartArrowStyle = value
      _EndArrowStyle = value
    End Set
  End Property

  Public Overrides Property EndArrowStyle() As ArrowStyle
    Get
      Return _EndArrowStyle
    End Get
    Set(ByVal value As ArrowStyle)
      _StartArrowStyle = value
      _EndArrowStyle = value
    End Set
  End Property

  ''' <summary>
  ''' User text takes priority; when it is Nothing or empty, the dimension string is returned.
  ''' Setting TextString to an empty string therefore brings back the dimension string, for example
  ''' after clearing a custom label.
  ''' </summary>
  Public Overrides Property TextString() As String
    Get
      If String.IsNullOrEmpty(_TextString) Then
        Return _DimensionTextString
      Else
        Return _TextString
      End If
    End Get
    Set(ByVal value As String)
      _TextString = value
    End Set
  End Property

  ''' <summary>
  ''' Holds the dimension text exactly as a caller last assigned it; nothing in this class computes
  ''' it.
  ''' </summary>
  Public Property DimensionTextString() As String
    Get
      Return _DimensionTextString
    End Get
    Set(ByVal value As String)
      _DimensionTextString = value
    End Set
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

  Public ReadOnly Property Name() As String Implements IABObject.Name
    Get
      Return "Linear Dimension"
    End Get
  End Property

  ''' <summary>
  ''' Only the two end points are checked. Neither text nor a text point is required, so drawing and
  ''' GetBoundingBox still run without a label.
  ''' </summary>
  Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
    Get
      If _StartPoint Is Nothing OrElse
         _EndPoint Is Nothing OrElse
         Not _StartPoint.IsValid OrElse
         Not _EndPoint.IsValid Then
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

  ''' <summary>
  ''' Unlike IsValid, this also requires the text point to have screen coordinates. This class's
  ''' constructor does not assign _TextPoint, which is why it is checked for Nothing here and
  ''' elsewhere.
  ''' </summary>
  Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
    Get
      If _TextPoint Is Nothing OrElse
         Not _TextPoint.IsScreenCoordinateDefined OrElse
         _StartPoint Is Nothing OrElse
         Not _StartPoint.IsScreenCoordinateDefined OrElse
         _EndPoint Is Nothing OrElse
         Not _EndPoint.IsScreenCoordinateDefined Then
        Return False
      End If
      Return True
    End Get
  End Property

  Public Sub CalculateScreenCoordinates(ByVal TransformMatrix As Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates
    If _StartPoint IsNot Nothing Then
      _StartPoint.CalculateScreenCoordinates(TransformMatrix)
    End If
    If _EndPoint IsNot Nothing Then
      _EndPoint.CalculateScreenCoordinates(TransformMatrix)
    End If
    If _TextPoint IsNot Nothing Then
      _TextPoint.CalculateScreenCoordinates(TransformMatrix)
    End If
  End Sub

  ''' <summary>
  ''' Checks the text rectangle first, then the start point, then the end point, each within
  ''' Tolerance. The result is kept for SetDragPointTo, and a miss stores Nothing.
  ''' </summary>
  Public Function GetDragPoint(ByVal Location As PointF, ByVal Tolerance As Single) As IABObject Implements IABObject.GetDragPoint
    If _TextLayoutArea.Contains(Location) Then
      _DragPoint = _TextPoint
    ElseIf _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso
           ABGraphControl.GetDistance(_StartPoint.ScreenCoordinates, Location) <= Tolerance Then
      _DragPoint = _StartPoint
    ElseIf _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined AndAlso
           ABGraphControl.GetDistance(_EndPoint.ScreenCoordinates, Location) <= Tolerance Then
      _DragPoint = _EndPoint
    Else
      _DragPoint = Nothing
    End If
    Return _DragPoint
  End Function

  Public Sub SetDragPointTo(ByVal NewPosition As IABObject) Implements IABObject.SetDragPointTo
    If _DragPoint IsNot Nothing Then
      _DragPoint.CopyFrom(NewPosition)
      ' Dragging the text pins it: the fixed-location flag becomes True and stays True, whatever
      ' the constructor was given. Dragging an end point leaves the flag unchanged.
      If _DragPoint Is _TextPoint Then
        _IsFixedTextLocation = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Highlights only the measured segment with a 3-pixel goldenrod pen, then draws the two end
  ''' markers and the text highlight.
  ''' </summary>
  Public Sub DrawActiveState(ByVal grfx As Graphics) Implements IABObject.DrawActiveState
    If IsValid Then
      If _StartPoint.IsScreenCoordinateDefined AndAlso _EndPoint.IsScreenCoordinateDefined Then
        Using pn As New Pen(Color.Goldenrod)
          pn.Width = 3.0F
          grfx.DrawLine(pn, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates)
        End Using
      End If
      _StartPoint.DrawActiveState(grfx)
      _EndPoint.DrawActiveState(grfx)
      DrawTextActiveState(grfx)
    End If
  End Sub

  ''' <summary>
  ''' End handles and the selection line need both screen positions, but the text selection is drawn
  ''' whenever the dimension is valid.
  ''' </summary>
  Public Sub DrawSelectionState(ByVal grfx As System.Drawing.Graphics, _
                                ByVal SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
    If IsValid Then
      If _StartPoint.IsScreenCoordinateDefined AndAlso _
         _EndPoint.IsScreenCoordinateDefined Then
        _StartPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6.0F)
        _EndPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6.0F)
        grfx.DrawLine(SelectionPen, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates)
      End If
      DrawTextSelectionState(grfx)
    End If
  End Sub

  ''' <summary>
  ''' A hit is anywhere inside the text rectangle or within Tolerance of the start-end segment.
  ''' </summary>
  Public Function IsOn(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As Boolean Implements IABObject.IsOn
    If _TextLayoutArea.Contains(Location) Then Return True
    If _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso _
       _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined AndAlso _
       ABGraphControl.IsLocationOnLine(Location, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates, Tolerance) Then
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Either condition selects the dimension: both end points inside Rectangle, or the text point
  ''' alone inside it. A box drawn around just the label therefore picks up the whole dimension.
  ''' </summary>
  Public Function IsWithinBox(ByVal Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
    If _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso _
      _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined AndAlso _
      Rectangle.Contains(_StartPoint.ScreenCoordinates) AndAlso _
      Rectangle.Contains(_EndPoint.ScreenCoordinates) Then
      Return True
    End If
    If _TextPoint IsNot Nothing AndAlso _
     _TextPoint.IsScreenCoordinateDefined AndAlso _
     Rectangle.Contains(_TextPoint.ScreenCoordinates) Then
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Only the end points are offered for snapping; the text point is never returned.
  ''' </summary>
  Public Function GetSnapPoint(ByVal SnapArea As System.Drawing.RectangleF) As IABObject Implements ABVerifier.IABObject.GetSnapPoint
    If _StartPoint IsNot Nothing AndAlso _
       _StartPoint.IsScreenCoordinateDefined AndAlso _
       SnapArea.Contains(_StartPoint.ScreenCoordinates) Then
      Return _StartPoint
    End If
    If _EndPoint IsNot Nothing AndAlso _
     _EndPoint.IsScreenCoordinateDefined AndAlso _
     SnapArea.Contains(_EndPoint.ScreenCoordinates) Then
      Return _EndPoint
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' The text point enters the box only when it is present and valid. Start (0,0), end (4,0) and
  ''' text (2,3) give RectangleF(0, 0, 4, 3); without the text point the height would be 0.
  ''' </summary>
  Public Function GetBoundingBox() As System.Drawing.RectangleF Implements IABObject.GetBoundingBox
    If IsValid Then
      Dim MinX As Single = Math.Min(_StartPoint.PlotX, _EndPoint.PlotX)
      Dim MinY As Single = Math.Min(_StartPoint.PlotY, _EndPoint.PlotY)
      Dim MaxX As Single = Math.Max(_StartPoint.PlotX, _EndPoint.PlotX)
      Dim MaxY As Single = Math.Max(_StartPoint.PlotY, _EndPoint.PlotY)
      If _TextPoint IsNot Nothing AndAlso _TextPoint.IsValid Then
        MinX = Math.Min(MinX, _TextPoint.PlotX)
        MinY = Math.Min(MinY, _TextPoint.PlotY)
        MaxX = Math.Max(MaxX, _TextPoint.PlotX)
        MaxY = Math.Max(MaxY, _TextPoint.PlotY)
      End If
      Return New RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
    Else
      Return RectangleF.Empty
    End If
  End Function

End Class
