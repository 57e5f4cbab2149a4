Imports System.ComponentModel
Imports Ralrilia.ABVerifier

''' <summary>
''' The plot window (frmABVerifier) as frmMain opens it: plot information with the dealer search and
''' notes, the series grids and their menus, units, and Save As / Open.
''' </summary>
Public Class WindowTests

#Region " Helpers "

    ''' <summary>
    ''' Answers a dialog with its named button, or any other box (an error message) with Cancel, so a
    ''' broken job fails instead of hanging.
    ''' </summary>
    Private Shared Function Press(ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   Dim found As Button = f.Controls.Find(button, True).OfType(Of Button)().FirstOrDefault()
                   If found Is Nothing Then f.DialogResult = DialogResult.Cancel Else found.PerformClick()
               End Sub
    End Function

    ''' <summary>Closes any box that comes up where none is expected (an error message) with Cancel.</summary>
    Private Shared ReadOnly CancelAny As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Cancel

    ''' <summary>Runs an action that should show no dialog.</summary>
    Private Shared Sub NoDialog(ByVal show As Action)
        AnswerDialog(CancelAny, show, True)
    End Sub

    ''' <summary>
    ''' Saves a plot (stake 10'-0") whose primary and secondary Data Points series hold the given A/B
    ''' pairs (inches) and opens it as the recent-files list and the command line do, so the grids
    ''' start with rows.
    ''' </summary>
    Private Shared Function OpenPlot(ByVal mainForm As frmMain, ParamArray ab() As Double) As frmABVerifier
        Dim doc As New ABDocument()
        doc.PrimaryPlot.StakeDistance = 120
        For Each pts As ABSeries In {doc.PrimaryPlot.Series(1), doc.SecondaryPlot.Series(0)}
            For i As Integer = 0 To ab.Length - 1 Step 2
                Dim p As New ABPoint(pts, Nothing)
                p.SetData(ab(i), ab(i + 1))
                pts.Add(p)
            Next
            pts.ResetPointNumbers()
        Next
        Dim path As String = TempPlotPath()
        Assert.True(doc.Save(path))
        NoDialog(Sub() Invoke(mainForm, "OpenThisFile", path))
        IO.File.Delete(path)
        Application.DoEvents()
        Assert.Equal(path, DirectCast(mainForm.ActiveMdiChild, frmABVerifier).FilePath)
        Return DirectCast(mainForm.ActiveMdiChild, frmABVerifier)
    End Function

    Private Shared Function TempPlotPath() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".abv")
    End Function

    ''' <summary>The Data Points grid of the primary plot, shown and focused.</summary>
    Private Shared Function DataPointsGrid(ByVal plot As frmABVerifier) As ABGridControl
        Member(Of TabControl)(plot, "MainTabControl").SelectedTab = Member(Of TabPage)(plot, "tabPrimaryPlot")
        Dim tabs As TabControl = Member(Of TabControl)(plot, "PrimarySeriesTabControl")
        tabs.SelectTab(1)
        Dim grid As ABGridControl = DirectCast(tabs.SelectedTab.Tag, ABGridControl)
        grid.Focus()
        Return grid
    End Function

    ''' <summary>Types a number into the feet part of a feet-inches box and leaves it, as a user does.</summary>
    Private Shared Sub TypeFeet(ByVal box As Control, ByVal text As String)
        Dim feet As TextBox = Member(Of TextBox)(box, "txtFtPart")
        feet.Text = text
        Invoke(feet, "OnKeyPress", New KeyPressEventArgs(text.Last()))
        Invoke(feet, "OnValidating", New CancelEventArgs())
    End Sub

    ''' <summary>
    ''' Selects grid rows, right-clicks the grid and clicks a menu item, answering its dialogs.
    ''' </summary>
    Private Shared Sub GridMenu(ByVal plot As frmABVerifier, ByVal grid As ABGridControl, ByVal item As String, ByVal answer As Action(Of Form), ParamArray rows() As Integer)
        grid.ClearSelection()
        For Each r As Integer In rows
            grid.Rows(r).Selected = True
        Next
        grid.ContextMenuStrip.Show(grid, New Point(5, 5))
        Try
            Assert.True(grid.ContextMenuStrip.Visible, "the grid menu did not open")
            AnswerDialog(answer, Sub() Member(Of ToolStripMenuItem)(plot, item).PerformClick(), True)
        Finally
            grid.ContextMenuStrip.Close()
        End Try
    End Sub

    ''' <summary>Answers a file dialog (Mono's own: file name box, then Save / Open) with a full path.</summary>
    Private Shared Sub AnswerFileDialog(ByVal path As String, ByVal show As Action)
        AnswerDialog(Sub(f)
                         Dim fileName As ComboBox = f.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                         If fileName Is Nothing OrElse f.AcceptButton Is Nothing Then f.DialogResult = DialogResult.Cancel : Exit Sub
                         fileName.Text = path
                         f.AcceptButton.PerformClick()
                     End Sub, show, True)
    End Sub

#End Region

    <Fact>
    Public Sub TypingABInTheDataPointsGridComputesThePoints()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = NewPlot(mainForm)
            TypeFeet(Member(Of Control)(plot, "txtABDistance1"), "10")
            ' The series page the plot opens on is the one shown, not the "+" page behind it.
            Member(Of TabControl)(plot, "MainTabControl").SelectedTab = Member(Of TabPage)(plot, "tabPrimaryPlot")
            Dim tabs As TabControl = Member(Of TabControl)(plot, "PrimarySeriesTabControl")
            Assert.Equal({False, True, False}, tabs.TabPages.Cast(Of TabPage)().Select(Function(p) p.Visible))
            Dim grid As ABGridControl = DataPointsGrid(plot)
            ' Each point is typed into the empty new row. 10'-0" stake: A 7'-6", B 12'-6" lies above
            ' stake A; swapped, above stake B.
            TypeRow(grid, 0, "7", "6", "12", "6")
            TypeRow(grid, 1, "12", "6", "7", "6")
            ' Entering and leaving the new row adds no point.
            grid.CurrentCell = grid.Rows(2).Cells(1)
            grid.CurrentCell = grid.Rows(0).Cells(1)
            Dim pts As ABSeries = plot.Document.PrimaryPlot.Series(1)
            Assert.Equal(3, grid.RowCount)
            Assert.Equal({0.0F, 90.0F, 120.0F, 90.0F}, pts.SelectMany(Function(p) {p.PlotX, p.PlotY}))
            Assert.True(plot.IsDirty)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AnOpenedPlotIsDrawnOnTheScreen()
        Dim mainForm As frmMain = StartMain()
        Try
            ' Each new main window starts further down and right; this one is put fully on the screen.
            mainForm.Location = Point.Empty
            Dim graph As Control = Member(Of Control)(OpenPlot(mainForm, 90, 150, 150, 90), "ABGraph")
            Application.DoEvents()
            Dim area As Rectangle = graph.RectangleToScreen(graph.ClientRectangle)
            Using shot As New Bitmap(area.Width, area.Height)
                Using g As Graphics = Graphics.FromImage(shot)
                    g.CopyFromScreen(area.Location, Point.Empty, area.Size)
                End Using
                Assert.True(Enumerable.Range(0, area.Width).Any(Function(x) Enumerable.Range(0, area.Height).Any(Function(y) shot.GetPixel(x, y).ToArgb() <> Color.Black.ToArgb())), "the graph is all black")
            End Using
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub NotesAreSavedBySaveAsAndOpenedAgain()
        Dim mainForm As frmMain = StartMain()
        Dim path As String = TempPlotPath()
        Try
            Dim plot As frmABVerifier = NewPlot(mainForm)
            AnswerDialog(Sub(f)
                             If TypeOf f Is frmNotes Then Member(Of TextBox)(f, "txtNotes").Text = "Gate on the north side"
                             Press("btnOK")(f)
                         End Sub,
                         Sub() Invoke(Member(Of TextBox)(plot, "txtNotes"), "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
            Assert.True(plot.IsDirty)
            AnswerFileDialog(path, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuFileSaveAs").PerformClick())
            Assert.False(plot.IsDirty)
            plot.Close()

            ' Save As of the new plot put it on the recent-files list.
            Dim mnuFile As ToolStripMenuItem = Member(Of ToolStripMenuItem)(mainForm, "mnuFile")
            mnuFile.ShowDropDown()
            mnuFile.HideDropDown()
            Assert.True(mnuFile.DropDownItems.ContainsKey(path), "not on the recent-files list")

            AnswerFileDialog(path, Sub() Member(Of ToolStripMenuItem)(mainForm, "mnuFileOpen").PerformClick())
            Dim reopened As frmABVerifier = DirectCast(mainForm.ActiveMdiChild, frmABVerifier)
            Assert.NotSame(plot, reopened)
            Assert.Equal("Gate on the north side", reopened.Document.Notes)
            Assert.Equal("Gate on the north side", Member(Of TextBox)(reopened, "txtNotes").Text)
        Finally
            mainForm.Dispose()
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub DealerSearchListsMatchesAndPickingOneFillsTheAddress()
        Dim mainForm As frmMain = StartMain()
        Try
            For Each d As String() In {New String() {"C300", "POOLS BY ACME", "1 LAKE RD"}, New String() {"C301", "ACME POOLS", "2 HILL ST"}, New String() {"C302", "BLUE WATER", "3 BAY AVE"}}
                Dim row As dbCustomersRow = Main.CustomerTable.NewdbCustomersRow()
                row.CUS_CustomerId = d(0) : row.CUS_BillName = d(1) : row.CUS_BillAddress = d(2) : row.CUS_BillCity = "TOWN"
                Main.CustomerTable.AdddbCustomersRow(row)
            Next
            Dim plot As frmABVerifier = NewPlot(mainForm)
            plot.ShowPlotInfo()
            Dim txtCustomer As TextBox = Member(Of TextBox)(plot, "txtCustomer")
            Dim cboCustomers As ComboBox = Member(Of ComboBox)(plot, "cboCustomers")
            txtCustomer.Focus()
            NoDialog(Sub() txtCustomer.Text = "ACME")
            ' Names starting with the text come first.
            Assert.Equal({"ACME POOLS", "POOLS BY ACME"}, cboCustomers.Items.Cast(Of dbCustomersRow)().Select(Function(r) r.CUS_BillName))
            ' Down moves into the list; picking a dealer fills its address.
            Invoke(txtCustomer, "OnKeyDown", New KeyEventArgs(Keys.Down))
            cboCustomers.SelectedIndex = 1
            Invoke(cboCustomers, "OnValidating", New CancelEventArgs())
            Assert.Equal({"POOLS BY ACME", "1 LAKE RD", "TOWN"}, {txtCustomer.Text, Member(Of TextBox)(plot, "txtAddress").Text, Member(Of TextBox)(plot, "txtCity").Text})
            ' A customer id typed in the box is looked up when the box is left.
            NoDialog(Sub() txtCustomer.Text = "C302")
            Invoke(txtCustomer, "OnValidated", EventArgs.Empty)
            Assert.Equal({"BLUE WATER", "3 BAY AVE"}, {txtCustomer.Text, Member(Of TextBox)(plot, "txtAddress").Text})
            ' The lookup leaves the dealer table free for other threads.
            Assert.True(Threading.Tasks.Task.Run(Function()
                                                     Dim free As Boolean = Threading.Monitor.TryEnter(Main.CustomerTable, 0)
                                                     If free Then Threading.Monitor.Exit(Main.CustomerTable)
                                                     Return free
                                                 End Function).Result)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CopiedRowsAreInsertedAndSelectedRowsRemoved()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = OpenPlot(mainForm, 90, 150, 150, 90, 100, 100)
            Dim grid As ABGridControl = DataPointsGrid(plot)
            Dim pts As ABSeries = plot.Document.PrimaryPlot.Series(1)
            Clipboard.Clear()
            GridMenu(plot, grid, "GridControlCopyClipboardMenuItem", CancelAny, 0, 1)
            GridMenu(plot, grid, "GridControlInsertRowsMenuItem", CancelAny, 2)
            Assert.Equal({90.0, 150.0, 90.0, 150.0, 100.0}, pts.Select(Function(p) p.A))
            GridMenu(plot, grid, "GridControlRemoveRowsMenuItem", Sub(f) f.DialogResult = DialogResult.Yes, 0, 1)
            Assert.Equal({90.0, 150.0, 100.0}, pts.Select(Function(p) p.A))
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub InsertRowsWithMoreRowsSelectedThanTheDialogTakesOffersItsMaximum()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = OpenPlot(mainForm, Enumerable.Repeat(100.0, 202).ToArray())
            GridMenu(plot, DataPointsGrid(plot), "GridControlInsertRowsMenuItem", Press("btnInsert"), Enumerable.Range(0, 101).ToArray())
            Assert.Equal(201, plot.Document.PrimaryPlot.Series(1).Count)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SwapABAndConvertToStepSeriesChangeTheDocument()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = OpenPlot(mainForm, 90, 150, 150, 90, 100, 100)
            Dim grid As ABGridControl = DataPointsGrid(plot)
            Dim primary As ABPlot = plot.Document.PrimaryPlot
            Dim pts As ABSeries = primary.Series(1)

            ' Right-click on the series tab, Swap A & B: every point of the series.
            Dim tabs As TabControl = Member(Of TabControl)(plot, "PrimarySeriesTabControl")
            Dim tabRect As Rectangle = tabs.GetTabRect(1)
            Invoke(tabs, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, tabRect.X + 2, tabRect.Y + 2, 0))
            Member(Of ToolStripMenuItem)(plot, "TabControlSwapABMenuItem").PerformClick()
            Member(Of ContextMenuStrip)(plot, "TabControlContextMenuStrip").Close()
            Assert.Equal({150.0, 90.0, 100.0}, pts.Select(Function(p) p.A))

            ' Step series: the rows are copied to a new "Step" series; the source keeps only the ends.
            GridMenu(plot, grid, "GridControlConvertStepSeriesMenuItem", CancelAny, 0, 1, 2)
            Assert.Equal("Step", primary.Series(2).SeriesName)
            Assert.Equal({150.0, 90.0, 100.0}, primary.Series(2).Select(Function(p) p.A))
            Assert.Equal({150.0, 0.0, 100.0}, pts.Select(Function(p) p.A))
            Assert.Same(primary.Series(2), DirectCast(tabs.SelectedTab.Tag, ABGridControl).Series)
            Assert.True(plot.IsDirty)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    ''' <summary>These go through frmSeriesInfo, which holds two colour pickers.</summary>
    <Fact>
    Public Sub AddSeriesTabAndCopyOrMoveRowsToANewSeries()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = OpenPlot(mainForm, 90, 150, 150, 90)
            Dim primary As ABPlot = plot.Document.PrimaryPlot
            Dim tabs As TabControl = Member(Of TabControl)(plot, "PrimarySeriesTabControl")

            ' The "+" tab opens the series dialog; OK adds an empty series on its own, selected tab.
            AnswerDialog(Press("btnOK"), Sub() tabs.SelectedTab = Member(Of TabPage)(plot, "tabAddPrimarySeries"), True)
            Assert.Equal(3, primary.Series.Count)
            Assert.Same(primary.Series(2), DirectCast(tabs.SelectedTab.Tag, ABGridControl).Series)

            ' Copy keeps the source row; move empties it.
            GridMenu(plot, DataPointsGrid(plot), "GridControlCopyNewSeriesMenuItem", Press("btnOK"), 0)
            GridMenu(plot, DataPointsGrid(plot), "GridControlMoveNewSeriesMenuItem", Press("btnOK"), 1)
            Assert.Equal({90.0, 150.0}, {primary.Series(3).Single().A, primary.Series(4).Single().A})
            Assert.Equal({90.0, 0.0}, primary.Series(1).Select(Function(p) p.A))
            Assert.True(plot.IsDirty)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ATypedLengthOverridesTheComputedOneUntilZeroIsTyped()
        Dim mainForm As frmMain = StartMain()
        Try
            ' A 120" x 70" rectangle: the box, measured on the screen, is rounded to the nearest quarter inch.
            Dim plot As frmABVerifier = OpenPlot(mainForm, 90, 150, 150, 90, 200, 160, 160, 200)
            Application.DoEvents()
            Dim length1 As Control = Member(Of Control)(plot, "txtLength1")
            Assert.Equal({120.0, 70.0}, {Member(Of Double)(length1, "Value"), Member(Of Double)(Member(Of Control)(plot, "txtWidth1"), "Value")})
            TypeFeet(length1, "25")
            Assert.True(plot.Document.LengthOverride)
            Assert.Equal(762.0, Member(Of Double)(Member(Of Control)(plot, "txtLength2"), "Value"), 6)
            TypeFeet(length1, "0")
            Assert.False(plot.Document.LengthOverride)
            Assert.Equal(120.0, Member(Of Double)(length1, "Value"))
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub MetricAndBackRebuildsTheGridsAndShowsTheInchBoxes()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = OpenPlot(mainForm, 90, 150)
            Dim grid As ABGridControl = DataPointsGrid(plot)
            Member(Of ToolStripMenuItem)(mainForm, "mnuViewMetric").PerformClick()
            Assert.Equal(228.6, CDbl(grid.Rows(0).Cells(1).Value))
            Member(Of ToolStripMenuItem)(mainForm, "mnuViewFeetInches").PerformClick()
            Assert.Equal({7.0, 6.0, 12.0, 6.0}, Enumerable.Range(1, 4).Select(Function(c) CDbl(grid.Rows(0).Cells(c).Value)))
            For Each name As String In {"splPlotInfo", "splRelationship", "splABDistance", "splXYDistance"}
                Dim spl As SplitContainer = Member(Of SplitContainer)(plot, name)
                Assert.Equal({False, True}, {spl.Panel1Collapsed, spl.Panel2Collapsed})
            Next
        Finally
            mainForm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UpFromTheFirstSecondarySeriesGoesToTheRelationshipPage()
        Dim mainForm As frmMain = StartMain()
        Try
            Dim plot As frmABVerifier = OpenPlot(mainForm, 90, 150)
            Member(Of TabControl)(plot, "MainTabControl").SelectedTab = Member(Of TabPage)(plot, "tabSecondaryPlot")
            Dim tabs As TabControl = Member(Of TabControl)(plot, "SecondarySeriesTabControl")
            tabs.SelectTab(1)
            Dim grid As ABGridControl = DirectCast(tabs.SelectedTab.Tag, ABGridControl)
            grid.Focus()
            grid.CurrentCell = grid.Rows(0).Cells(1)
            Invoke(grid, "ProcessDataGridViewKey", New KeyEventArgs(Keys.Up))
            Assert.Same(Member(Of TabPage)(plot, "tabSecondaryRelationship"), tabs.SelectedTab)
        Finally
            mainForm.Dispose()
        End Try
    End Sub

End Class
