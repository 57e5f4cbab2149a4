''' <summary>
''' Represents a straight segment between two shared ABPoint objects, drawn with the arrow and line
''' settings held by ABArrowBase. Hit testing, box selection, snapping and highlighting read the
''' screen coordinates set by CalculateScreenCoordinates, while GetBoundingBox uses plot
''' coordinates. Dragging takes two calls: GetDragPoint remembers which end lies under the cursor,
''' and SetDragPointTo copies a new position into that same point object. Any other holder of that
''' point therefore sees the move.
''' </summary>
Friend NotInheritable Class ABLine
  Inherits ABArrowBase
  Implements IABObject

  Private _StartPoint As ABPoint
  Private _EndPoint As ABPoint
  ''' <summary>
  ''' End chosen by the last GetDragPoint call, or Nothing after a miss.
  ''' </summary>
  Private _DragPoint As ABPoint

  Public Sub New(ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint)
    ' Takes the arrow styles, arrow size, colour, dash style and thickness from the line defaults
    ' in settings.
    Me.New(StartPoint, EndPoint,
           My.Settings.DefaultLineStartArrowStyle, My.Settings.DefaultLineEndArrowStyle, My.Settings.DefaultLineArrowSize,
           My.Settings.DefaultLineColor, My.Settings.DefaultLineDashStyle, My.Settings.DefaultLineThickness)
  End Sub

  Public Sub New(ByVal StartPoint As ABPoint,
                 ByVal EndPoint As ABPoint,
                 ByVal StartArrowStyle As ArrowStyle,
                 ByVal EndArrowStyle As ArrowStyle,
                 ByVal ArrowSize As Single,
                 ByVal LineColor As Color,
                 ByVal DashStyle As Drawing2D.DashStyle,
                 ByVal Thickness As Single)
    MyBase.New()
    _StartPoint = StartPoint
    _EndPoint = EndPoint
    _StartArrowStyle = StartArrowStyle
    _EndArrowStyle = EndArrowStyle
    _ArrowSize = ArrowSize
    _LineColor = LineColor
    _DashStyle = DashStyle
    _Thickness = Thickness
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
      Return "Line"
    End Get
  End Property

  ''' <summary>
  ''' Only the two end points are checked; unlike the text objects, no label is required.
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

  Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
    Get
      If _StartPoint Is Nothing OrElse
         Not _StartPoint.IsScreenCoordinateDefined OrElse
         _EndPoint Is Nothing OrElse
         Not _EndPoint.IsScreenCoordinateDefined Then
        Return False
      End If
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Ends that are Nothing are skipped, so IsScreenCoordinateDefined stays False until both ends
  ''' exist and have been mapped.
  ''' </summary>
  Public Sub CalculateScreenCoordinates(ByVal TransformMatrix As Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates
    If _StartPoint IsNot Nothing Then
      _StartPoint.CalculateScreenCoordinates(TransformMatrix)
    End If
    If _EndPoint IsNot Nothing Then
      _EndPoint.CalculateScreenCoordinates(TransformMatrix)
    End If
  End Sub

  ''' <summary>
  ''' When both ends are within Tolerance, as on a very short line, the start point wins. The choice
  ''' is stored for SetDragPointTo.
  ''' </summary>
  Public Function GetDragPoint(ByVal Location As PointF, ByVal Tolerance As Single) As IABObject Implements IABObject.GetDragPoint
    If _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso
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

  ''' <summary>
  ''' Does nothing unless GetDragPoint has just found an end. The position is copied into the
  ''' existing point object rather than replacing it.
  ''' </summary>
  Public Sub SetDragPointTo(ByVal NewPosition As IABObject) Implements IABObject.SetDragPointTo
    If _DragPoint IsNot Nothing Then
      _DragPoint.CopyFrom(NewPosition)
    End If
  End Sub

  ''' <summary>
  ''' Draws a 3-pixel goldenrod highlight over the segment when both ends have screen positions,
  ''' then each end's own active marker.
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
    End If
  End Sub

  ''' <summary>
  ''' Both ends get square handles DataPointSize + 6 wide, and the segment is redrawn with the
  ''' caller's pen, but only when the line is valid and both screen positions exist.
  ''' </summary>
  Public Sub DrawSelectionState(ByVal grfx As System.Drawing.Graphics, _
                                ByVal SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
    If IsValid AndAlso _
       _StartPoint.IsScreenCoordinateDefined AndAlso _
       _EndPoint.IsScreenCoordinateDefined Then
      _StartPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6.0F)
      _EndPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6.0F)
      grfx.DrawLine(SelectionPen, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates)
    End If
  End Sub

  ''' <summary>
  ''' Leaves the distance-to-segment test to ABGraphControl.IsLocationOnLine; a missing end or
  ''' screen position counts as a miss.
  ''' </summary>
  Public Function IsOn(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As Boolean Implements IABObject.IsOn
    If _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso _
       _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined AndAlso _
       ABGraphControl.IsLocationOnLine(Location, _StartPoint.ScreenCoordinates, _EndPoint.ScreenCoordinates, Tolerance) Then
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Both ends must lie inside Rectangle, so a line only partly covered by the box is not selected.
  ''' </summary>
  Public Function IsWithinBox(ByVal Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
    If _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso
       _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined AndAlso
       Rectangle.Contains(_StartPoint.ScreenCoordinates) AndAlso
       Rectangle.Contains(_EndPoint.ScreenCoordinates) Then
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' The start point is checked first, so when both ends fall inside SnapArea the start point is
  ''' returned.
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
    Return Nothing
  End Function

  ''' <summary>
  ''' Start (4,1) and end (2,3) give RectangleF(2, 1, 2, 2). A horizontal or vertical line gives
  ''' zero height or width, and an invalid line gives RectangleF.Empty.
  ''' </summary>
  Public Function GetBoundingBox() As System.Drawing.RectangleF Implements IABObject.GetBoundingBox
    If IsValid Then
      Dim MinX As Single = Math.Min(_StartPoint.PlotX, _EndPoint.PlotX)
      Dim MinY As Single = Math.Min(_StartPoint.PlotY, _EndPoint.PlotY)
      Dim MaxX As Single = Math.Max(_StartPoint.PlotX, _EndPoint.PlotX)
      Dim MaxY As Single = Math.Max(_StartPoint.PlotY, _EndPoint.PlotY)
      Return New RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
    Else
      Return RectangleF.Empty
    End If
  End Function

End Class
