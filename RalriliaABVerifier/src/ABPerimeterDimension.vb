' Represents a dimension annotation measured along a polyline of series points between two chosen
' points, with a movable text label inherited from ABTextBase. The two endpoints are ordered by
' their index in the series. The direction flag picks either the run between them or the
' complementary run that passes the series end and wraps round to its start.
' CalculateScreenCoordinates must fill screen positions for the points on that run before hit
' testing and drawing, since IsOn skips points without screen coordinates and the path builders
' read ScreenCoordinates directly. Two shared path builders produce the same traversal in screen
' or plot coordinates and also return the summed point-to-point length.
Option Strict On

Imports System.Drawing.Drawing2D

''' <summary>
''' Holds only references to the two endpoint ABPoint objects and looks up their indices on every
''' call, so the covered span follows the series' current contents and order.
''' </summary>
Friend Class ABPerimeterDimension
    Inherits ABTextBase
    Implements IABObject

    ''' <summary>
    ''' Captured from the start point at construction and used by IsOn, while the Series property
    ''' and the other methods read StartPoint.Series instead.
    ''' </summary>
    Private _Series As ABSeries
    Private _StartPoint As ABPoint
    Private _EndPoint As ABPoint
    ''' <summary>
    ''' True selects the points from the lower to the higher endpoint index. False selects the rest
    ''' of the loop, from the higher index to the last point and then from the first point up to the
    ''' lower index.
    ''' </summary>
    Private _Direction As Boolean
    ''' <summary>
    ''' Computed label text set from outside through DimensionTextString; TextString falls back to
    ''' it when no user text is set.
    ''' </summary>
    Private _DimensionTextString As String

    ''' <summary>
    ''' Takes every style value from the application settings.
    ''' </summary>
    Public Sub New( _
        ByVal StartPoint As ABPoint, _
        ByVal EndPoint As ABPoint, _
        ByVal Direction As Boolean _
        )
        Me.New( _
            StartPoint, EndPoint, Direction, False, _
            New Font(My.Settings.DefaultPerimeterDimensionFontName, My.Settings.DefaultPerimeterDimensionFontSize, My.Settings.DefaultPerimeterDimensionFontStyle), _
            My.Settings.DefaultPerimeterDimensionFontColor, _
            My.Settings.DefaultPerimeterDimensionBorderColor, _
            My.Settings.DefaultPerimeterDimensionBackgroundColor, _
            My.Settings.DefaultPerimeterDimensionLineColor, _
            My.Settings.DefaultPerimeterDimensionDashStyle, _
            My.Settings.DefaultPerimeterDimensionLineThickness _
        ) 'IsFixedTextLocation defaults to False
    End Sub

    ''' <summary>
    ''' Same settings defaults as the simpler overload, but lets the caller decide whether the label
    ''' keeps its position.
    ''' </summary>
    Public Sub New( _
        ByVal StartPoint As ABPoint, _
        ByVal EndPoint As ABPoint, _
        ByVal Direction As Boolean, _
        ByVal IsFixedTextLocation As Boolean _
        )
        Me.New(StartPoint, EndPoint, Direction, IsFixedTextLocation, _
            New Font(My.Settings.DefaultPerimeterDimensionFontName, My.Settings.DefaultPerimeterDimensionFontSize, My.Settings.DefaultPerimeterDimensionFontStyle), _
            My.Settings.DefaultPerimeterDimensionFontColor, _
            My.Settings.DefaultPerimeterDimensionBorderColor, _
            My.Settings.DefaultPerimeterDimensionBackgroundColor, _
            My.Settings.DefaultPerimeterDimensionLineColor, _
            My.Settings.DefaultPerimeterDimensionDashStyle, _
            My.Settings.DefaultPerimeterDimensionLineThickness _
        )
    End Sub

    ''' <summary>
    ''' Main constructor; both shorter overloads forward here.
    ''' </summary>
    Public Sub New( _
        ByVal StartPoint As ABPoint, _
        ByVal EndPoint As ABPoint, _
        ByVal Direction As Boolean, _
        ByVal IsFixedTextLocation As Boolean, _
        ByVal TextFont As Font, _
        ByVal TextColor As Color, _
        ByVal BorderColor As Color, _
        ByVal BackgroundColor As Color, _
        ByVal LineColor As Color, _
        ByVal DashStyle As DashStyle, _
        ByVal Thickness As Single _
        )

        ' The base constructor receives only the fixed-location flag, and every other style field
        ' is assigned below.
        MyBase.New(IsFixedTextLocation)

        ' The series comes from the start point only, and an endpoint whose IndexOf in that series
        ' is negative makes screen calculation, hit testing and path building stop early.
        _Series = StartPoint.Series
        _StartPoint = StartPoint
        _EndPoint = EndPoint
        _Direction = Direction
        _StringFormat = StringFormat.GenericDefault
        _TextColor = TextColor
        _BorderColor = BorderColor
        _BackgroundColor = BackgroundColor
        _LineColor = LineColor
        _DashStyle = DashStyle
        _Thickness = Thickness

        ' A Nothing font falls back to a new font built from the settings defaults, so this
        ' constructor never leaves _TextFont as Nothing.
        If TextFont Is Nothing Then
            _TextFont = New Font(My.Settings.DefaultPerimeterDimensionFontName, My.Settings.DefaultPerimeterDimensionFontSize, My.Settings.DefaultPerimeterDimensionFontStyle)
        Else
            _TextFont = TextFont
        End If

        ' Perimeter dimensions carry no arrows; together with the setters below that discard their
        ' value, the arrow styles keep their inherited values.
        _HasArrowAttributes = False
    End Sub

    ''' <summary>
    ''' The setter ignores the value, so assigning a style has no effect and the getter keeps
    ''' returning the base field.
    ''' </summary>
    Public Overrides Property StartArrowStyle() As ABArrowBase.ArrowStyle
        Get
            Return _StartArrowStyle
        End Get
        Set(ByVal value As ABArrowBase.ArrowStyle)
            'Do not allow the user to change this attribute
        End Set
    End Property

    Public Overrides Property EndArrowStyle() As ABArrowBase.ArrowStyle
        Get
            Return _EndArrowStyle
        End Get
        Set(ByVal value As ABArrowBase.ArrowStyle)
            'Do not allow the user to change this attribute
        End Set
    End Property

    ''' <summary>
    ''' An empty or Nothing user string yields the computed dimension text, so clearing the user
    ''' text restores the automatic label, while any non-empty string overrides it.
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

    ''' <summary>
    ''' Reads through the start point on each call, unlike the _Series field captured in the
    ''' constructor.
    ''' </summary>
    Public ReadOnly Property Series() As ABSeries
        Get
            Return _StartPoint.Series
        End Get
    End Property

    Public ReadOnly Property Direction() As Boolean
        Get
            Return _Direction
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IABObject.Name
        Get
            Return "Perimeter Dimension"
        End Get
    End Property

    ''' <summary>
    ''' The dimension counts as valid only when both endpoints exist, are valid and are not orphan
    ''' points. Both drawing methods check this first and draw nothing otherwise.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IABObject.IsValid
        Get
            If _StartPoint Is Nothing OrElse _EndPoint Is Nothing OrElse _
               Not (_StartPoint.IsValid AndAlso _EndPoint.IsValid) OrElse _
               (_StartPoint.IsOrphanPoint OrElse _EndPoint.IsOrphanPoint) Then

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

    ''' <summary>
    ''' Depends on the label's text point alone, not on the endpoints or the points between them.
    ''' </summary>
    Public ReadOnly Property IsScreenCoordinateDefined() As Boolean Implements IABObject.IsScreenCoordinateDefined
        Get
            Return _TextPoint.IsScreenCoordinateDefined
        End Get
    End Property

    ''' <summary>
    ''' Computes screen positions only for the points the perimeter covers, skipping invalid points
    ''' and points already computed, then recomputes the label point when one exists.
    ''' </summary>
    Public Sub CalculateScreenCoordinates(ByVal TransformMatrix As System.Drawing.Drawing2D.Matrix) Implements IABObject.CalculateScreenCoordinates

        Dim s As ABSeries = _StartPoint.Series
        Dim si As Integer = s.IndexOf(_StartPoint)
        Dim ei As Integer = s.IndexOf(_EndPoint)
        ' If either endpoint is missing from the series, the method ends with nothing computed,
        ' including the text point.
        If si < 0 OrElse ei < 0 Then
            Exit Sub
        End If
        ' Swapping makes endpoint order irrelevant; for example, endpoints at indices 4 and 1 give
        ' si = 1 and ei = 4 in both directions.
        If ei < si Then
            Dim tempindex As Integer = si
            si = ei
            ei = tempindex
        End If

        'If the perimeter is following the points then all points from si to ei must be calculated.
        'If the perimeter is going backwards from the points then all points except those from si to ei
        ' must be calculated.
        Dim i As Integer
        If _Direction = True Then

            For i = si To ei
                Dim p As ABPoint = s(i)

                If p.IsValid AndAlso p.IsScreenCoordinateDefined = False Then
                    p.CalculateScreenCoordinates(TransformMatrix)
                End If
            Next i
        Else
            Dim p As ABPoint = s(ei)
            Dim e As ABPoint

            ' First part of the backward run, from the higher endpoint to the last point; with 6
            ' points and si = 1, ei = 4 this covers indices 4 and 5.
            For i = ei To s.Count - 1
                e = s(i)

                If e.IsValid AndAlso e.IsScreenCoordinateDefined = False Then
                    e.CalculateScreenCoordinates(TransformMatrix)
                End If
            Next i

            ' Second part wraps to the start, indices 0 through si (0 and 1 in the same example),
            ' so both endpoints are included.
            For i = 0 To si
                p = s(i)

                If p.IsValid AndAlso p.IsScreenCoordinateDefined = False Then
                    p.CalculateScreenCoordinates(TransformMatrix)
                End If
            Next
        End If

        'Is the text location point calculated yet
        If _TextPoint IsNot Nothing Then
            ' Unlike the series points, the label point is recomputed on every call regardless of
            ' IsScreenCoordinateDefined.
            _TextPoint.CalculateScreenCoordinates(TransformMatrix)
        End If

    End Sub

    ''' <summary>
    ''' Only the label can be dragged. A location inside its laid-out text area returns the text
    ''' point itself, and anywhere else, including on the perimeter line, returns Nothing.
    ''' </summary>
    Public Function GetDragPoint(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As IABObject Implements IABObject.GetDragPoint
        If _TextLayoutArea.Contains(Location) Then
            Return _TextPoint
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' NewPosition must be an ABPoint because DirectCast throws otherwise. Its position is copied
    ''' into the existing text point rather than replacing it, and the label is then marked as fixed
    ''' so it keeps the dragged place.
    ''' </summary>
    Public Sub SetDragPointTo(ByVal NewPosition As IABObject) Implements IABObject.SetDragPointTo
        If _TextPoint IsNot Nothing Then
            _TextPoint.CopyFrom(DirectCast(NewPosition, ABPoint))
            _IsFixedTextLocation = True
        End If
    End Sub

    ''' <summary>
    ''' Draws the covered run as a 2-wide yellow path, then each endpoint's own active state, then
    ''' the label; the distance returned by the path builder is not used here.
    ''' </summary>
    Public Sub DrawActiveState(ByVal grfx As Graphics) Implements IABObject.DrawActiveState
        If Not IsValid Then
            Exit Sub
        End If

        Dim Distance As Double = 0
        ' The path is Nothing when an endpoint is not found in the series; then only the line is
        ' skipped, and the endpoints and label are still drawn.
        Using PerimeterPath As GraphicsPath = GetPerimeterPath_ScreenCoordinates(_StartPoint, _EndPoint, _Direction, Distance)
            If PerimeterPath Is Nothing = False Then
                Using ActiveStatePen As New Pen(Color.Yellow, 2)
                    grfx.DrawPath(ActiveStatePen, PerimeterPath)
                End Using
            End If
        End Using

        _StartPoint.DrawActiveState(grfx)
        _EndPoint.DrawActiveState(grfx)

        DrawTextActiveState(grfx)

    End Sub

    Public Sub DrawSelectionState(ByVal grfx As Graphics, ByVal SelectionPen As System.Drawing.Pen) Implements IABObject.DrawSelectionState
        If Not IsValid Then
            Exit Sub
        End If

        ' Endpoints are marked with blue squares 6 larger than the configured data point size.
        _StartPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)
        _EndPoint.DrawSquareDot(grfx, Brushes.Blue, My.Settings.DataPointSize + 6)

        Dim Distance As Double = 0
        Using PerimeterPath As GraphicsPath = GetPerimeterPath_ScreenCoordinates(_StartPoint, _EndPoint, _Direction, Distance)
            If PerimeterPath Is Nothing = False Then
                ' The caller's selection pen is cloned so that setting the width to this
                ' dimension's thickness leaves the shared pen unchanged, and Using disposes the
                ' clone.
                Using PerimeterPen As Pen = DirectCast(SelectionPen.Clone(), Pen)
                    PerimeterPen.Width = _Thickness
                    grfx.DrawPath(PerimeterPen, PerimeterPath)
                End Using
            End If
        End Using

        DrawTextSelectionState(grfx)

    End Sub

    ''' <summary>
    ''' Hit test in screen coordinates: the label area is checked first, then each segment between
    ''' consecutive valid points of the covered run, using the same index ordering and direction as
    ''' the path builders. Invalid points are skipped, so a segment joins the valid points on either
    ''' side of them, and a segment whose far point has no screen coordinate is not tested.
    ''' </summary>
    Public Function IsOn(ByVal Location As System.Drawing.PointF, ByVal Tolerance As Single) As Boolean Implements IABObject.IsOn

        ' Is the location on the dimension text
        If _TextLayoutArea.Contains(Location) Then
            Return True
        End If

        'If the perimeter is following the points then all points
        'from Start_Point_Index to End_Point_Index must be processed.
        'If the perimeter is going backwards from the points then all points
        'except those from Start_Point_Index to End_Point_Index must be processed.

        Dim StartIndex As Integer = _Series.IndexOf(_StartPoint)
        Dim EndIndex As Integer = _Series.IndexOf(_EndPoint)
        Dim TempIndex As Integer

        ' An endpoint missing from the series returns the function's default value, False.
        If StartIndex < 0 OrElse EndIndex < 0 Then
            Exit Function
        End If
        If EndIndex < StartIndex Then
            TempIndex = StartIndex
            StartIndex = EndIndex
            EndIndex = TempIndex
        End If

        Dim i As Integer, j As Integer

        If _Direction = True Then

            For i = StartIndex To EndIndex - 1
                Dim p1 As ABPoint = _Series(i)
                If p1.IsValid AndAlso p1.IsScreenCoordinateDefined Then
                    Dim p2 As ABPoint
                    For j = i + 1 To EndIndex
                        p2 = _Series(j)
                        If p2.IsValid Then
                            If p2.IsScreenCoordinateDefined = False Then
                                'No need to process any more points 
                                Exit For
                            End If

                            If ABGraphControl.IsLocationOnLine(Location, p1.ScreenCoordinates, p2.ScreenCoordinates, Tolerance) = True Then
                                Return True
                            End If
                            ' Only the nearest valid successor forms a segment with p1, hit or
                            ' not; later pairs are reached through the outer loop.
                            Exit For
                        End If
                    Next
                End If
            Next
        Else
            Dim p1 As ABPoint
            Dim p2 As ABPoint

            ' Tail of the backward run: segments from the higher endpoint to the last point,
            ' stopping one index short because each point pairs with a later one.
            For i = EndIndex To _Series.Count - 2
                p1 = _Series(i)
                If p1.IsValid AndAlso p1.IsScreenCoordinateDefined Then
                    For j = i + 1 To _Series.Count - 1
                        p2 = _Series(j)
                        If p2.IsValid Then
                            If p2.IsScreenCoordinateDefined = False Then
                                'No need to process any more points 
                                Exit For
                            End If

                            If ABGraphControl.IsLocationOnLine(Location, p1.ScreenCoordinates, p2.ScreenCoordinates, Tolerance) = True Then
                                Return True
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next

            Dim p2_index As Integer
            ' Index -1 stands for the closing segment from the last valid point of the series to
            ' the first valid point at or before StartIndex. Indices 0 to StartIndex - 1 then
            ' cover the segments up to the lower endpoint. With 6 points and StartIndex 1 this
            ' tests 5→0 and then 0→1.
            For i = -1 To StartIndex - 1
                p2 = Nothing
                If i = -1 Then
                    'Find last valid point
                    For p2_index = _Series.Count - 1 To 0 Step -1
                        If _Series(p2_index).IsValid Then
                            p2 = _Series(p2_index)
                            Exit For
                        End If
                    Next
                    ' A series with no valid point has no closing segment to test, so the
                    ' wrap-around loop ends.
                    If p2 Is Nothing Then
                        Exit For
                    End If
                Else
                    p2 = _Series(i)
                End If

                ' Here p2 is the earlier point and p1 the later one, the reverse of the roles in
                ' the tail loop.
                If p2.IsValid AndAlso p2.IsScreenCoordinateDefined Then
                    For j = i + 1 To StartIndex
                        p1 = _Series(j)
                        If p1.IsValid Then
                            If p1.IsScreenCoordinateDefined = False Then
                                'No need to process any more points 
                                Exit For
                            End If

                            If ABGraphControl.IsLocationOnLine(Location, p2.ScreenCoordinates, p1.ScreenCoordinates, Tolerance) = True Then
                                Return True
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Box selection succeeds when both endpoints lie inside the rectangle, or when the label point
    ''' does; the points between the endpoints are not checked.
    ''' </summary>
    Public Function IsWithinBox(ByVal Rectangle As System.Drawing.RectangleF) As Boolean Implements IABObject.IsWithinBox
        If _StartPoint IsNot Nothing AndAlso _StartPoint.IsScreenCoordinateDefined AndAlso _
           _EndPoint IsNot Nothing AndAlso _EndPoint.IsScreenCoordinateDefined Then

            If Rectangle.Contains(_StartPoint.ScreenCoordinates) AndAlso _
               Rectangle.Contains(_EndPoint.ScreenCoordinates) Then

                Return True
            End If
        End If

        'Is the dimension text point screen coordinate defined and within the box
        If _TextPoint IsNot Nothing AndAlso _TextPoint.IsScreenCoordinateDefined Then
            If Rectangle.Contains(_TextPoint.ScreenCoordinates) = True Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Perimeter dimensions offer no snap point.
    ''' </summary>
    Public Function GetSnapPoint(ByVal SnapArea As System.Drawing.RectangleF) As IABObject Implements IABObject.GetSnapPoint
        Return Nothing
    End Function

    Public Function GetBoundingBox() As System.Drawing.RectangleF Implements IABObject.GetBoundingBox
        'Create the bounding box around the text point to easy to do snap and drag
        'point tracking around this text point.
        '   NOTE: The screen coordinate is not calculated yet so the actual text dimensions and location
        '         can not be used at this time
        If _TextPoint Is Nothing Then
            Return RectangleF.Empty
        End If

        ' Width 20 and height 5 are in the same plot units as PlotX and PlotY and do not grow with
        ' the text.
        Return New RectangleF(_TextPoint.PlotX, _TextPoint.PlotY, 20, 5)
    End Function

    ''' <summary>
    ''' Builds the covered run as line segments in screen coordinates and returns its length through
    ''' Distance, summed with GetDistanceTo between consecutive valid points. It returns Nothing
    ''' when either endpoint is not in the start point's series, and the callers in this class
    ''' dispose the returned path with Using.
    ''' </summary>
    Public Overloads Shared Function GetPerimeterPath_ScreenCoordinates( _
            ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint, _
            ByVal Direction As Boolean, ByRef Distance As Double) As GraphicsPath

        Dim s As ABSeries = StartPoint.Series
        Dim si As Integer = s.IndexOf(StartPoint)
        Dim ei As Integer = s.IndexOf(EndPoint)
        If si < 0 OrElse ei < 0 Then
            Return Nothing
        End If
        If ei < si Then
            Dim tempindex As Integer = si
            si = ei
            ei = tempindex
        End If

        ' Distance is reset only after the index check, so a Nothing result leaves the caller's
        ' value as it was.
        Distance = 0

        Dim gp As New GraphicsPath()
        Dim i As Integer, ip1 As ABPoint
        ' Forward with si = 1 and ei = 4 adds 1→2, 2→3 and 3→4. Equal indices add no segment, and
        ' Distance stays 0.
        If Direction = True Then
            ip1 = s(si)
            For i = si + 1 To ei
                Dim ip2 As ABPoint = s(i)
                If ip2.IsValid Then
                    gp.AddLine(ip1.ScreenCoordinates, ip2.ScreenCoordinates)
                    ' Invalid points are skipped without advancing ip1, so the next valid point
                    ' joins the last valid one directly and the gap counts as one straight
                    ' distance.
                    Distance += s(i).GetDistanceTo(ip1)
                    ip1 = ip2
                End If
            Next
        Else
            ' Backward with 6 points, si = 1 and ei = 4 adds 4→5, 5→0 and 0→1, where 5→0 closes
            ' the loop. When si equals ei, the path goes round the whole series back to that
            ' point.
            ip1 = s(ei)
            For i = ei + 1 To s.Count - 1
                Dim ip2 As ABPoint = s(i)
                If ip2.IsValid Then
                    gp.AddLine(ip1.ScreenCoordinates, ip2.ScreenCoordinates)
                    Distance += s(i).GetDistanceTo(ip1)
                    ip1 = ip2
                End If
            Next
            For i = 0 To si
                Dim ip2 As ABPoint = s(i)
                If ip2.IsValid Then
                    gp.AddLine(ip1.ScreenCoordinates, ip2.ScreenCoordinates)
                    Distance += s(i).GetDistanceTo(ip1)
                    ip1 = ip2
                End If
            Next
        End If
        Return gp
    End Function

    ''' <summary>
    ''' Same traversal, skipping and Distance rules as the screen version, but the lines use
    ''' PlotCoordinates, so no prior CalculateScreenCoordinates call is needed.
    ''' </summary>
    Public Overloads Shared Function GetPerimeterPath_PlotCoordinates( _
            ByVal StartPoint As ABPoint, ByVal EndPoint As ABPoint, _
            ByVal Direction As Boolean, ByRef Distance As Double) As GraphicsPath

        Dim s As ABSeries = StartPoint.Series
        Dim si As Integer = s.IndexOf(StartPoint)
        Dim ei As Integer = s.IndexOf(EndPoint)
        If si < 0 OrElse ei < 0 Then
            Return Nothing
        End If
        If ei < si Then
            Dim tempindex As Integer = si
            si = ei
            ei = tempindex
        End If

        Distance = 0

        Dim gp As New GraphicsPath()
        Dim i As Integer, ip1 As ABPoint
        If Direction = True Then
            ip1 = s(si)
            For i = si + 1 To ei
                Dim ip2 As ABPoint = s(i)
                If ip2.IsValid Then
                    gp.AddLine(ip1.PlotCoordinates, ip2.PlotCoordinates)
                    ' Distance comes from GetDistanceTo exactly as in the screen version, so both
                    ' builders report the same length for the same endpoints and direction.
                    Distance += s(i).GetDistanceTo(ip1)
                    ip1 = ip2
                End If
            Next
        Else
            ip1 = s(ei)
            For i = ei + 1 To s.Count - 1
                Dim ip2 As ABPoint = s(i)
                If ip2.IsValid Then
                    gp.AddLine(ip1.PlotCoordinates, ip2.PlotCoordinates)
                    Distance += s(i).GetDistanceTo(ip1)
                    ip1 = ip2
                End If
            Next
            For i = 0 To si
                Dim ip2 As ABPoint = s(i)
                If ip2.IsValid Then
                    gp.AddLine(ip1.PlotCoordinates, ip2.PlotCoordinates)
                    Distance += s(i).GetDistanceTo(ip1)
                    ip1 = ip2
                End If
            Next
        End If
        Return gp
    End Function

End Class
