Imports System.ComponentModel
Imports System.IO
Imports Ralrilia.ABVerifier
Imports Ralrilia.Controls.LengthTextBox

''' <summary>
''' The document model behind a plot window: points from A/B distances on the primary and secondary
''' plots, and the .abv file written by Save and read back by File > Open.
''' </summary>
Public Class ModelTests

    <Fact>
    Public Sub GridRowsArePlacedFromTheStakeDistance()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = NewPlot(mainForm)
            Dim data As ABSeries = plot.Document.PrimaryPlot.Series(1)
            TypeLength(plot, "txtABDistance1", 120)
            AssertAt(EnterPoint(plot, data, 90, 150), 0, 90)
            AssertAt(EnterPoint(plot, data, 150, 90), 120, 90)

            plot = NewPlot(mainForm)
            data = plot.Document.PrimaryPlot.Series(1)
            TypeLength(plot, "txtABDistance1", 240)
            Dim point As ABPoint = EnterPoint(plot, data, 144, 192)
            AssertAt(point, 86.4, 115.2)
            TabMenu(plot, data, "TabControlSwapABMenuItem")
            AssertAt(point, 153.6, 115.2)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ImpossibleRowIsNotDrawnAndStakeLineRowLiesOnTheLine()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = NewPlot(mainForm)
            Dim data As ABSeries = plot.Document.PrimaryPlot.Series(1)
            TypeLength(plot, "txtABDistance1", 120)
            Dim impossible As ABPoint = EnterPoint(plot, data, 24, 60)
            Dim onLine As ABPoint = EnterPoint(plot, data, 127.3, 7.3)
            plot.RedrawPlot()

            Assert.False(impossible.IsValid)
            Assert.False(impossible.IsScreenCoordinateDefined)
            Assert.True(onLine.IsValid)
            Assert.Equal(127.3, onLine.PlotX, 3)
            Assert.Equal(0.0F, onLine.PlotY)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SecondaryPointsArePlacedFromXTowardY()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = NewPlot(mainForm)
            Dim secondary As ABPlot = SetUpSecondaryPlot(plot)
            Assert.Equal(65.0, secondary.YB, 1)
            ' A primary stake distance that X can't span (400") clears YB; a good one (120") brings it back.
            Dim stakeCm As NumberBox = Member(Of NumberBox)(plot, "txtABDistance2")
            For Each cm As Double In {1016, 304.8}
                Invoke(stakeCm, "OnKeyPress", New KeyPressEventArgs("0"c))
                stakeCm.Text = cm.ToString()
                Invoke(stakeCm, "OnValidating", New CancelEventArgs())
                Assert.Equal(If(cm > 1000, 0.0, 65.0), secondary.YB, 1)
            Next

            Dim point As ABPoint = EnterPoint(plot, secondary.Series(0), 100, 55)
            Dim beforeFlip As PointF = point.PlotCoordinates
            Member(Of ToolStripMenuItem)(mainForm, "mnuToolsFlipHand").PerformClick()
            Dim afterFlip As PointF = point.PlotCoordinates
            Assert.True(IsNear(beforeFlip, 60, 80) OrElse IsNear(afterFlip, 60, 80), String.Format("{0} / {1}", beforeFlip, afterFlip))

            ' Flip Ends moves Y to the other side of the X-A line; the point stays A' from X and B' from Y.
            Member(Of ToolStripMenuItem)(mainForm, "mnuToolsFlipEnds").PerformClick()
            Dim stakeX As PointF = CType(Invoke(plot, "CalculatePointX"), PointF)
            Dim stakeY As PointF = CType(Invoke(plot, "CalculatePointY"), PointF)
            Assert.Equal(100.0, Distance(point.PlotCoordinates, stakeX), 1)
            Assert.Equal(55.0, Distance(point.PlotCoordinates, stakeY), 1)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SavedPlotOpensWithTheSameValues()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ModelTests" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = NewPlot(mainForm)
            Dim secondary As ABPlot = SetUpSecondaryPlot(plot)
            Dim primary As ABPlot = plot.Document.PrimaryPlot
            Dim a As ABPoint = EnterPoint(plot, primary.Series(1), 90, 150)
            Dim b As ABPoint = EnterPoint(plot, primary.Series(1), 150, 90)
            Dim c As ABPoint = EnterPoint(plot, primary.Series(1), 130, 130)
            Dim d As ABPoint = EnterPoint(plot, AddPrimarySeries(plot), 60, 100)
            EnterPoint(plot, secondary.Series(0), 100, 55)
            EditSeries(secondary.Series(0), "S", "SPA")
            EditSeries(primary.Series(1), "P", "STEP")

            ' A point picked away from the series is a free point of the plot's pseudo series.
            Dim free As New ABPoint(primary.PseudoSeries)
            free.SetData(100, 80)
            Dim text As New ABText()
            text.TextPoint = free
            text.TextString = "Pool"
            Dim leader As New ABLeader(a, b, free)
            leader.TextString = "Skimmer"
            For Each drawing As IABObject In New IABObject() {New ABLine(a, b), New ABRectangle(a, b, c, d), New ABCircle(a, c), text, leader,
                                                              New ABLinearDimension(a, c), New ABPerimeterDimension(a, c, True), New ABGrid(a, b, c, d)}
                ' Added and drawn as the graph does when an Insert command completes.
                plot.Document.AddEntity(drawing)
                plot.RedrawPlot()
            Next

            Dim firstFile As String = Path.Combine(folder, "first.abv")
            plot.Document.FilePath = firstFile
            Assert.True(plot.Save())
            plot.Close()
            Invoke(mainForm, "OpenThisFile", firstFile)
            Dim opened As frmABVerifier = CType(mainForm.MdiChildren.Single(), frmABVerifier)

            With opened.Document
                Assert.Equal(3, .PrimaryPlot.Series.Count)
                Assert.Equal("S", .SecondaryPlot.Series(0).Prefix)
                Assert.Equal("SPA", .SecondaryPlot.Series(0).SeriesLayer)
                Assert.Equal("STEP", .PrimaryPlot.Series(1).SeriesLayer)
                Assert.Equal(8, .DrawingObjectList.Count)
                Assert.True(.GridVisible)
            End With
            ' Saved again, the opened plot writes the same values. A free point (pseudo series) is rebuilt from
            ' its distances alone, so the label a copied point carried is left out.
            Dim secondFile As String = Path.Combine(folder, "second.abv")
            opened.Document.FilePath = secondFile
            Assert.True(opened.Save())
            Assert.Equal(SavedValues(firstFile), SavedValues(secondFile))
        Finally
            mainForm.Dispose()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub FileWithFewerBreakPointsFillsThemInOrder()
        Dim file As String = Path.Combine(Path.GetTempPath(), "ModelTests" & Guid.NewGuid().ToString("N") & ".abv")
        IO.File.WriteAllText(file, "<AB_Verifier Version=""2.0""><PrimaryPlot StakeDistance=""120""><Series>" &
                                   "<Point Label=""S1"" Aft=""7"" Ain=""6"" Bft=""12"" Bin=""6"" />" &
                                   "<Point Label=""S2"" Aft=""12"" Ain=""6"" Bft=""7"" Bin=""6"" />" &
                                   "</Series></PrimaryPlot></AB_Verifier>")
        Dim mainForm As frmMain = StartMain()
        Try
            AnswerDialogs(DialogResult.OK, Sub() Invoke(mainForm, "OpenThisFile", file))
            Dim breakPoints As ABSeries = CType(mainForm.MdiChildren.Single(), frmABVerifier).Document.PrimaryPlot.Series(0)
            AssertAt(breakPoints(0), 0, 90)
            AssertAt(breakPoints(1), 120, 90)
            Assert.False(breakPoints(2).IsValid)
        Finally
            mainForm.Dispose()
            IO.File.Delete(file)
        End Try
    End Sub

