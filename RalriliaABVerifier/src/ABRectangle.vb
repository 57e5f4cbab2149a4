''' <summary>Defines the properties for a rectangle on a plot. Implements IABObject.</summary>
Friend NotInheritable Class ABRectangle
    Inherits ABLineBase
    Implements IABObject

#Region "private fields"
    ''' <summary>
    ''' The vertices are shared ABPoint references drawn in order 1-2-3-4-1. Moving them here
    ''' changes the points themselves, and nothing keeps the corners square.
    ''' </summary>
    Private _Point1 As ABPoint
    Private _Point2 As ABPoint
    Private _Point3 As ABPoint
    Private _Point4 As ABPoint
    ''' <summary>
    ''' Either one of the four vertices or a temporary orphan point on a side. It is set by
    ''' GetDragPoint and used by SetDragPointTo, so the two must be called in that order.
    ''' </summary>
    Private _DragPoint As ABPoint
    Private _TransformMatrix As System.Drawing.Drawing2D.Matrix
    ''' <summary>
    ''' Stays Nothing until an invertible matrix arrives. A later non-invertible matrix leaves the
    ''' previous inverse in place.
    ''' </summary>
    Private _InvertTransformMatrix As System.Drawing.Drawing2D.Matrix
#End Region

#Region "Constructors"
    ''' <summary>Instantiates an ABRectangle with default colors, dash style, and thickness.
    ''' Screen coordinates are only set when recieved the parent's
    ''' transform matrix from the CalculateScreenCoordinates method.</summary>
    ''' <param name="Point1">First vertex.</param>
    ''' <param name="Point2">Second vertex.</param>
    ''' <param name="Point3">Third vertex.</param>
    ''' <param name="Point4">Fourth vertex.</param>
    ''' <remarks></remarks>
    Public Sub New(Point1 As ABPoint,
                   Point2 As ABPoint,
                   Point3 As ABPoint,
                   Point4 As ABPoint)
        Me.New(Point1, Point2, Point3, Point4, _
               My.Settings.DefaultRectangleLineColor, _
               My.Settings.DefaultRectangleDashStyle, _
               My.Settings.DefaultRectangleLineThickness)
    End Sub

    ''' <summary>Instantiates an ABRectangle with the specified line properties. Screen coordinates
    ''' are only set when recieved the parent's transform matrix from the
    ''' CalculateScreenCoordinates method.</summary>
    ''' <param name="Point1">First vertex.</param>
    ''' <param name="Point2">Second vertex.</param>
    ''' <param name="Point3">Third vertex.</param>
    ''' <param name="Point4">Fourth vertex.</param>
    ''' <remarks></remarks>
    Public Sub New(Point1 As ABPoint,
                   Point2 As ABPoint,
                   Point3 As ABPoint,
                   Point4 As ABPoint,
                   LineColor As System.Drawing.Color,
                   DashStyle As System.Drawing.Drawing2D.DashStyle,
                   Thickness As Single)

        _Point1 = Point1
        _Point2 = Point2
        _Point3 = Point3
        _Point4 = Point4

        _LineColor = LineColor
        _DashStyle = DashStyle
        _Thickness = Thickness
    End Sub
#End Region

#Region "Public properties"
    ''' <summary>Get a reference to the ABRectangle's first point.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Point1() As ABPoint
        Get
            Return _Point1
        End Get
    End Property

    ''' <summary>Get a reference to the ABRectangle's second point.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Point2() As ABPoint
        Get
            Return _Point2
        End Get
    End Property

    ''' <summary>Get a reference to the ABRectangle's third point.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Point3() As ABPoint
        Get
            Return _Point3
        End Get
    End Property

    ''' <summary>Get a reference to the ABRectangle's fourth point.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Point4() As ABPoint
        Get
            Return _Point4
        End Get
    End Property

#End Region

#Region "Public methods and properties"
    ''' <summary>Always returns Polygon.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Name() As String Implements IABObject.Name
        Get
            Return "Polygon"
        End Get
    End Property

    ''' <summary>Returns true if all four points are valid.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
        Get
            ' Once this is True, all four vertices are known to be non-Nothing.
            If _Point1 Is Nothing OrElse _Point1.IsValid = False OrElse _
               _Point2 Is Nothing OrElse _Point2.IsValid = False OrElse _
               _Point3 Is Nothing OrElse _Point3.IsValid = False OrElse _
               _Point4 Is Nothing OrElse _Point4.IsValid = False Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>Whether the drawing object is selectable, generally returns true unless the
    ''' drawings can never be selected.</summary>
    ''' <value>Property is read-only.</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsSelectable() As Boolean Implements IABObject.IsSelectable
        Get
            Return True
        End Get
    End Property

    ''' <summary>Returns true if all four points have a screen coordinate.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
        Get
            If _Point1 Is Nothing OrElse _Point1.IsScreenCoordinateDefined = False OrElse _
               _Point2 Is Nothing OrElse _Point2.IsScreenCoordinateDefined = False OrElse _
               _Point3 Is Nothing OrElse _Point3.IsScreenCoordinateDefined = False OrElse _
               _Point4 Is Nothing OrElse _Point4.IsScreenCoordinateDefined = False Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>Updates the screen coordinate of the ABRectangle's points.</summary>
    ''' <param name="TransformMatrix">System.Drawing.Drawing2D.Matrix, Transformation matrix 
    ''' used for calculating screen coordinates from PlotCoordinates.</param>
    ''' <remarks></remarks>
    Public Sub CalculateScreenCoordinates(TransformMatrix As System.Drawing.Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates
        If _Point1 IsNot Nothing Then _Point1.CalculateScreenCoordinates(TransformMatrix)
        If _Point2 IsNot Nothing Then _Point2.CalculateScreenCoordinates(TransformMatrix)
        If _Point3 IsNot Nothing Then _Point3.CalculateScreenCoordinates(TransformMatrix)
        If _Point4 IsNot Nothing Then _Point4.CalculateScreenCoordinates(TransformMatrix)

        ' Keep track of the matrix for the drag node procedure
        _TransformMatrix = TransformMatrix
        If TransformMatrix.IsInvertible = True Then
            ' Invert works in place, so it runs on a clone to leave the caller's matrix untouched.
            If _InvertTransformMatrix IsNot Nothing Then _InvertTransformMatrix.Dispose()
            _InvertTransformMatrix = TransformMatrix.Clone()
            _InvertTransformMatrix.Invert()
        End If
    End Sub

    ''' <summary>Return one of the rectangle's four points if it's on it (if it has a screen coordinate, 
    ''' is within tolerance of the location to be considered on it), otherwise check if the mouse is ON
    ''' one of the sides. If it is, return a new point that should be created on the side and already calculated.
    ''' Nothing otherwise.</summary>
    ''' <param name="Location">System.Drawing.PointF, mouse location.</param>
    ''' <param name="Tolerance">System.Single, Search radius for snap point as well as treshold for being too close to the boundaries.</param>
    ''' <returns>ABPoint under the mouse if the mouse is on a vertex or side, nothing otherwise.</returns>
    ''' <remarks></remarks>
    Public Function GetDragPoint(Location As System.Drawing.PointF, Tolerance As Single) As IABObject Implements IABObject.GetDragPoint
        ' Cleared first so a miss leaves no stale drag point for SetDragPointTo.
        _DragPoint = Nothing
        ' The location has to be on any of the 4 vertexes or sides
        If _Point1 IsNot Nothing AndAlso _Point1.IsScreenCoordinateDefined = True AndAlso _
           ABGraphControl.GetDistance(_Point1.ScreenCoordinates, Location) <= Tolerance Then
            ' Vertices are tested in order 1 to 4 with a circular tolerance, so overlapping
            ' vertices resolve to the lowest number.
            _DragPoint = _Point1
        ElseIf _Point2 IsNot Nothing AndAlso _Point2.IsScreenCoordinateDefined = True AndAlso _
               ABGraphControl.GetDistance(_Point2.ScreenCoordinates, Location) <= Tolerance Then
            _DragPoint = _Point2
        ElseIf _Point3 IsNot Nothing AndAlso _Point3.IsScreenCoordinateDefined = True AndAlso _
               ABGraphControl.GetDistance(_Point3.ScreenCoordinates, Location) <= Tolerance Then
            _DragPoint = _Point3
        ElseIf _Point4 IsNot Nothing AndAlso _Point4.IsScreenCoordinateDefined = True AndAlso _
               ABGraphControl.GetDistance(_Point4.ScreenCoordinates, Location) <= Tolerance Then
            _DragPoint = _Point4
        ElseIf _InvertTransformMatrix IsNot Nothing AndAlso _
               _Point1.IsScreenCoordinateDefined AndAlso _Point2.IsScreenCoordinateDefined AndAlso _
                    _Point3.IsScreenCoordinateDefined AndAlso _Point4.IsScreenCoordinateDefined AndAlso _
               (ABGraphControl.IsLocationOnLine(Location, _Point1.ScreenCoordinates, _Point2.ScreenCoordinates, Tolerance) OrElse _
                    ABGraphControl.IsLocationOnLine(Location, _Point2.ScreenCoordinates, _Point3.ScreenCoordinates, Tolerance) OrElse _
                    ABGraphControl.IsLocationOnLine(Location, _Point3.ScreenCoordinates, _Point4.ScreenCoordinates, Tolerance) OrElse _
                    ABGraphControl.IsLocationOnLine(Location, _Point4.ScreenCoordinates, _Point1.ScreenCoordinates, Tolerance)) Then
            ' Side hits need the inverse matrix; without it only vertices can be dragged. The new
            ' point is an orphan, so creating it raises no dirty event.
            _DragPoint = New ABPoint(_Point1.Series)
            ' Set plot coordinates and go through the plot's screen to plot translation 
            _DragPoint.SetPlotCoordinate(Tools.GetTransformPoint(Location, _InvertTransformMatrix))
            ' SetPlotCoordinate cleared the screen coordinate, so it is recalculated from the
            ' stored matrix.
            _DragPoint.CalculateScreenCoordinates(_TransformMatrix)
        End If

        Return _DragPoint
    End Function

    ''' <summary>Sets the DragPoint's position by calculating its plot coordinates according
    ''' to its current screen coordinate screen to plot transform function.</summary>
    ''' <param name="NewPosition">IABObject, the ABPoint holding the new drag position.</param>
    ''' <remarks></remarks>
    Public Sub SetDragPointTo(NewPosition As IABObject) Implements IABObject.SetDragPointTo
        If _DragPoint IsNot Nothing Then
            ' If dragging a side rather than a vertex, move the whole polygon
            If _DragPoint IsNot _Point1 AndAlso _DragPoint IsNot _Point2 AndAlso _
               _DragPoint IsNot _Point3 AndAlso _DragPoint IsNot _Point4 Then
                ' A side drag translates all four vertices. A vertex drag only reaches the
                ' CopyFrom below.
                Dim Casted As ABPoint = CType(NewPosition, ABPoint)

                ' Offset points by the distance between the mouse and the drag point
                Dim OffsetX As Single = Casted.ScreenCoordinates.X - _DragPoint.ScreenCoordinates.X
                Dim OffsetY As Single = Casted.ScreenCoordinates.Y - _DragPoint.ScreenCoordinates.Y
                ' Example: drag point at screen (100, 50) and new position (110, 45) give an
                ' offset of (10, -5), which is applied to every vertex.
                Dim Offset As New Drawing.SizeF(OffsetX, OffsetY)

                ' Offset points and calculate plot coordinates
                _Point1.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point1.ScreenCoordinates, Offset), _InvertTransformMatrix))
                ' Each vertex reads its own screen coordinate before SetPlotCoordinate clears it.
                ' Each call recalculates A and B and raises the dirty event for non-orphan
                ' vertices, and the vertices stay without a screen coordinate until
                ' CalculateScreenCoordinates runs again.
                _Point2.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point2.ScreenCoordinates, Offset), _InvertTransformMatrix))
                _Point3.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point3.ScreenCoordinates, Offset), _InvertTransformMatrix))
                _Point4.SetPlotCoordinate(Tools.GetTransformPoint(PointF.Add(_Point4.ScreenCoordinates, Offset), _InvertTransformMatrix))
            End If
            ' For a vertex drag this overwrites the shared vertex point directly. CopyFrom raises
            ' no dirty event.
            _DragPoint.CopyFrom(CType(NewPosition, ABPoint))
        End If
    End Sub

    ''' <summary>Draws the ABPoints with the active state defined
    ''' for ABPoint and the polygon with a thick goldenrod pen.</summary>
    ''' <param name="grfx"></param>
    ''' <remarks></remarks>
    Public Sub DrawActiveState(grfx As System.Drawing.Graphics) Implements IABObject.DrawActiveState
        ' Only draw the active state if the ABRectangle is valid
        If IsValid = True Then
            ' The outline needs all four screen coordinates. The vertex markers below check their
            ' own validity.
            If _Point1.IsScreenCoordinateDefined AndAlso _Point2.IsScreenCoordinateDefined AndAlso _
                 _Point3.IsScreenCoordinateDefined AndAlso _Point4.IsScreenCoordinateDefined Then
                ' Draw the polygon outline with a thick pen
                Using LinePen As New Pen(Color.Goldenrod)
                    LinePen.Width = 3
                    grfx.DrawPolygon(LinePen, New PointF() {_Point1.ScreenCoordinates, _Point2.ScreenCoordinates, _
                        _Point3.ScreenCoordinates, _Point4.ScreenCoordinates})
                End Using
            End If
            _Point1.DrawActiveState(grfx)
            _Point2.DrawActiveState(grfx)
            _Point3.DrawActiveState(grfx)
            _Point4.DrawActiveState(grfx)
        End If
    End Sub

    ''' <summary>Draws a blue square at each vertex and the polygon outline with the selection pen.</summary>
    ''' <param name="grfx">Grphics drawing object used as a screen buffer.</param>
    ''' <param name="SelectionPen"></param>
    ''' <remarks></remarks>
    Public Sub DrawSelectionState(grfx As System.Drawing.Graphics, _
                                             SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
        ' Only execute code if the rectangle is valid
        If IsValid = True AndAlso _Point1.IsScreenCoordinateDefined AndAlso _Point2.IsScreenCoordinateDefined AndAlso _
                _Point3.IsScreenCoordinateDefined AndAlso _Point4.IsScreenCoordinateDefined Then
            _Point1.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            _Point2.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            _Point3.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            _Point4.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
            ' Drawn after the squares, so the outline lies on top of them.
            grfx.DrawPolygon(SelectionPen, New PointF() {_Point1.ScreenCoordinates, _Point2.ScreenCoordinates, _
                                                        _Point3.ScreenCoordinates, _Point4.ScreenCoordinates})
        End If
    End Sub

    ''' <summary>If near any sides of the polygon.</summary>
    ''' <param name="Location"></param>
    ''' <param name="Tolerance"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsOn(Location As System.Drawing.PointF, Tolerance As Single) As Boolean Implements IABObject.IsOn
        ' Only the four sides are tested, not the interior. Each side needs screen coordinates at
        ' both ends.
        If _Point1 IsNot Nothing AndAlso _Point1.IsScreenCoordinateDefined = True AndAlso _
           _Point2 IsNot Nothing AndAlso _Point2.IsScreenCoordinateDefined = True AndAlso _
           ABGraphControl.IsLocationOnLine(Location, _Point1.ScreenCoordinates, _Point2.ScreenCoordinates, Tolerance) = True Then
            Return True

        ElseIf _Point2 IsNot Nothing AndAlso _Point2.IsScreenCoordinateDefined = True AndAlso _
               _Point3 IsNot Nothing AndAlso _Point3.IsScreenCoordinateDefined = True AndAlso _
               ABGraphControl.IsLocationOnLine(Location, _Point2.ScreenCoordinates, _Point3.ScreenCoordinates, Tolerance) = True Then
            Return True

        ElseIf _Point3 IsNot Nothing AndAlso _Point3.IsScreenCoordinateDefined = True AndAlso _
               _Point4 IsNot Nothing AndAlso _Point4.IsScreenCoordinateDefined = True AndAlso _
               ABGraphControl.IsLocationOnLine(Location, _Point3.ScreenCoordinates, _Point4.ScreenCoordinates, Tolerance) = True Then
            Return True

        ElseIf _Point1 IsNot Nothing AndAlso _Point1.IsScreenCoordinateDefined = True AndAlso _
               _Point4 IsNot Nothing AndAlso _Point4.IsScreenCoordinateDefined = True AndAlso _
               ABGraphControl.IsLocationOnLine(Location, _Point1.ScreenCoordinates, _Point4.ScreenCoordinates, Tolerance) = True Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>True if all vertexes are within the box.</summary>
    ''' <param name="Rectangle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsWithinBox(Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
        ' All four vertices must lie inside. RectangleF.Contains excludes the right and bottom
        ' edges.
        If IsValid = False OrElse _
           Rectangle.Contains(_Point1.ScreenCoordinates) = False OrElse _
           Rectangle.Contains(_Point2.ScreenCoordinates) = False OrElse _
           Rectangle.Contains(_Point3.ScreenCoordinates) = False OrElse _
           Rectangle.Contains(_Point4.ScreenCoordinates) = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>Returns the first vertex whose screen coordinate is within the snap area.</summary>
    ''' <param name="SnapArea">RectangleF, snap area of points.</param>
    ''' <returns>ABPoint with screen coordinate within the snap area rectangle. Nothing otherwise.</returns>
    ''' <remarks></remarks>
    Public Function GetSnapPoint(SnapArea As RectangleF) As IABObject Implements IABObject.GetSnapPoint
        ' The first vertex in order 1 to 4 that lies inside the area wins.
        If _Point1 IsNot Nothing AndAlso _Point1.IsScreenCoordinateDefined = True AndAlso _
           SnapArea.Contains(_Point1.ScreenCoordinates) = True Then
            Return _Point1
        ElseIf _Point2 IsNot Nothing AndAlso _Point2.IsScreenCoordinateDefined = True AndAlso _
               SnapArea.Contains(_Point2.ScreenCoordinates) = True Then
            Return _Point2
        ElseIf _Point3 IsNot Nothing AndAlso _Point3.IsScreenCoordinateDefined = True AndAlso _
               SnapArea.Contains(_Point3.ScreenCoordinates) = True Then
            Return _Point3
        ElseIf _Point4 IsNot Nothing AndAlso _Point4.IsScreenCoordinateDefined = True AndAlso _
               SnapArea.Contains(_Point4.ScreenCoordinates) = True Then
            Return _Point4
        End If
        Return Nothing
    End Function

    ''' <summary>Returns the bounding box encasing all points of the polygon.</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBoundingBox() As System.Drawing.RectangleF Implements IABObject.GetBoundingBox
        If IsValid = True Then
            ' Uses plot coordinates, not screen ones. Example: vertices (0,0), (10,0), (10,5) and
            ' (0,5) give a box at (0,0) sized 10 by 5.
            Dim MinX As Single = Math.Min(Math.Min(Math.Min(_Point1.PlotX, _Point2.PlotX), _Point3.PlotX), _Point4.PlotX)
            Dim MinY As Single = Math.Min(Math.Min(Math.Min(_Point1.PlotY, _Point2.PlotY), _Point3.PlotY), _Point4.PlotY)
            Dim MaxX As Single = Math.Max(Math.Max(Math.Max(_Point1.PlotX, _Point2.PlotX), _Point3.PlotX), _Point4.PlotX)
            Dim MaxY As Single = Math.Max(Math.Max(Math.Max(_Point1.PlotY, _Point2.PlotY), _Point3.PlotY), _Point4.PlotY)

            Return New System.Drawing.RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
        End If
        Return RectangleF.Empty
    End Function
#End Region

End Class
