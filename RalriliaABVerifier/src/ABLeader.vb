''' <summary>
''' Represents a leader annotation built from three shared ABPoint objects: a start point, an elbow
''' end point and a text point. It is drawn as two segments, start to end and end to text, with a
''' label handled by ABTextBase. Hit testing, highlighting, snapping and dragging all read each
''' point's screen coordinates, so CalculateScreenCoordinates must run first. Dragging takes two
''' calls: GetDragPoint remembers the point under the cursor, then SetDragPointTo copies a new
''' position into that same point object and re-evaluates the text alignment. The leader is valid
''' only when all three points are valid and its text is non-empty.
''' </summary>
Friend NotInheritable Class ABLeader
  Inherits ABTextBase
  Implements IABObject

  Private _StartPoint As ABPoint
  Private _EndPoint As ABPoint
  ''' <summary>
  ''' Point chosen by the last GetDragPoint call, or Nothing after a miss; SetDragPointTo moves
  ''' exactly this object.
  ''' </summary>
  Private _DragPoint As ABPoint

  Public Sub New(ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint, ByVal TextPoint As ABPoint)
    ' Passes Nothing as the text, so IsValid stays False until TextString is set later.
    Me.New(StartPoint, EndPoint, TextPoint, Nothing, New Font(My.Settings.DefaultLeaderFontName, My.Settings.DefaultLeaderFontSize, My.Settings.DefaultLeaderFontStyle),
           My.Settings.DefaultLeaderFontColor, My.Settings.DefaultLeaderBorderColor, My.Settings.DefaultLeaderBackgroundColor,
           My.Settings.DefaultLeaderStartArrowStyle, My.Settings.DefaultLeaderEndArrowStyle, My.Settings.DefaultLeaderArrowSize,
           My.Settings.DefaultLeaderLineColor, My.Settings.DefaultLeaderDashStyle, My.Settings.DefaultLeaderLineThickness)
  End Sub

  Public Sub New(ByVal StartPoint As ABPoint,
                 ByVal EndPoint As ABPoint,
                 ByVal TextPoint As ABPoint, _
                 ByVal TextString As String, _
                 ByVal TextFont As Font, _
                 ByVal TextColor As Color, _
                 ByVal BorderColor As Color, _
                 ByVal BackgroundColor As Color, _
                 ByVal StartArrowStyle As ArrowStyle, _
                 ByVal EndArrowStyle As ArrowStyle, _
                 ByVal ArrowSize As Single, _
                 ByVal LineColor As Color, _
                 ByVal DashStyle As Drawing2D.DashStyle, _
                 ByVal Thickness As Single)
    ' Passes True where ABLinearDimension passes its IsFixedTextLocation argument.
    MyBase.New(True)
    _StartPoint = StartPoint
    _EndPoint = EndPoint
    MyBase.TextString = TextString
    _TextPoint = TextPoint

    _StringFormat = New StringFormat(StringFormat.GenericDefault)
    ' Text is centred vertically on the text point; its horizontal alignment depends on which side
    ' of the elbow it lies.
    _StringFormat.LineAlignment = StringAlignment.Center
    ' TextPoint and EndPoint must not be Nothing here, because both PlotX values are read. With
    ' the text at PlotX 2 and the elbow at 5, the text is on the left, so Far is used; at equal X
    ' (5 and 5), Near is chosen.
    If TextPoint.PlotX < EndPoint.PlotX Then
      _StringFormat.Alignment = StringAlignment.Far
    Else
      _StringFormat.Alignment = StringAlignment.Near
    End If

    _TextColor = TextColor
    _BorderColor = BorderColor
    _BackgroundColor = BackgroundColor

    _StartArrowStyle = StartArrowStyle
    _EndArrowStyle = EndArrowStyle
    _ArrowSize = ArrowSize
    _LineColor = LineColor
    _DashStyle = DashStyle
    _Thickness = Thickness

    ' A Nothing font falls back to a new font built from the dimension font settings, not the
    ' leader settings used by the short constructor.
    If TextFont Is Nothing Then
      _TextFont = New Font(My.Settings.DefaultDimensionFontName, My.Settings.DefaultDimensionFontSize, My.Settings.DefaultDimensionFontStyle)
    Else
      _TextFont = TextFont
    End If
  End Sub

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
      Return "Leader"
    End Get
  End Property

  ''' <summary>
  ''' Drawing and GetBoundingBox depend on this check, so a leader without text is neither drawn nor
  ''' given a bounding box.
  ''' </summary>
  Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
    Get
      If _StartPoint Is Nothing OrElse
         _EndPoint Is Nothing OrElse
         _TextPoint Is Nothing OrElse
         Not _StartPoint.IsValid OrElse
         Not _EndPoint.IsValid OrElse
         Not _TextPoint.IsValid OrElse
         String.IsNullOrEmpty(MyBase.TextString) Then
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

  ''' <summary>
  ''' Maps each existing point from plot to screen coordinates with the same matrix; points that are
  ''' Nothing are skipped and keep IsScreenCoordinateDefined False.
  ''' </summary>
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
  ''' Checks the laid-out text rectangle first, then the start point, then the end point, each
  ''' within Tolerance; the text point can only be picked through its text rectangle. A miss stores
  ''' Nothing, so a following SetDragPointTo does nothing.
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
      ' Moving the text point or the elbow can swap their left-right order, so alignment is
      ' re-evaluated with the constructor's rule; moving the start point cannot change that order.
      If _DragPoint IsNot _StartPoint Then
        If _TextPoint.PlotX < _EndPoint.PlotX Then
          _StringFormat.Alignment = StringAlignment.Far
        Else
          _StringFormat.Alignment = StringAlignment.Near
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Highlights each segment with a 3-pixel goldenrod pen, but only when both of that segment's
  ''' points have screen coordinates. It then draws the start and end markers and the text
  ''' highlight.
  ''' </summary>
  Public Sub DrawActiveState(ByVal grfx As Graphics) Implements IABObject.DrawActiveState
    If IsValid Then
      If _StartPoint.IsScreenCoordinateDefined AndAlso _EndPoint.IsScreenCoordinateDefined Then
        Using pn As New Pen(Color.Goldenrod)
          pn.Width = 3.0F
          grfx.DrawLine(pn, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates)
        End Using
      End If
      If _EndPoint.IsScreenCoordinateDefined AndAlso _TextPoint.IsScreenCoordinateDefined Then
        Using pn As New Pen(Color.Goldenrod)
          pn.Width = 3.0F
          grfx.DrawLine(pn, _EndPoint.ScreenCoordinates, _TextPoint.ScreenCoordinates)
        End Using
      End If
      _StartPoint.DrawActiveState(grfx)
      _EndPoint.DrawActiveState(grfx)
      DrawTextActiveState(grfx)
    End If
  End Sub

  ''' <summary>
  ''' Square handles DataPointSize + 6 wide mark only the start and end points. The text is drawn as
  ''' selected even when the lines are skipped for lack of screen coordinates.
  ''' </summary>
  Public Sub DrawSelectionState(ByVal grfx As System.Drawing.Graphics, _
                                ByVal SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
    If IsValid Then
      If _StartPoint.IsScreenCoordinateDefined AndAlso _
         _EndPoint.IsScreenCoordinateDefined AndAlso _
         _TextPoint.IsScreenCoordinateDefined Then
        _StartPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6.0F)
        _EndPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6.0F)
        grfx.DrawLine(SelectionPen, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates)
        grfx.DrawLine(SelectionPen, _EndPoint.ScreenCoordinates, _TextPoint.ScreenCoordinates)
      End If
      DrawTextSelectionState(grfx)
    End If
  End Sub

  ''' <summary>
  ''' A hit is anywhere inside the text rectangle or within Tolerance of either segment.
  ''' </summary>
  Public Function IsOn(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As Boolean Implements IABObject.IsOn
    If _TextLayoutArea.Contains(Location) Then Return True
    If _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso _
       _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined AndAlso _
       ABGraphControl.IsLocationOnLine(Location, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates, Tolerance) Then
      Return True
    End If
    If _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined AndAlso _
       _TextPoint IsNot Nothing AndAlso _TextPoint.IsScreenCoordinateDefined AndAlso _
       ABGraphControl.IsLocationOnLine(Location, _TextPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates, Tolerance) Then
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Box selection requires the whole leader: the object must be valid and all three screen
  ''' positions must lie inside Rectangle.
  ''' </summary>
  Public Function IsWithinBox(ByVal Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
    If Not IsValid OrElse
       Not Rectangle.Contains(_StartPoint.ScreenCoordinates) OrElse
       Not Rectangle.Contains(_EndPoint.ScreenCoordinates) OrElse
       Not Rectangle.Contains(_TextPoint.ScreenCoordinates) Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Checks the start, end and text points in that order and returns the first one whose screen
  ''' position lies in SnapArea, or Nothing.
  ''' </summary>
  Public Function GetSnapPoint(ByVal SnapArea As System.Drawing.RectangleF) As IABObject Implements IABObject.GetSnapPoint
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
    If _TextPoint IsNot Nothing AndAlso _
     _TextPoint.IsScreenCoordinateDefined AndAlso _
     SnapArea.Contains(_TextPoint.ScreenCoordinates) Then
      Return _TextPoint
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Uses plot coordinates of all three points. Start (1,4), end (3,2) and text (6,5) give X 1 to 6
  ''' and Y 2 to 5, so RectangleF(1, 2, 5, 3). An invalid leader, including one without text,
  ''' returns RectangleF.Empty.
  ''' </summary>
  Public Function GetBoundingBox() As System.Drawing.RectangleF Implements IABObject.GetBoundingBox
    If IsValid Then
      Dim MinX As Single = Math.Min(Math.Min(_StartPoint.PlotX, _EndPoint.PlotX), _TextPoint.PlotX)
      Dim MinY As Single = Math.Min(Math.Min(_StartPoint.PlotY, _EndPoint.PlotY), _TextPoint.PlotY)
      Dim MaxX As Single = Math.Max(Math.Max(_StartPoint.PlotX, _EndPoint.PlotX), _TextPoint.PlotX)
      Dim MaxY As Single = Math.Max(Math.Max(_StartPoint.PlotY, _EndPoint.PlotY), _TextPoint.PlotY)
      Return New RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
    Else
      Return RectangleF.Empty
    End If
  End Function

End Class
