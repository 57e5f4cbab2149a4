' Handles clicks on the primary and secondary series tab controls, the tab context menu that acts
' on a whole series, and the grid context menu that acts on selected rows. A right-click on a tab
' stores that TabPage in the tab menu's Tag. The grid menu's Opening handler copies the grid's Tag
' into its own Tag. Each menu item handler reads the TabPage back from its owner strip's Tag and
' reaches the ABGridControl through TabPage.Tag, so the tab page and grid must point at each
' other. Edits to points are wrapped in MyDocument.BeginInit/EndInit, with EndInit in a Finally
' block, and then SetDocumentDirty is called. The Insert Rows item's Tag carries clipboard data
' parsed during Opening over to its Click handler.
#Region " Imports "


#End Region

Partial Friend NotInheritable Class frmABVerifier
    Inherits Form

#Region " Controls "

#End Region

#Region " Properties "

#End Region

#Region " Mouse Events "

    ''' <summary>
    ''' A left click on the tab that is already selected moves focus to that tab's grid. A left
    ''' click on any other tab is left to the TabControl's own selection change. A right click
    ''' selects the tab under the cursor if it hosts a grid, then opens the tab menu for it. Other
    ''' mouse buttons are ignored.
    ''' </summary>
    Private Sub SeriesTabControl_MouseClick( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.MouseEventArgs) _
            Handles PrimarySeriesTabControl.MouseClick, SecondarySeriesTabControl.MouseClick

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left

                ' Determine which tab was clicked.
                Dim TabControl As TabControl = DirectCast(sender, TabControl)
                ' MouseClick gives only a location, so the clicked tab is found by testing each
                ' tab's header rectangle. If the click misses every header, nothing happens.
                For iTab As Integer = 0 To TabControl.TabCount - 1
                    If TabControl.GetTabRect(iTab).Contains(e.Location) Then
                        Dim TabPage As TabPage = TabControl.TabPages(iTab)

                        ' If we didn't click the already selected tab, don't process it.
                        If TabPage IsNot TabControl.SelectedTab Then
                            ' A click on a different tab has already been turned into a selection
                            ' change by the TabControl, so no extra focus handling is done here.
                            Exit For
                        End If

                        ' Give focus to the selected grid when tab is clicked.
                        If TypeOf TabPage.Tag Is ABGridControl Then
                            ' Both Select and Focus are called on the grid held in the page's Tag.
                            ' Pages whose Tag is not an ABGridControl get no focus change.
                            DirectCast(TabPage.Tag, ABGridControl).Select()
                            DirectCast(TabPage.Tag, ABGridControl).Focus()
                        End If

                        Exit For
                    End If
                Next

            Case Windows.Forms.MouseButtons.Right

                ' Determine which tab was clicked and display context menu for that series.
                Dim TabControl As TabControl = DirectCast(sender, TabControl)
                For iTab As Integer = 0 To TabControl.TabCount - 1
                    If TabControl.GetTabRect(iTab).Contains(e.Location) Then
                        Dim TabPage As TabPage = TabControl.TabPages(iTab)

                        If TabPage IsNot TabControl.SelectedTab Then
                            ' A tab with no grid is not selected and gets no menu. The menu
                            ' handlers cast TabPage.Tag to ABGridControl and would fail on such a
                            ' page.
                            If TypeOf TabPage.Tag IsNot ABGridControl Then
                                Exit For
                            End If
                            ' The tab is selected before the menu appears, so the series the menu
                            ' acts on is also the one on screen.
                            TabControl.SelectTab(iTab)
                        End If

                        ' This repeats the grid check for the case where the clicked tab was
                        ' already selected and skipped the block above.
                        If TypeOf TabPage.Tag IsNot ABGridControl Then
                            Exit For
                        End If

                        ' The Opening handler and every tab menu Click handler DirectCast this Tag
                        ' back to a TabPage. It must be set before Show is called.
                        TabControlContextMenuStrip.Tag = TabPage
                        TabControlContextMenuStrip.Show(TabControl, e.Location)

                        Exit For
                    End If
                Next

        End Select

    End Sub

#End Region