#Region "Helpers"
    ''' <summary>Types a length in inches into one of the plot window's length boxes and leaves it.</summary>
    Private Shared Sub TypeLength(ByVal plot As frmABVerifier, ByVal boxName As String, ByVal inches As Double)
        Dim box As NumberBox = Member(Of NumberBox)(Member(Of ComboNumberBox)(plot, boxName), "txtInPart")
        Invoke(box, "OnKeyPress", New KeyPressEventArgs("0"c))
        box.Text = inches.ToString()
        Invoke(box, "OnValidating", New CancelEventArgs())
    End Sub

    ''' <summary>
    ''' The secondary plot of the issue: primary stake 120", X-Y 147.73", X to A 200", X to B 160", Y to A 65".
    ''' </summary>
    Private Shared Function SetUpSecondaryPlot(ByVal plot As frmABVerifier) As ABPlot
        TypeLength(plot, "txtABDistance1", 120)
        Member(Of TabControl)(plot, "MainTabControl").SelectedTab = Member(Of TabPage)(plot, "tabSecondaryPlot")
        TypeLength(plot, "txtXYDistance1", 147.73)
        TypeLength(plot, "txtXA1", 200)
        TypeLength(plot, "txtXB1", 160)
        TypeLength(plot, "txtYA1", 65)
        Return plot.Document.SecondaryPlot
    End Function

    ''' <summary>Types a row's A and B (inches) into the new row of the series grid, in feet and inches.</summary>
    Private Shared Function EnterPoint(ByVal plot As frmABVerifier, ByVal series As ABSeries, ByVal a As Double, ByVal b As Double) As ABPoint
        Dim grid As ABGridControl = SeriesGrid(plot, series)
        TypeRow(grid, grid.NewRowIndex, Math.Floor(a / 12).ToString(), (a Mod 12).ToString(), Math.Floor(b / 12).ToString(), (b Mod 12).ToString())
        Return series.Last()
    End Function

    ''' <summary>Clicks an item of the context menu of the series' tab.</summary>
    Private Shared Sub TabMenu(ByVal plot As frmABVerifier, ByVal series As ABSeries, ByVal itemName As String)
        Member(Of ContextMenuStrip)(plot, "TabControlContextMenuStrip").Tag = SeriesGrid(plot, series).Tag
        Member(Of ToolStripMenuItem)(plot, itemName).PerformClick()
    End Sub

    ''' <summary>
    ''' Adds a series to the primary plot and its tab to the window, as the tab menu's Add Series does once
    ''' its series properties dialog (frmSeriesInfo) is answered with OK.
    ''' </summary>
    Private Shared Function AddPrimarySeries(ByVal plot As frmABVerifier) As ABSeries
        Dim series As New ABSeries(plot.Document.PrimaryPlot, 50) With {.SeriesName = "Extra Points", .Removable = True, .Closed = True, .DrawLines = True,
                                                                        .LabelColor = Color.White, .SeriesColor = Color.Red, .SeriesLayer = "PLOT", .StartNumber = 1}
        plot.Document.PrimaryPlot.Series.Add(series)
        Invoke(plot, "AddSeriesTabPage", Member(Of TabControl)(plot, "PrimarySeriesTabControl"), series)
        Return series
    End Function

    ''' <summary>
    ''' Changes a series' prefix and layer, as OK in its series properties dialog (frmSeriesInfo) does, and
    ''' renumbers it as the tab menu's Properties then does.
    ''' </summary>
    Private Shared Sub EditSeries(ByVal series As ABSeries, ByVal prefix As String, ByVal layer As String)
        series.Prefix = prefix
        series.SeriesLayer = layer
        series.ResetPointNumbers()
    End Sub

    Private Shared Function SavedValues(ByVal file As String) As String()
        Return IO.File.ReadAllLines(file).Select(Function(line) Text.RegularExpressions.Regex.Replace(line, "SeriesName=""Pseudo"" PointLabel=""[^""]*""", "SeriesName=""Pseudo""")).ToArray()
    End Function

    Private Shared Sub AssertAt(ByVal point As ABPoint, ByVal x As Double, ByVal y As Double)
        Assert.True(point.IsValid AndAlso IsNear(point.PlotCoordinates, x, y), String.Format("{0} at {1}", point.IsValid, point.PlotCoordinates))
    End Sub

    Private Shared Function IsNear(ByVal point As PointF, ByVal x As Double, ByVal y As Double) As Boolean
        Return Math.Abs(point.X - x) < 0.05 AndAlso Math.Abs(point.Y - y) < 0.05
    End Function

    Private Shared Function Distance(ByVal p As PointF, ByVal q As PointF) As Double
        Return Math.Sqrt((p.X - q.X) ^ 2 + (p.Y - q.Y) ^ 2)
    End Function
#End Region

End Class
