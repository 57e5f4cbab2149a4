''' <summary>
''' Models a circle by its center point and a point on its rim, and keeps four quadrant points one
''' radius away along +X, +Y, -X and -Y of the center. CalculateQuadrantPoints rebuilds those
''' quadrant points in plot space whenever a defining point moves. CalculateScreenCoordinates must
''' then run before any hit test or drawing, because every screen-space member reads
''' ScreenCoordinates. Dragging takes two calls in order. GetDragPoint records which point was hit
''' in _DragPoint, and SetDragPointTo then moves either the whole circle or just its rim.
''' </summary>
Friend NotInheritable Class ABCircle
    Inherits ABLineBase
    Implements IABObject

#Region "Class Variables"

    ''' <summary>
    ''' The two defining points; the radius is always the distance between them, so moving either
    ''' one changes the circle.
    ''' </summary>
    Private _CenterPoint As ABPoint
    Private _RadiusPoint As ABPoint
    ''' <summary>
    ''' The quadrant points are derived, never set from outside: they stay Nothing until both
    ''' defining points exist, and CalculateQuadrantPoints rewrites them.
    ''' </summary>
    Private _QuadrantPoint1 As ABPoint
    Private _QuadrantPoint2 As ABPoint
    Private _QuadrantPoint3 As ABPoint
    Private _QuadrantPoint4 As ABPoint
    ''' <summary>
    ''' Holds the point hit by the last GetDragPoint call, or Nothing if that call missed;
    ''' SetDragPointTo acts only on this point.
    ''' </summary>
    Private _DragPoint As ABPoint

#End Region 'Class Variables

#Region "Constructors"

    Public Sub New(ByVal CenterPoint As ABPoint, ByVal RadiusPoint As ABPoint)
        ' Takes color, dash style and thickness from the application settings and delegates to the
        ' full constructor.
        Me.New(CenterPoint, RadiusPoint, My.Settings.DefaultCircleLineColor, My.Settings.DefaultCircleDashStyle, My.Settings.DefaultCircleLineThickness)
    End Sub

    Public Sub New(ByVal CenterPoint As ABPoint, ByVal RadiusPoint As ABPoint, ByVal LineColor As System.Drawing.Color, ByVal DashStyle As System.Drawing.Drawing2D.DashStyle, ByVal Thickness As Single)
        _CenterPoint = CenterPoint
        _RadiusPoint = RadiusPoint
        _LineColor = LineColor
        _DashStyle = DashStyle
        _Thickness = Thickness
        ' The quadrant points are computed last because they need both defining points; if either
        ' point is Nothing, they stay Nothing.
        CalculateQuadrantPoints()
    End Sub