#Region " Tab Control Menu Items "

    ''' <summary>
    ''' Fills the menu from the series of the right-clicked tab each time it opens, so text and
    ''' state always match the current series. It depends on the Tag set in
    ''' SeriesTabControl_MouseClick.
    ''' </summary>
    Private Sub TabControlContextMenuStrip_Opening( _
                ByVal sender As Object, _
                ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles TabControlContextMenuStrip.Opening

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim GridControl As ABGridControl

        ContextMenuStrip = DirectCast(sender, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)

        TabControlSeriesNameTextBox.Text = GridControl.Series.SeriesName
        ' Remove is offered only for series marked Removable. The new series created by the add,
        ' copy and move handlers all set Removable to True.
        TabControlRemoveSeriesMenuItem.Enabled = GridControl.Series.Removable
        TabControlRemoveSeriesMenuItem.Text = _
                String.Format("Remove `{0}` Series", GridControl.Series.SeriesName)
        TabControlSwapABMenuItem.Text = _
                CStr(IIf(GridControl.Series.Plot.IsPrimaryPlot, "Swap A && B", "Swap X && Y"))
        TabControlVisibleMenuItem.Checked = GridControl.Series.Visible

    End Sub

    ''' <summary>
    ''' Creates a series with fixed defaults and lets the user edit it in frmSeriesInfo. Only on OK
    ''' is it added to the plot and given a tab. On Cancel the series is simply dropped, because
    ''' nothing else refers to it yet.
    ''' </summary>
    Private Sub TabControlAddSeriesMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles TabControlAddSeriesMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim TabControl As TabControl
        Dim Plot As ABPlot
        Dim Series As ABSeries
        Dim SeriesInfoDialog As frmSeriesInfo

        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        TabControl = DirectCast(TabPage.Parent, TabControl)
        Plot = DirectCast(TabPage.Tag, ABGridControl).Series.Plot

        Series = New ABSeries(Plot, 50)
        With Series
            .SeriesName = "Extra Points"
            .IsBreakSeries = False
            .IsPoolSeries = False
            .Closed = True
            .DrawLines = True
            .Removable = True
            .LabelColor = Color.White
            .SeriesColor = Color.Red
            .SeriesLayer = "PLOT"
            .StartNumber = 1
        End With

        SeriesInfoDialog = New frmSeriesInfo(Series)
        If SeriesInfoDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Plot.Series.Add(Series)
            ' AddSeriesTabPage builds the page for the new series. The grid events detached in the
            ' remove handler are expected to be attached there.
            AddSeriesTabPage(TabControl, Series)
            ' Index TabCount - 2 selects the second-to-last page. That is the new series' page
            ' only when exactly one page follows it. The copy and move handlers use the same
            ' index.
            TabControl.SelectTab(TabControl.TabCount - 2)
            ' The flag passed to SetDocumentDirty varies across these handlers. False is passed
            ' here and for name, layer and label changes. True is passed after point data,
            ' visibility, removal or redraw changes.
            MyDocument.SetDocumentDirty(False)
        End If
        SeriesInfoDialog.Dispose()

    End Sub

    ''' <summary>
    ''' After a confirmation whose default button is No, this detaches the grid's events, orphans
    ''' every point, clears orphaned points from the graph selection, removes the series from its
    ''' plot and removes its tab. Any exception is shown in a message box, and the steps already
    ''' done stay done.
    ''' </summary>
    Private Sub TabControlRemoveSeriesMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles TabControlRemoveSeriesMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim TabControl As TabControl
        Dim GridControl As ABGridControl
        Dim Series As ABSeries
        Dim Plot As ABPlot
        Dim Point As ABPoint

        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        TabControl = DirectCast(TabPage.Parent, TabControl)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)
        Series = GridControl.Series
        Plot = Series.Plot

        If (MessageBox.Show( _
                    String.Format( _
                            "Are you certain that you want to remove the '{0}' series from the {1}?", _
                            Series.SeriesName, Plot.PlotName), _
                    My.Application.Info.Title, _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button2)) = Windows.Forms.DialogResult.Yes Then

            Try
                ' Disconnect from grid control events.
                RemoveHandler GridControl.PointSelectionChanged, AddressOf GridControl_PointSelectionChanged
                RemoveHandler GridControl.GotoPreviousControl, AddressOf GridControl_GotoPreviousControl
                RemoveHandler GridControl.GotoNextControl, AddressOf GridControl_GotoNextControl
                RemoveHandler GridControl.AddNewSeries, AddressOf GridControl_AddNewSeries

                Try
                    ' BeginInit/EndInit bracket the batch of point changes. Because EndInit sits
                    ' in the Finally block, the calls stay paired even if orphaning a point
                    ' throws.
                    MyDocument.BeginInit()

                    ' The easiest way to orphan the points is to call SetEmpty or SetOrphanPoint.
                    For Each Point In Series
                        Point.SetOrphanPoint()
                    Next

                    ' Orphan points do not get unselected because they don't actually exist in the graph.
                    ' Therefore we will have to manually remove any orphan points from the selected objects list.
                    If ABGraph.SelectedObjects.Count > 0 Then
                        ' Matching items are gathered into a separate list and removed in a second
                        ' pass, so SelectedObjects is not modified while it is being enumerated.
                        Dim OrphanPoints As New List(Of IABObject)(ABGraph.SelectedObjects.Count)
                        Dim obj As IABObject
                        For Each obj In ABGraph.SelectedObjects
                            If TypeOf obj Is ABPoint AndAlso DirectCast(obj, ABPoint).IsOrphanPoint Then
                                OrphanPoints.Add(obj)
                            End If
                        Next
                        If OrphanPoints.Count > 0 Then
                            Dim obj2 As IABObject
                            For Each obj2 In OrphanPoints
                                ABGraph.SelectedObjects.Remove(obj2)
                            Next
                        End If
                    End If

                    ' In case the active object is an orphan point, unselect it.
                    If TypeOf ABGraph.ActiveObject Is ABPoint AndAlso DirectCast(ABGraph.ActiveObject, ABPoint).IsOrphanPoint Then
                        ' The active object is checked on its own because it need not be in
                        ' SelectedObjects.
                        ABGraph.SetActiveObject(Nothing)
                    End If
                Finally
                    MyDocument.EndInit(False)
                End Try

                ' Remove the series from the plot.
                Plot.Series.Remove(Series)

                ' Remove tab page.
                TabControl.SelectTab(TabControl.SelectedIndex - 1)
                ' The line above moves the selection to the preceding tab before this page is
                ' removed, so the removed page is never the selected one when it leaves the
                ' control.
                TabControl.TabPages.Remove(TabPage)
                MyDocument.SetDocumentDirty(True)

            Catch ex As Exception
                ' A failure at any step shows the exception message. The steps already completed
                ' are not rolled back.
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Calls SwapData on every point of the right-clicked tab's series inside one BeginInit/EndInit
    ''' pair. It then refreshes the grid so the swapped values appear there.
    ''' </summary>
    Private Sub TabControlSwapABMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles TabControlSwapABMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim GridControl As ABGridControl
        Dim Series As ABSeries

        Try
            MyDocument.BeginInit()

            ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
            TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
            GridControl = DirectCast(TabPage.Tag, ABGridControl)
            Series = GridControl.Series
            For Each Point As ABPoint In Series
                Point.SwapData()
            Next
            ' The values change inside the point objects rather than through the grid, so the grid
            ' has to be refreshed to show them.
            GridControl.Refresh()

            MyDocument.SetDocumentDirty(True)

        Finally
            MyDocument.EndInit(True)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the series' Visible flag. When the series becomes hidden, its points are also
    ''' removed from the graph selection and from the active object. Making the series visible again
    ''' needs no cleanup. The document is marked dirty either way.
    ''' </summary>
    Private Sub TabControlVisibleMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles TabControlVisibleMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim TabControl As TabControl
        Dim GridControl As ABGridControl
        Dim Series As ABSeries

        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        TabControl = DirectCast(TabPage.Parent, TabControl)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)
        Series = GridControl.Series
        Series.Visible = Not Series.Visible

        If Not Series.Visible Then
            Try
                MyDocument.BeginInit()

                ' Hidden points do not get unselected because they don't actually show in the graph.
                ' Therefore we will have to manually remove any hidden points from the selected objects list.
                If ABGraph.SelectedObjects.Count > 0 Then
                    Dim HiddenPoints As New List(Of IABObject)(ABGraph.SelectedObjects.Count)
                    Dim obj As IABObject
                    For Each obj In ABGraph.SelectedObjects
                        ' Points are matched to the series by reference. For example, a selected
                        ' point from another series with the same name is kept.
                        If TypeOf obj Is ABPoint AndAlso DirectCast(obj, ABPoint).Series Is Series Then
                            HiddenPoints.Add(obj)
                        End If
                    Next
                    If HiddenPoints.Count > 0 Then
                        Dim obj2 As IABObject
                        For Each obj2 In HiddenPoints
                            ABGraph.SelectedObjects.Remove(obj2)
                        Next
                    End If
                End If

                ' In case the active object is a hidden point, unselect it.
                If TypeOf ABGraph.ActiveObject Is ABPoint AndAlso DirectCast(ABGraph.ActiveObject, ABPoint).Series Is Series Then
                    ABGraph.SetActiveObject(Nothing)
                End If

            Finally
                MyDocument.EndInit(False)
            End Try
        End If

        MyDocument.SetDocumentDirty(True)

    End Sub

    ''' <summary>
    ''' frmSeriesInfo edits the series object in place. Its change flags tell which follow-up work
    ''' is needed. Several flags can be set at once, so each is checked separately, and
    ''' SetDocumentDirty may be called more than once.
    ''' </summary>
    Private Sub TabControlPropertiesMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles TabControlPropertiesMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim Series As ABSeries
        Dim SeriesInfoDialog As frmSeriesInfo

        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        Series = DirectCast(TabPage.Tag, ABGridControl).Series

        SeriesInfoDialog = New frmSeriesInfo(Series)
        If SeriesInfoDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            If SeriesInfoDialog.NameChanged Then
                ' The tab caption shows the series name, so it must be updated whenever the name
                ' changes.
                TabPage.Text = Series.SeriesName
                MyDocument.SetDocumentDirty(False)
            End If

            If SeriesInfoDialog.LayerChanged Then
                MyDocument.SetDocumentDirty(False)
            End If

            If SeriesInfoDialog.LabelChanged Then
                ' A label change renumbers every point first. The grid is then refreshed so the
                ' new numbers are shown.
                Series.ResetPointNumbers()
                DirectCast(TabPage.Tag, ABGridControl).Refresh()
                MyDocument.SetDocumentDirty(False)
            End If

            If SeriesInfoDialog.RedrawRequired Then
                MyDocument.SetDocumentDirty(True)
            End If
        End If
        SeriesInfoDialog.Dispose()

    End Sub

