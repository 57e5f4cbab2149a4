Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Ralrilia.ABVerifier

''' <summary>
''' The graph of a File > New plot window, driven with mouse events. Each test types a 120" stake
''' and two break points (A 90", B 150" and A 150", B 90") into the window's boxes and grid.
''' </summary>
Public Class GraphTests

    Private Class Plot
        Public Child As frmABVerifier
        Public Graph As ABGraphControl
        Public Document As ABDocument
        Public Grid As ABGridControl

        ''' <summary>The graph's current plot-to-screen transform.</summary>
        Public Function Transform() As Matrix
            Return Member(Of Matrix)(Graph, "_TransformMatrix").Clone()
        End Function

        ''' <summary>Screen location of a plot point under a transform (by default the current one).</summary>
        Public Function ScreenOf(ByVal p As ABPoint, Optional ByVal m As Matrix = Nothing) As Point
            Dim pts() As PointF = {p.PlotCoordinates}
            If m Is Nothing Then m = Transform()
            m.TransformPoints(pts)
            Return Point.Round(pts(0))
        End Function

        Public Sub Mouse(ByVal name As String, ByVal buttons As MouseButtons, ByVal location As Point)
            Invoke(Graph, name, New MouseEventArgs(buttons, If(name = "OnMouseMove", 0, 1), location.X, location.Y, 0))
        End Sub

        ''' <summary>A left click at a location, after moving the mouse there.</summary>
        Public Sub Click(ByVal location As Point)
            Mouse("OnMouseMove", MouseButtons.None, location)
            Mouse("OnMouseDown", MouseButtons.Left, location)
            Mouse("OnMouseUp", MouseButtons.Left, location)
        End Sub
    End Class

    Private Shared Function OpenPlot(ByVal mainForm As frmMain) As Plot
        Member(Of ToolStripMenuItem)(mainForm, "mnuFileNew").PerformClick()
        Application.DoEvents()
        Dim result As New Plot()
        result.Child = DirectCast(mainForm.MdiChildren(0), frmABVerifier)
        result.Graph = Member(Of ABGraphControl)(result.Child, "ABGraph")
        result.Document = Member(Of ABDocument)(result.Child, "MyDocument")

        ' The stake distance, typed in centimetres
        Dim box As Ralrilia.Controls.LengthTextBox.NumberBox = Member(Of Ralrilia.Controls.LengthTextBox.NumberBox)(result.Child, "txtABDistance2")
        box.Text = "304.8"
        Invoke(box, "OnKeyPress", New KeyPressEventArgs("8"c))
        Invoke(box, "OnValidating", New CancelEventArgs())

        ' A (ft, in) and B (ft, in) typed in the first two rows of the break points grid
        result.Grid = SeriesGrid(result.Child, result.Document.PrimaryPlot.Series(0))
        TypeRow(result.Grid, 0, "7", "6", "12", "6")
        TypeRow(result.Grid, 1, "12", "6", "7", "6")
        Application.DoEvents()
        Return result
    End Function

    <Fact>
    Public Sub FocusingTheGraphDoesNotThrow()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As Plot = OpenPlot(mainForm)
            ' A pressed in the graph, released elsewhere: it counts as up when the graph gets focus back
            Invoke(plot.Graph, "OnKeyDown", New KeyEventArgs(Keys.A))
            Assert.True(Member(Of Boolean)(plot.Graph, "_KeyADown"))
            plot.Child.ActiveControl = plot.Grid
            plot.Child.ActiveControl = plot.Graph
            Assert.Same(plot.Graph, plot.Child.ActiveControl)
            Assert.False(Member(Of Boolean)(plot.Graph, "_KeyADown"))
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    ''' <summary>Two data points (A = B = 72" and 100") typed into the new row of the Data Points grid.</summary>
    Private Shared Function AddTwoDataPoints(ByVal plot As Plot) As ABPoint()
        Dim grid As ABGridControl = SeriesGrid(plot.Child, plot.Document.PrimaryPlot.Series(1))
        TypeRow(grid, grid.NewRowIndex, "6", "0", "6", "0")
        TypeRow(grid, grid.NewRowIndex, "8", "4", "8", "4")
        Return grid.Series.ToArray()
    End Function

    <Fact>
    Public Sub LineAndLinearDimensionAreAddedByTwoClicks()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As Plot = OpenPlot(mainForm)
            Dim points() As ABPoint = AddTwoDataPoints(plot)
            Dim p1 As ABPoint = points(0), p2 As ABPoint = points(1)

            ' Near the two points: the line snaps to them
            Member(Of ToolStripMenuItem)(mainForm, "mnuInsertLine").PerformClick()
            plot.Click(Point.Add(plot.ScreenOf(p1), New Size(2, -2)))
            Assert.Empty(plot.Document.DrawingObjectList)
            plot.Click(Point.Add(plot.ScreenOf(p2), New Size(-3, 1)))
            Dim line As ABLine = Assert.IsType(Of ABLine)(Assert.Single(plot.Document.DrawingObjectList))
            Assert.Same(p1, line.StartPoint)
            Assert.Same(p2, line.EndPoint)

            ' Away from any point: the dimension runs between the plot points under the mouse
            Member(Of ToolStripMenuItem)(mainForm, "mnuInsertLinearDimension").PerformClick()
            Dim m As Matrix = plot.Transform()
            Dim a As Point = Point.Add(plot.ScreenOf(p1), New Size(60, 80))
            Dim b As Point = Point.Add(plot.ScreenOf(p2), New Size(-60, 80))
            plot.Click(a)
            plot.Click(b)
            Dim dimension As ABLinearDimension = Assert.IsType(Of ABLinearDimension)(plot.Document.DrawingObjectList(1))
            Assert.True(dimension.StartPoint.IsOrphanPoint)
            Assert.Equal(a, plot.ScreenOf(dimension.StartPoint, m))
            Assert.Equal(b, plot.ScreenOf(dimension.EndPoint, m))
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PerimeterDimensionEndsOnItsSeriesAndOutlivesADeletedEnd()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As Plot = OpenPlot(mainForm)
            Dim series As ABSeries = plot.Document.PrimaryPlot.Series(1)
            Dim points() As ABPoint = AddTwoDataPoints(plot)
            Dim p1 As ABPoint = points(0), p2 As ABPoint = points(1)

            Member(Of ToolStripMenuItem)(mainForm, "mnuInsertPerimeterDimension").PerformClick()
            Dim otherSeries As ABPoint = plot.Grid.Series(0)
            Dim count As Integer
            ' (a start off the series shows a message box, answered here)
            AnswerDialogs(DialogResult.OK, Sub()
                                               plot.Click(plot.ScreenOf(p1))
                                               ' A click on a point of another series does not end it
                                               plot.Click(plot.ScreenOf(otherSeries))
                                               count = plot.Document.DrawingObjectList.Count
                                               plot.Click(plot.ScreenOf(p2))
                                           End Sub)
            Assert.Equal(0, count)
            Dim perimeter As ABPerimeterDimension = Assert.IsType(Of ABPerimeterDimension)(Assert.Single(plot.Document.DrawingObjectList))
            Assert.Same(p2, perimeter.EndPoint)

            ' The end point's row removed as Remove Rows does it; a click in picking mode still works
            Dim location As Point = Point.Add(plot.ScreenOf(plot.Grid.Series(0)), New Size(10, 40))
            series.Remove(p2)
            p2.SetOrphanPoint()
            plot.Document.SetDocumentDirty(True)
            Member(Of ToolStripButton)(mainForm, "btnPickMode").PerformClick()
            plot.Click(location)
            Assert.Null(plot.Graph.ActiveObject)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal display As IntPtr, ByVal keysym As IntPtr) As Byte
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal keycode As Integer, ByVal isPress As Boolean, ByVal delay As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    ''' <summary>
    ''' Presses or releases Shift on the X display, as a user does (Mono's Control.ModifierKeys follows the key
    ''' events the program gets), and waits until the program has it.
    ''' </summary>
    Private Shared Sub HoldShift(ByVal down As Boolean)
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        XTestFakeKeyEvent(display, XKeysymToKeycode(display, New IntPtr(&HFFE1)), down, IntPtr.Zero)
        XCloseDisplay(display)
        Dim until As Date = Date.Now.AddSeconds(5)
        Do While (Control.ModifierKeys = Keys.Shift) <> down AndAlso Date.Now < until
            Application.DoEvents()
        Loop
        Assert.Equal(down, Control.ModifierKeys = Keys.Shift)
    End Sub

    <Fact>
    Public Sub BoxSelectionSelectsThePointsInside()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As Plot = OpenPlot(mainForm)
            Dim points() As ABPoint = AddTwoDataPoints(plot)
            Dim p1 As ABPoint = points(0), p2 As ABPoint = points(1)

            ' Dragged from below right to above left of the first point
            Dim location As Point = plot.ScreenOf(p1)
            plot.Mouse("OnMouseDown", MouseButtons.Left, Point.Add(location, New Size(30, 30)))
            plot.Mouse("OnMouseMove", MouseButtons.Left, Point.Add(location, New Size(5, 5)))
            plot.Mouse("OnMouseMove", MouseButtons.Left, Point.Add(location, New Size(-30, -30)))
            plot.Mouse("OnMouseUp", MouseButtons.Left, Point.Add(location, New Size(-30, -30)))

            Assert.Contains(p1, plot.Graph.SelectedObjects)
            Assert.DoesNotContain(p2, plot.Graph.SelectedObjects)

            ' With Shift held, a box over both adds the second and not the first again
            Dim box As Rectangle = Rectangle.Union(New Rectangle(plot.ScreenOf(p1), Size.Empty), New Rectangle(plot.ScreenOf(p2), Size.Empty))
            box.Inflate(30, 30)
            HoldShift(True)
            Try
                plot.Mouse("OnMouseDown", MouseButtons.Left, box.Location)
                plot.Mouse("OnMouseMove", MouseButtons.Left, Point.Add(box.Location, New Size(5, 5)))
                plot.Mouse("OnMouseMove", MouseButtons.Left, Point.Add(box.Location, box.Size))
                plot.Mouse("OnMouseUp", MouseButtons.Left, Point.Add(box.Location, box.Size))
            Finally
                HoldShift(False)
            End Try
            Assert.Equal({p1, p2}, plot.Graph.SelectedObjects.OfType(Of ABPoint)().OrderBy(Function(p) p.Label))
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DraggingAPointChangesItsABInTheGrid()
        Dim mainForm As frmMain = StartMain()
        Dim allowDragPoint As Boolean = Global.Ralrilia.ABVerifier.My.MySettings.Default.AllowDragPoint
        Try
            Dim plot As Plot = OpenPlot(mainForm)
            Dim p1 As ABPoint = plot.Grid.Series(0)
            Dim start As Point = plot.ScreenOf(p1)
            Dim target As Point = Point.Add(start, New Size(40, 30))
            Dim drag As Action = Sub()
                                     plot.Mouse("OnMouseDown", MouseButtons.Left, start)
                                     plot.Mouse("OnMouseMove", MouseButtons.Left, Point.Add(start, New Size(1, 0)))
                                     plot.Mouse("OnMouseMove", MouseButtons.Left, Point.Add(start, New Size(20, 15)))
                                     plot.Mouse("OnMouseMove", MouseButtons.Left, target)
                                     plot.Mouse("OnMouseUp", MouseButtons.Left, target)
                                 End Sub

            ' Not while the preferences forbid it
            Global.Ralrilia.ABVerifier.My.MySettings.Default.AllowDragPoint = False
            drag()
            Assert.Equal(90.0, p1.A)
            Assert.Equal(150.0, p1.B)

            Global.Ralrilia.ABVerifier.My.MySettings.Default.AllowDragPoint = True
            Dim m As Matrix = plot.Transform()
            drag()
            Assert.Equal(target, plot.ScreenOf(p1, m))
            Assert.NotEqual(90.0, p1.A)
            Assert.NotEqual(150.0, p1.B)
            Assert.Equal(p1.Aft, CDbl(plot.Grid.Rows(0).Cells(1).Value))
            Assert.Equal(p1.Ain, CDbl(plot.Grid.Rows(0).Cells(2).Value))
            Assert.Equal(p1.Bft, CDbl(plot.Grid.Rows(0).Cells(3).Value))
            Assert.Equal(p1.Bin, CDbl(plot.Grid.Rows(0).Cells(4).Value))
        Finally
            Global.Ralrilia.ABVerifier.My.MySettings.Default.AllowDragPoint = allowDragPoint
            mainForm.Dispose()
        End Try
    End Sub

End Class