#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' The radius in screen units, measured between the screen coordinates of the two points;
    ''' Radius instead uses GetDistanceTo, which IsValid, the quadrant offsets and the bounding box
    ''' rely on.
    ''' </summary>
    Private Function GetLayoutRadius() As Single
        Return CSng(ABGraphControl.GetDistance(_RadiusPoint.ScreenCoordinates, _CenterPoint.ScreenCoordinates))
    End Function

    Private Function GetLayoutRect() As RectangleF
        Dim Radius As Single = GetLayoutRadius()
        Dim Height As Single = Radius * 2
        Dim Width As Single = Height
        ' The square that bounds the circle on screen, as DrawEllipse needs it: a center at
        ' (100,50) with a radius of 20 gives the rectangle (80,30,40,40).
        Return New RectangleF(_CenterPoint.ScreenCoordinates.X - Radius, _CenterPoint.ScreenCoordinates.Y - Radius, Width, Height)
    End Function

    Private Sub CalculateQuadrantPoints()
        If _CenterPoint IsNot Nothing AndAlso _RadiusPoint IsNot Nothing Then
            Dim Radius As Single
            Dim CenterX As Single
            Dim CenterY As Single

            Radius = Me.Radius
            CenterX = _CenterPoint.PlotX
            CenterY = _CenterPoint.PlotY

            ' Existing instances are reused, so a quadrant point already handed out by
            ' GetDragPoint or GetSnapPoint remains the same object after a recalculation.
            If _QuadrantPoint1 Is Nothing Then _QuadrantPoint1 = New ABPoint(_CenterPoint.Series)
            If _QuadrantPoint2 Is Nothing Then _QuadrantPoint2 = New ABPoint(_CenterPoint.Series)
            If _QuadrantPoint3 Is Nothing Then _QuadrantPoint3 = New ABPoint(_CenterPoint.Series)
            If _QuadrantPoint4 Is Nothing Then _QuadrantPoint4 = New ABPoint(_CenterPoint.Series)

            ' With the center at (2,3) and a radius of 5, the quadrant points become (7,3), (2,8),
            ' (-3,3) and (2,-2).
            _QuadrantPoint1.SetPlotCoordinate(New PointF(CenterX + Radius, CenterY))
            _QuadrantPoint2.SetPlotCoordinate(New PointF(CenterX, CenterY + Radius))
            _QuadrantPoint3.SetPlotCoordinate(New PointF(CenterX - Radius, CenterY))
            _QuadrantPoint4.SetPlotCoordinate(New PointF(CenterX, CenterY - Radius))
        End If
    End Sub

    Public ReadOnly Property CenterPoint() As ABPoint
        Get
            Return _CenterPoint
        End Get
    End Property

    Public ReadOnly Property RadiusPoint() As ABPoint
        Get
            Return _RadiusPoint
        End Get
    End Property

#End Region

#Region " Implement IShape "

    Public ReadOnly Property Radius() As Single
        Get
            ' Computed on every read, never cached, so it always reflects the current positions of
            ' both points.
            Return CSng(CenterPoint.GetDistanceTo(RadiusPoint))
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IABObject.Name
        'Get properties
        Get
            Return "Circle"
        End Get
    End Property

    Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
        Get
            ' A circle whose two points coincide has a radius of 0 and counts as invalid, like one
            ' with a missing or invalid point.
            If _CenterPoint Is Nothing OrElse Not _CenterPoint.IsValid _
            OrElse _RadiusPoint Is Nothing OrElse Not _RadiusPoint.IsValid _
            OrElse Not Radius > 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property IsSelectable() As Boolean Implements IABObject.IsSelectable
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
        Get
            If _CenterPoint Is Nothing OrElse Not _CenterPoint.IsScreenCoordinateDefined _
            OrElse _RadiusPoint Is Nothing OrElse Not _RadiusPoint.IsScreenCoordinateDefined Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Must be called after any plot change, including a drag, so that the quadrant points, which
    ''' get only plot coordinates from CalculateQuadrantPoints, have current screen positions.
    ''' </summary>
    Public Sub CalculateScreenCoordinates(ByVal TransformMatrix As System.Drawing.Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates
        If _CenterPoint IsNot Nothing Then _CenterPoint.CalculateScreenCoordinates(TransformMatrix)
        If _RadiusPoint IsNot Nothing Then _RadiusPoint.CalculateScreenCoordinates(TransformMatrix)

        If _QuadrantPoint1 IsNot Nothing Then _QuadrantPoint1.CalculateScreenCoordinates(TransformMatrix)
        If _QuadrantPoint2 IsNot Nothing Then _QuadrantPoint2.CalculateScreenCoordinates(TransformMatrix)
        If _QuadrantPoint3 IsNot Nothing Then _QuadrantPoint3.CalculateScreenCoordinates(TransformMatrix)
        If _QuadrantPoint4 IsNot Nothing Then _QuadrantPoint4.CalculateScreenCoordinates(TransformMatrix)

    End Sub

    ' Returns the center point of the circle or the quadrant point if the point is within the tolerance of the center
    ' or quadrant point. 
    Public Function GetDragPoint(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As IABObject Implements IABObject.GetDragPoint

        ' Convention:
        ' 1. Center point
        ' 2. _QuadrantPoint1 
        ' 3. _QuadrantPoint2 
        ' 4. _QuadrantPoint3 
        ' 5. _QuadrantPoint4 

        If _CenterPoint IsNot Nothing AndAlso _CenterPoint.IsScreenCoordinateDefined _
        AndAlso ABGraphControl.GetDistance(_CenterPoint.ScreenCoordinates, Location) <= Tolerance Then
            ' The checks run in a fixed order: the center first, then quadrants 1 to 4, so when
            ' several points lie within the tolerance, the earliest in that order wins.
            _DragPoint = _CenterPoint

        ElseIf _QuadrantPoint1 IsNot Nothing AndAlso _QuadrantPoint1.IsScreenCoordinateDefined _
        AndAlso ABGraphControl.GetDistance(_QuadrantPoint1.ScreenCoordinates, Location) <= Tolerance Then
            _DragPoint = _QuadrantPoint1

        ElseIf _QuadrantPoint2 IsNot Nothing AndAlso _QuadrantPoint2.IsScreenCoordinateDefined _
        AndAlso ABGraphControl.GetDistance(_QuadrantPoint2.ScreenCoordinates, Location) <= Tolerance Then
            _DragPoint = _QuadrantPoint2

        ElseIf _QuadrantPoint3 IsNot Nothing AndAlso _QuadrantPoint3.IsScreenCoordinateDefined _
        AndAlso ABGraphControl.GetDistance(_QuadrantPoint3.ScreenCoordinates, Location) <= Tolerance Then
            _DragPoint = _QuadrantPoint3

        ElseIf _QuadrantPoint4 IsNot Nothing AndAlso _QuadrantPoint4.IsScreenCoordinateDefined _
        AndAlso ABGraphControl.GetDistance(_QuadrantPoint4.ScreenCoordinates, Location) <= Tolerance Then
            _DragPoint = _QuadrantPoint4

        Else
            ' A miss clears the previous drag point, so a following SetDragPointTo does nothing.
            _DragPoint = Nothing
        End If
        Return _DragPoint
    End Function

    ' Sets the drag point to the NewPosition.  The new position of the drag point must be
    ' in plot coordinate space.
    Public Sub SetDragPointTo(ByVal NewPosition As IABObject) Implements IABObject.SetDragPointTo
        ' Does nothing unless the preceding GetDragPoint found a point; NewPosition must be an
        ' ABPoint, or the CType cast fails.
        If _DragPoint IsNot Nothing Then
            If _DragPoint Is _CenterPoint Then
                ' The center point is being moved.  We don't want to change the Radius in this case.
                ' We will simply shift all of the points by the amount of movement.
                Dim R As Single = Radius
                ' The radius was captured in R before this copy because Radius reads the center;
                ' reading it after the move would give a different value.
                _CenterPoint.CopyFrom(CType(NewPosition, ABPoint))
                ' The rim point is placed on +X at the old radius: a radius of 5 with the center
                ' moved to (10,10) puts the rim point at (15,10).
                _RadiusPoint.SetPlotCoordinate(New PointF(_CenterPoint.PlotX + R, _CenterPoint.PlotY))
                CalculateQuadrantPoints()
            Else
                ' A quadrant point is being dragged.  The radius point takes the new position
                ' and the quadrant points are recalculated from the new radius.
                _RadiusPoint.CopyFrom(CType(NewPosition, ABPoint))
                ' The new radius is the distance from the center to the dragged position: with the
                ' center at (0,0), dragging to (0,7) gives a radius of 7 and puts quadrant point 1
                ' at (7,0), while the rim point itself stays at (0,7).
                CalculateQuadrantPoints()
            End If
        End If
    End Sub

    Public Sub DrawActiveState(ByVal grfx As System.Drawing.Graphics) Implements IABObject.DrawActiveState
        ' The IsValid guard also ensures that both defining points are non-null before they are
        ' dereferenced below.
        If Not IsValid Then Exit Sub

        If _CenterPoint.IsScreenCoordinateDefined Then
            _CenterPoint.DrawActiveState(grfx)
            Using pn As New Pen(Color.Goldenrod)
                pn.Width = 3 ' LineThickness of circle when Selected
                grfx.DrawEllipse(pn, GetLayoutRect)
            End Using
            Using fn As New Font("Arial", 12, FontStyle.Regular)
                Dim CenterPointText As String
                ' The label format follows the document's unit system; the last branch multiplies
                ' by 2.54, so a radius of 10 shows as "Radius: 25.40 cm".
                Select Case _CenterPoint.Series.Plot.Document.UnitSystem
                    Case Main.UnitSystems.Imperial_FeetInches
                        CenterPointText = String.Format("Radius: {0}", Ralrilia.Controls.LengthTextBox.Common.GetFormattedValue(CDbl(Radius), 2, True))
                    Case Main.UnitSystems.Imperial_InchesOnly
                        CenterPointText = String.Format("Radius: {0:f2}""", Radius)
                    Case Else
                        CenterPointText = String.Format("Radius: {0:f2} cm", Radius * 2.54)
                End Select

                Dim CenterPointSize As SizeF = grfx.MeasureString(CenterPointText, fn)
                ' The label box sits 8 units below the center, centered horizontally on its
                ' measured text width, with 6 units of extra width and 3 of extra height.
                Dim CenterPointLayoutRect As New RectangleF(_CenterPoint.ScreenCoordinates.X - CenterPointSize.Width / 2S, _CenterPoint.ScreenCoordinates.Y + 8S, CenterPointSize.Width + 6S, CenterPointSize.Height + 3S)
                grfx.FillRectangle(Brushes.Black, CenterPointLayoutRect)
                grfx.DrawString(CenterPointText, fn, Brushes.Blue, CenterPointLayoutRect)
            End Using
        End If

        If _QuadrantPoint1 IsNot Nothing AndAlso _QuadrantPoint1.IsScreenCoordinateDefined Then _
            _QuadrantPoint1.DrawActiveState(grfx)

        If _QuadrantPoint2 IsNot Nothing AndAlso _QuadrantPoint2.IsScreenCoordinateDefined Then _
            _QuadrantPoint2.DrawActiveState(grfx)

        If _QuadrantPoint3 IsNot Nothing AndAlso _QuadrantPoint3.IsScreenCoordinateDefined Then _
            _QuadrantPoint3.DrawActiveState(grfx)

        If _QuadrantPoint4 IsNot Nothing AndAlso _QuadrantPoint4.IsScreenCoordinateDefined Then _
            _QuadrantPoint4.DrawActiveState(grfx)

    End Sub

    Public Sub DrawSelectionState(ByVal grfx As System.Drawing.Graphics, ByVal SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
        ' Draws only when both defining points have screen coordinates, since GetLayoutRect reads
        ' both.
        If IsValid AndAlso _CenterPoint.IsScreenCoordinateDefined AndAlso _RadiusPoint.IsScreenCoordinateDefined Then
            _CenterPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6S)
            grfx.DrawEllipse(SelectionPen, GetLayoutRect)
        End If
    End Sub

    Public Function IsOn(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As Boolean Implements IABObject.IsOn
        If _CenterPoint IsNot Nothing AndAlso _CenterPoint.IsScreenCoordinateDefined _
        AndAlso _RadiusPoint IsNot Nothing AndAlso _RadiusPoint.IsScreenCoordinateDefined _
        AndAlso Math.Abs(ABGraphControl.GetDistance(Location, _CenterPoint.ScreenCoordinates) - GetLayoutRadius) <= Tolerance Then
            Return True
        End If
        Return False
    End Function

    Public Function IsWithinBox(ByVal Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
        If _CenterPoint IsNot Nothing AndAlso _CenterPoint.IsScreenCoordinateDefined _
        AndAlso _RadiusPoint IsNot Nothing AndAlso _RadiusPoint.IsScreenCoordinateDefined _
        AndAlso Rectangle.Contains(GetLayoutRect()) Then
            Return True
        End If
        Return False
    End Function

    Public Function GetSnapPoint(ByVal SnapArea As System.Drawing.RectangleF) As Ralrilia.ABVerifier.IABObject Implements Ralrilia.ABVerifier.IABObject.GetSnapPoint
        ' Uses the same center-first order as GetDragPoint, so a snap and a drag at the same spot
        ' pick the same point.
        If _CenterPoint IsNot Nothing AndAlso _CenterPoint.IsScreenCoordinateDefined AndAlso SnapArea.Contains(_CenterPoint.ScreenCoordinates) Then
            Return _CenterPoint
        End If

        If _QuadrantPoint1 IsNot Nothing AndAlso _QuadrantPoint1.IsScreenCoordinateDefined AndAlso SnapArea.Contains(_QuadrantPoint1.ScreenCoordinates) Then
            Return _QuadrantPoint1
        End If

        If _QuadrantPoint2 IsNot Nothing AndAlso _QuadrantPoint2.IsScreenCoordinateDefined AndAlso SnapArea.Contains(_QuadrantPoint2.ScreenCoordinates) Then
            Return _QuadrantPoint2
        End If

        If _QuadrantPoint3 IsNot Nothing AndAlso _QuadrantPoint3.IsScreenCoordinateDefined AndAlso SnapArea.Contains(_QuadrantPoint3.ScreenCoordinates) Then
            Return _QuadrantPoint3
        End If

        If _QuadrantPoint4 IsNot Nothing AndAlso _QuadrantPoint4.IsScreenCoordinateDefined AndAlso SnapArea.Contains(_QuadrantPoint4.ScreenCoordinates) Then
            Return _QuadrantPoint4
        End If

        Return Nothing
    End Function

    ' Returns the bounding box for this circle
    Public Function GetBoundingBox() As System.Drawing.RectangleF Implements Ralrilia.ABVerifier.IABObject.GetBoundingBox
        ' Unlike GetLayoutRect, this box is in plot coordinates and uses Radius, so it does not
        ' depend on the screen transform; an invalid circle yields RectangleF.Empty.
        If IsValid Then
            Dim Radius As Single = Me.Radius
            Dim Height As Single = Radius * 2
            Dim Width As Single = Height
            Return New RectangleF(_CenterPoint.PlotX - Radius, _CenterPoint.PlotY - Radius, Width, Height)
        End If
        Return RectangleF.Empty
    End Function

#End Region

End Class