#End Region

#Region " Grid Control Menu Items "

    ''' <summary>
    ''' Cancels the menu unless a grid is the active control. It turns every selected cell into a
    ''' selected row, so that SelectedRows and GetListOfSelectedPoints see the same selection. It
    ''' then enables items by selection size and series type, and checks the clipboard for rows to
    ''' paste.
    ''' </summary>
    Private Sub GridControlContextMenuStrip_Opening( _
                ByVal sender As Object, _
                ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles GridControlContextMenuStrip.Opening

        ' If General right-mouse action, exit.
        If Not TypeOf Me.ActiveControl Is ABGridControl Then
            e.Cancel = True
            Exit Sub
        End If

        Try
            ' Be sure to use the current selection (prev selection just gets saved when ctx menu opens)
            ' so that the containing grid is aware of what this menu will do when used that way.
            Dim GridControl As ABGridControl = DirectCast(ActiveControl, ABGridControl)
            For Each cell As DataGridViewCell In GridControl.SelectedCells
                ' For example, if cells in rows 2 and 5 are selected, rows 2 and 5 become selected
                ' and SelectedPointCount is 2.
                GridControl.Rows(cell.RowIndex).Selected = True
            Next

            Dim series As ABSeries = GridControl.Series
            Dim SelectedPointCount As Integer = GridControl.SelectedRows.Count

            GridControlInsertRowsMenuItem.Text = "Insert Rows"
            ' The item is reset on every opening. Tag = Nothing tells the Click handler to use the
            ' insert-rows dialog, unless clipboard data found below replaces it.
            GridControlInsertRowsMenuItem.Tag = Nothing
            GridControlInsertRowsMenuItem.Enabled = Not series.IsBreakSeries

            GridControlRemoveRowsMenuItem.Enabled = ( _
                            Not series.IsBreakSeries AndAlso _
                            SelectedPointCount > 0)
            GridControlCopyClipboardMenuItem.Enabled = SelectedPointCount > 0
            GridControlCopyNewSeriesMenuItem.Enabled = SelectedPointCount > 0
            GridControlMoveNewSeriesMenuItem.Enabled = SelectedPointCount > 0
            ' Break series allow no insert, remove or convert. Conversion also needs at least
            ' three selected rows, so for example two rows leave it disabled.
            GridControlConvertStepSeriesMenuItem.Enabled = ( _
                            Not series.IsBreakSeries AndAlso _
                            SelectedPointCount >= 3)
            GridControlSwapABMenuItem.Text = _
                            CStr(IIf(series.Plot.IsPrimaryPlot, "Swap A && B", "Swap X && Y"))

            If Not series.IsBreakSeries Then
                Dim IsPasteFormat As Boolean = False
                ' GetDataObject can return Nothing. An empty DataObject stands in for it so the
                ' format checks below need no null test.
                Dim clipObj As IDataObject = If(Clipboard.GetDataObject(), New DataObject())

                ' This string must equal GetType(AbPointClipboardList).FullName, which is the
                ' format name the copy handler writes. Otherwise rows copied in this program are
                ' not found here.
                If clipObj.GetDataPresent("Ralrilia.ABVerifier.AbPointClipboardList", False) Then
                    GridControlInsertRowsMenuItem.Text = "Insert Copied Rows"
                    GridControlInsertRowsMenuItem.Tag = clipObj.GetData("Ralrilia.ABVerifier.AbPointClipboardList", False)

                ElseIf clipObj.GetDataPresent(DataFormats.Text, False) Then
                    For Each clipFormat In clipObj.GetFormats
                        If clipFormat.StartsWith("Biff") Then
                            IsPasteFormat = True
                            Exit For
                        End If
                    Next

                    If IsPasteFormat Then
                        ' Rows are split on line feeds only. The carriage return left at the end
                        ' of each row's last cell is accepted by Double.TryParse as trailing white
                        ' space. The empty string after a final newline is skipped below.
                        Dim rowStrings() As String = Clipboard.GetText.Split(vbLf)
                        Dim clipBdList As New AbPointClipboardList(rowStrings.Length)
                        Dim BiffCellQuantity As Integer = 0
                        For Each rowString In rowStrings
                            If Not String.IsNullOrEmpty(rowString) Then

                                Dim cellStrings() As String = rowString.Split(vbTab)

                                ' Every row must have the same cell count as the first non-empty
                                ' row. At the first mismatch, parsing stops and the rows already
                                ' parsed are kept. For example, rows of 4, 4 and 2 cells keep two
                                ' entries.
                                If BiffCellQuantity <> 0 AndAlso cellStrings.Length <> BiffCellQuantity Then Exit For
                                BiffCellQuantity = cellStrings.Length

                                ' Four cells map in order to Aft, Ain, Bft and Bin. Any cell that
                                ' fails to parse stops parsing. A row width other than 4 or 2 adds
                                ' nothing, so a paste made entirely of 3-cell rows leaves the list
                                ' empty.
                                If cellStrings.Length = 4 Then
                                    Dim Aft, Ain, Bft, Bin As Double
                                    If Not Double.TryParse(cellStrings(0), Aft) _
                                            OrElse Not Double.TryParse(cellStrings(1), Ain) _
                                            OrElse Not Double.TryParse(cellStrings(2), Bft) _
                                            OrElse Not Double.TryParse(cellStrings(3), Bin) _
                                            Then
                                        Exit For
                                    Else
                                        clipBdList.Add(New ABPointClipboard(Aft, Ain, Bft, Bin))
                                    End If

                                ElseIf cellStrings.Length = 2 Then
                                    Dim XPrimeInches, YPrimeInches As Double
                                    If Not Double.TryParse(cellStrings(0), XPrimeInches) _
                                            OrElse Not Double.TryParse(cellStrings(1), YPrimeInches) _
                                            Then
                                        Exit For
                                    Else
                                        ' The two values fill the second and fourth constructor
                                        ' arguments, with zeros in the first and third. Under
                                        ' metric units each is divided by 2.54, so 5.08 becomes
                                        ' 2.0.
                                        If MyDocument.UnitSystem = Main.UnitSystems.Metric Then
                                            clipBdList.Add(New ABPointClipboard(0, XPrimeInches / 2.54, 0, YPrimeInches / 2.54))
                                        Else
                                            clipBdList.Add(New ABPointClipboard(0, XPrimeInches, 0, YPrimeInches))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' If nothing parsed, the item keeps its plain text and a Nothing Tag, so a
                        ' click falls back to the dialog.
                        If clipBdList.Count > 0 Then
                            GridControlInsertRowsMenuItem.Text = "Insert Copied Rows"
                            GridControlInsertRowsMenuItem.Tag = clipBdList
                        End If
                    End If
                End If
            End If

            ' The Click handlers cast this Tag to TabPage, so each grid's Tag must hold its own
            ' TabPage.
            GridControlContextMenuStrip.Tag = GridControl.Tag

        Catch ex As Exception
            ' If some error occurs during the opening event, we need to cancel immediately
            ' so that the ctx menu does not show to the user.
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' If the item's Tag is Nothing, this inserts blank points through frmInsertRows. Otherwise it
    ''' pastes the AbPointClipboardList stored in the Tag by the Opening handler. Either path ends
    ''' by syncing the graph's active object to the grid's current row and marking the document
    ''' dirty.
    ''' </summary>
    Private Sub GridControlInsertRowsMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles GridControlInsertRowsMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim GridControl As ABGridControl
        Dim SelectedPoints As List(Of ABPoint)
        Dim Series As ABSeries

        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)
        SelectedPoints = GetListOfSelectedPoints(GridControl)
        Series = GridControl.Series

        If GridControlInsertRowsMenuItem.Tag Is Nothing Then
            ' The dialog path does nothing unless the series has points and at least one row is
            ' selected.
            If Series.Count > 0 AndAlso SelectedPoints.Count > 0 Then

                Dim InsertRowsDialog As New frmInsertRows

                ' Prepare the dialog items and show it.
                For Each Point As ABPoint In GridControl.Series
                    InsertRowsDialog.cboPoints.Items.Add(Point)
                Next
                ' The default row count is the selection size, capped at the control's Maximum.
                ' For example, 7 selected rows with a Maximum of 5 gives 5. The first selected
                ' point is preselected as the anchor.
                InsertRowsDialog.txtNumberOfRows.Value = Math.Min(SelectedPoints.Count, InsertRowsDialog.txtNumberOfRows.Maximum)
                InsertRowsDialog.cboPoints.SelectedItem = SelectedPoints(0)

                If InsertRowsDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    ' No need to add a point after the last point.
                    If InsertRowsDialog.cboPoints.SelectedIndex = InsertRowsDialog.cboPoints.Items.Count - 1 _
                            AndAlso InsertRowsDialog.optAfter.Checked Then
                        ' Choosing "after" on the last point returns without inserting anything or
                        ' marking the document dirty.
                        InsertRowsDialog.Dispose()
                        Exit Sub
                    End If

                    Try
                        MyDocument.BeginInit()
                        GridControl.BeginInit()

                        Dim NewPoints As New List(Of ABPoint)(Convert.ToInt32(InsertRowsDialog.txtNumberOfRows.Value))

                        For i As Integer = 1 To Convert.ToInt32(InsertRowsDialog.txtNumberOfRows.Value)
                            NewPoints.Add(New ABPoint(Series, Nothing))
                        Next
                        ' The insert index is the anchor's index plus 1 for "after". For example,
                        ' an anchor at index 3 inserts at 4 when "after" is chosen and at 3
                        ' otherwise, so the new points come before the anchor.
                        Series.InsertRange( _
                                Series.IndexOf(DirectCast(InsertRowsDialog.cboPoints.SelectedItem, ABPoint)) + _
                                        CInt(IIf(InsertRowsDialog.optAfter.Checked, 1, 0)), _
                                NewPoints)
                        ' Inserting shifts the following points, so the whole series is
                        ' renumbered.
                        Series.ResetPointNumbers()

                    Finally
                        MyDocument.EndInit(False)
                        GridControl.EndInit(True)
                        ' The grid has just been reloaded by EndInit. The graph's active object is
                        ' set from the grid's current row, or cleared when there is no current
                        ' cell.
                        If GridControl.CurrentCell Is Nothing Then
                            ABGraph.SetActiveObject(Nothing)
                        Else
                            ABGraph.SetActiveObject( _
                                DirectCast(GridControl.Rows(GridControl.CurrentCellAddress.Y).DataBoundItem, ABPoint))
                        End If
                        MyDocument.SetDocumentDirty(True)
                    End Try

                End If
                InsertRowsDialog.Dispose()
            End If

        Else
            ' Copied rows.
            Try
                MyDocument.BeginInit()
                GridControl.BeginInit()

                Dim clipBdList As AbPointClipboardList = _
                                DirectCast(GridControlInsertRowsMenuItem.Tag, AbPointClipboardList)

                ' If selected point count is equal to the copied point count, just paste it over exisitng points.
                If SelectedPoints.Count = clipBdList.Count AndAlso SelectedPoints.Count > 1 Then

                    ' Points are overwritten in order only when the selection and the copied list
                    ' have the same size and that size is more than one. For example, 3 selected
                    ' with 3 copied overwrites; 1 selected with 1 copied takes the insert path
                    ' below.
                    For i As Integer = 0 To SelectedPoints.Count - 1
                        Dim Point As ABPoint = SelectedPoints(i)
                        Dim clip As ABPointClipboard = clipBdList(i)
                        Point.SetData(clip.Aft, clip.Ain, clip.Bft, clip.Bin)
                    Next

                Else
                    ' Define new list of points.
                    Dim NewPointList As New List(Of ABPoint)(clipBdList.Count)
                    For Each clip As ABPointClipboard In clipBdList
                        Dim NewPoint As New ABPoint(Series, Nothing)
                        NewPoint.SetData(clip.Aft, clip.Ain, clip.Bft, clip.Bin)
                        NewPointList.Add(NewPoint)
                    Next

                    ' Insert all the new points at the position of the first point in the selection.
                    If SelectedPoints.Count > 0 Then
                        ' New points go in at the first selected point's index, which places them
                        ' before it. With no selection they are appended to the end.
                        Series.InsertRange( _
                                Series.IndexOf(SelectedPoints(0)), _
                                NewPointList)
                    Else
                        Series.AddRange(NewPointList)
                    End If
                    Series.ResetPointNumbers()

                End If
            Finally
                MyDocument.EndInit(False)
                GridControl.EndInit(True)
                If GridControl.CurrentCell Is Nothing Then
                    ABGraph.SetActiveObject(Nothing)
                Else
                    ABGraph.SetActiveObject( _
                        DirectCast(GridControl.Rows(GridControl.CurrentCellAddress.Y).DataBoundItem, ABPoint))
                End If
                MyDocument.SetDocumentDirty(True)

                ' The clipboard is cleared after every paste, so the same rows insert only once.
                ' This also discards spreadsheet text the user had copied, and the next opening
                ' shows plain Insert Rows.
                Clipboard.Clear()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, each selected point is removed from its series, orphaned and dropped
    ''' from the graph selection. The series is then renumbered, and the active object is taken from
    ''' the grid's current row.
    ''' </summary>
    Private Sub GridControlRemoveRowsMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles GridControlRemoveRowsMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim GridControl As ABGridControl
        Dim SelectedPoints As List(Of ABPoint)

        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)
        SelectedPoints = GetListOfSelectedPoints(GridControl)

        If SelectedPoints.Count > 0 _
                AndAlso ( _
                    MessageBox.Show( _
                            String.Format("Are you certain that you want to delete {0} row(s)?", SelectedPoints.Count), _
                            My.Application.Info.Title, _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Warning, _
                            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes _
                        ) _
                        Then

            Try
                MyDocument.BeginInit()
                GridControl.BeginInit()

                Dim series As ABSeries = GridControl.Series

                For Each point As ABPoint In SelectedPoints
                    series.Remove(point)
                    point.SetOrphanPoint()
                    ' In case the removed point is on the selected objects list, unselect it.
                    If ABGraph.SelectedObjects.Contains(point) Then
                        ABGraph.SelectedObjects.Remove(point)
                    End If
                Next
                series.ResetPointNumbers()

            Finally
                MyDocument.EndInit(False)
                GridControl.EndInit(True)
                If GridControl.CurrentCell Is Nothing Then
                    ABGraph.SetActiveObject(Nothing)
                Else
                    ABGraph.SetActiveObject( _
                        DirectCast(GridControl.Rows(GridControl.CurrentCellAddress.Y).DataBoundItem, ABPoint))
                End If
                MyDocument.SetDocumentDirty(True)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Takes a snapshot of each selected point as an ABPointClipboard and places the list on the
    ''' clipboard under the type's full name. That is the name the Opening handler checks for.
    ''' </summary>
    Private Sub GridControlCopyClipboardMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles GridControlCopyClipboardMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim GridControl As ABGridControl
        Dim SelectedPoints As List(Of ABPoint)
        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)
        SelectedPoints = GetListOfSelectedPoints(GridControl)

        If SelectedPoints.Count > 0 Then
            Try
                Dim clipBdList As New AbPointClipboardList(SelectedPoints.Count)
                For Each point As ABPoint In SelectedPoints
                    clipBdList.Add(New ABPointClipboard(point))
                Next
                ' Passing False means the data is not kept on the clipboard after the application
                ' exits.
                Clipboard.SetDataObject(New DataObject(GetType(AbPointClipboardList).FullName, clipBdList), False)

            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds a series that takes Closed, DrawLines and Prefix from the source. Its StartNumber is
    ''' the first selected point's Number. If the user accepts frmSeriesInfo, copies of the selected
    ''' points are added to it and a tab is created. The source series is left unchanged.
    ''' </summary>
    Private Sub GridControlCopyNewSeriesMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles GridControlCopyNewSeriesMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim TabControl As TabControl
        Dim GridControl As ABGridControl
        Dim SelectedPoints As List(Of ABPoint)
        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        TabControl = DirectCast(TabPage.Parent, TabControl)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)
        SelectedPoints = GetListOfSelectedPoints(GridControl)

        If SelectedPoints.Count > 0 Then
            Try
                MyDocument.BeginInit()
                ' _IsInitialized stays False for the whole operation. The Finally block restores
                ' it even on error or Cancel.
                _IsInitialized = False

                Dim series As ABSeries = GridControl.Series
                Dim plot As ABPlot = series.Plot
                Dim newSeries As New ABSeries(plot, SelectedPoints.Count + 10)

                With newSeries
                    .SeriesName = "Extra Points"
                    .IsBreakSeries = False
                    .IsPoolSeries = False
                    .Closed = series.Closed
                    .DrawLines = series.DrawLines
                    .Removable = True
                    .LabelColor = Color.White
                    .SeriesColor = Color.Red
                    .SeriesLayer = "PLOT"
                    .Prefix = series.Prefix
                    .StartNumber = SelectedPoints(0).Number
                End With

                Dim SeriesInfoDialog As New frmSeriesInfo(newSeries)

                If SeriesInfoDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    For Each point As ABPoint In SelectedPoints
                        Dim NewPoint As New ABPoint(newSeries, point.Label)
                        ' Each copy is constructed with the source point's label and then filled
                        ' through CopyFrom.
                        NewPoint.CopyFrom(point)
                        newSeries.Add(NewPoint)
                    Next

                    If series.IsBreakSeries Then
                        ' Only points copied from a break series are renumbered. Copies from other
                        ' series keep the numbers CopyFrom gave them.
                        newSeries.ResetPointNumbers()
                    End If

                    plot.Series.Add(newSeries)
                    AddSeriesTabPage(TabControl, newSeries)
                    TabControl.SelectTab(TabControl.TabCount - 2)
                End If
                SeriesInfoDialog.Dispose()

            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                _IsInitialized = True
                MyDocument.EndInit(False)
                ' This runs in Finally, so the document is marked dirty even when the dialog is
                ' cancelled and nothing was added.
                MyDocument.SetDocumentDirty(True)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Works like the copy handler, but each source point is emptied with SetEmpty after it is
    ''' copied. The source rows stay in place as empty points instead of being removed.
    ''' </summary>
    Private Sub GridControlMoveNewSeriesMenuItem_Click( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles GridControlMoveNewSeriesMenuItem.Click

        Dim ContextMenuStrip As ContextMenuStrip
        Dim TabPage As TabPage
        Dim TabControl As TabControl
        Dim GridControl As ABGridControl
        Dim SelectedPoints As List(Of ABPoint)
        ContextMenuStrip = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip)
        TabPage = DirectCast(ContextMenuStrip.Tag, TabPage)
        TabControl = DirectCast(TabPage.Parent, TabControl)
        GridControl = DirectCast(TabPage.Tag, ABGridControl)
        SelectedPoints = GetListOfSelectedPoints(GridControl)

        If SelectedPoints.Count > 0 Then
            Try
                MyDocument.BeginInit()
                _IsInitialized = False

                Dim series As ABSeries = GridControl.Series
                Dim plot As ABPlot = series.Plot
                Dim newSeries As New ABSeries(plot, SelectedPoints.Count + 10)

                With newSeries
                    .SeriesName = "Extra Points"
                    .IsBreakSeries = False
                    .IsPoolSeries = False
                    .Closed = series.Closed
                    .DrawLines = series.DrawLines
                    .Removable = True
                    .LabelColor = Color.White
                    .SeriesColor = Color.Red
                    .SeriesLayer = "PLOT"
                    .Prefix = series.Prefix
                    .StartNumber = SelectedPoints(0).Number
                End With

                Dim SeriesInfoDialog As New frmSeriesInfo(newSeries)

                If SeriesInfoDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    For Each point As ABPoint In SelectedPoints
                        Dim NewPoint As New ABPoint(newSeries, point.Label)
                        NewPoint.CopyFrom(point)
                        newSeries.Add(NewPoint)
                        ' The source point is emptied only after its copy has been added to the
                        ' new series, so its data is read before it is cleared.
                        point.SetEmpty()
                    Next

                    If series.IsBreakSeries Then
                        newSeries.ResetPointNumbers()
                    End If

                    plot.Series.Add(newSeries)
                    AddSeriesTabPage(TabControl, newSeries)
                    TabControl.SelectTab(TabControl.TabCount - 2)
                End If
                SeriesInfoDialog.Dispose()

            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' As in the copy handler, the flag, EndInit and the dirty mark are all handled in
                ' Finally, so they run after an error or a Cancel as well.
                _IsInitialized = True
                MyDocument.EndInit(False)
                MyDocument.SetDocumentDirty(True)
            End Try
        End If

    End Sub

#End Region

End Class
