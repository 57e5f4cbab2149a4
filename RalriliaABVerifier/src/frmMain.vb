' Acts as the multi-document parent window that hosts plot documents, sends toolbar and menu
' commands to the active child window, and keeps a recent-files list stored under the current
' user's registry hive. Every path that opens a file goes through OpenThisFile: command-line
' arguments, the Open dialog, recent-file entries and WM_COPYDATA messages. OpenThisFile either
' activates a child that already shows the file or builds a new child, attaches four handlers and
' records the path. Child Load and FormClosed handlers keep the Window menu in step through Tag
' cross-links: the child's Tag holds its menu item and the item's Tag holds the child. Controls
' also carry a unit system, a rotation angle or a drawing command in their Tag, set at load and
' read back by shared handlers. The recent list loads lazily, is rebuilt into the File menu when
' flagged stale, and is written back at exit only if it changed.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Imports System.Security.AccessControl

''' <summary>
''' Every MDI child is treated as frmABVerifier: handlers DirectCast ActiveMdiChild and enumerate
''' MdiChildren as that type. Document commands act on the active child and are usable only while
''' MdiChildActivate has enabled them, which it does only when a child is active.
''' </summary>
Friend NotInheritable Class frmMain
    ''' <summary>
    ''' Numbers untitled documents. It rises by one on each New and is never decreased, so closing
    ''' document 2 and then creating another gives document 3.
    ''' </summary>
    Private _NewDocumentCounter As Integer
    ''' <summary>
    ''' Recent file paths, oldest at the front. It stays Nothing until the first load or add, and
    ''' holds at most NumberOfRecentDocuments entries once added to through AddToRecentDocumentList.
    ''' </summary>
    Private _RecentDocumentList As Queue(Of String)
    ''' <summary>
    ''' Set only when LoadRecentDocumentsList finishes its Try block without an exception. While it
    ''' is False, each opening of the File menu tries the load again.
    ''' </summary>
    Private _RecentDocumentListLoaded As Boolean
    ''' <summary>
    ''' Marks that the in-memory list differs from what is stored. FormClosed writes the registry
    ''' only when this is set.
    ''' </summary>
    Private _RecentDocumentListChanged As Boolean
    ''' <summary>
    ''' Marks that the File menu's recent entries are stale. mnuFile_DropDownOpening rebuilds them
    ''' and then clears the flag.
    ''' </summary>
    Private _RecentDocumentListChangedSinceLastTime As Boolean

#Region "Form events"
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each unit item carries its own enum value, so one shared click handler can read the
        ' chosen system from the sender.
        Me.mnuViewFeetInches.Tag = Main.UnitSystems.Imperial_FeetInches
        Me.mnuViewInchesOnly.Tag = Main.UnitSystems.Imperial_InchesOnly
        Me.mnuViewMetric.Tag = Main.UnitSystems.Metric

        ' For example, a setting of 90 gives CCW -90 and CW 90. The menu items hold the buttons
        ' rather than an angle, so they follow any later change made through the right-click
        ' dialog without being re-tagged.
        Me.btnRotateCCW.Tag = -My.Settings.RotationAngle
        Me.btnRotateCW.Tag = My.Settings.RotationAngle
        Me.mnuToolsRotateCCW.Tag = Me.btnRotateCCW
        Me.mnuToolsRotateCW.Tag = Me.btnRotateCW

        ' Toolbar buttons and Insert menu items carry the same command values, so
        ' SetDrawingButtonState can match both by Tag.
        Me.btnPickMode.Tag = ABGraphControl.Commands.PickingMode

        Me.btnLinearDimension.Tag = ABGraphControl.Commands.DrawLinearDimension
        Me.btnPerimeterDimension.Tag = ABGraphControl.Commands.DrawPerimeterDimension
        Me.btnLine.Tag = ABGraphControl.Commands.DrawLine
        Me.btnRectangle.Tag = ABGraphControl.Commands.DrawRectangle
        Me.btnCircle.Tag = ABGraphControl.Commands.DrawCircle
        Me.btnLeader.Tag = ABGraphControl.Commands.DrawLeader
        Me.btnText.Tag = ABGraphControl.Commands.DrawText

        Me.mnuInsertLinearDimension.Tag = ABGraphControl.Commands.DrawLinearDimension
        Me.mnuInsertPerimeterDimension.Tag = ABGraphControl.Commands.DrawPerimeterDimension
        Me.mnuInsertLine.Tag = ABGraphControl.Commands.DrawLine
        Me.mnuInsertRectangle.Tag = ABGraphControl.Commands.DrawRectangle
        Me.mnuInsertCircle.Tag = ABGraphControl.Commands.DrawCircle
        Me.mnuInsertQuickLeader.Tag = ABGraphControl.Commands.DrawLeader
        Me.mnuInsertText.Tag = ABGraphControl.Commands.DrawText

        ' The export button, its menu entry and their separators are hidden at start.
        ' MdiChildActivate still toggles their Enabled state, but nothing here makes them visible
        ' again.
        Me.ToolStripSeparator1.Visible = False
        Me.btnExportAutoCad.Visible = False
        Me.mnuToolsSeparator1.Visible = False
        Me.mnuToolsExportAutoCAD.Visible = False

        ' Each argument is treated as a file path. A leading /OPEN: in any letter case is cut off
        ' (six characters), so "/open:C:\p.abv" opens "C:\p.abv"; an argument without the prefix
        ' is opened as given.
        Dim strItem As String
        For Each strItem In My.Application.CommandLineArgs
            If strItem.ToUpper.StartsWith("/OPEN:") Then
                strItem = strItem.Substring(6)
            End If
            OpenThisFile(strItem)
        Next
    End Sub

    ''' <summary>
    ''' Closing for Task Manager or a Windows shutdown skips every check, so dirty documents get no
    ''' chance to veto.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.TaskManagerClosing OrElse e.CloseReason = CloseReason.WindowsShutDown Then Exit Sub

        ' If any child is picking a print window, the whole application close is refused.
        Dim objChildForm As frmABVerifier
        For Each objChildForm In Me.MdiChildren
            If objChildForm.IsInPrintWindowSelectionMode Then
                e.Cancel = True
                Exit Sub
            End If
        Next

        ' The active child is handled first so the save prompt appears for the document in view.
        ' Closing a dirty child is expected to leave IsClosed False when the user cancels, and
        ' that cancels the application close.
        If Me.ActiveMdiChild IsNot Nothing Then
            objChildForm = DirectCast(Me.ActiveMdiChild, frmABVerifier)
            If objChildForm.IsDirty Then
                objChildForm.Close()
                If Not objChildForm.IsClosed Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' MdiChildren returns a snapshot array, so closing children inside the loop is allowed.
        ' Each remaining dirty child is activated before Close so its prompt shows over the right
        ' document, and the first one that stays open stops the shutdown. Clean children are not
        ' closed here; they go with the parent.
        For Each objChildForm In Me.MdiChildren
            If objChildForm.IsDirty Then
                objChildForm.Activate()
                objChildForm.Close()
                If Not objChildForm.IsClosed Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Next
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' SaveRecentDocumentsList drains the queue while writing, so it is called only here at
        ' exit, and only if a list was ever created and then changed.
        If _RecentDocumentList IsNot Nothing Then
            If _RecentDocumentListChanged Then SaveRecentDocumentsList()
        End If
    End Sub

    ''' <summary>
    ''' ActiveMdiChild is Nothing when no child is active; DirectCast then yields Nothing and every
    ''' document-dependent command is disabled.
    ''' </summary>
    Private Sub frmMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MdiChildActivate
        Dim objChildForm As frmABVerifier = DirectCast(Me.ActiveMdiChild, frmABVerifier)
        Dim itmWindow As ToolStripItem
        ' All Window entries are unchecked, including the fixed ones; only the active child's
        ' entry is checked again at the end, through its Tag.
        For Each itmWindow In Me.mnuWindows.DropDownItems
            If TypeOf itmWindow Is ToolStripMenuItem Then
                DirectCast(itmWindow, ToolStripMenuItem).Checked = False
            End If
        Next itmWindow

        If objChildForm Is Nothing Then
            Me.btnSavePlot.Enabled = False
            Me.btnPlotInformation.Enabled = False
            Me.btnPrint.Enabled = False
            Me.btnPrintPreview.Enabled = False
            Me.btnRotateCCW.Enabled = False
            Me.btnRotateCW.Enabled = False
            Me.btnExportAutoCad.Enabled = False
            Me.btnFlipEnds.Enabled = False
            Me.btnFlipHand.Enabled = False
            Me.btnLabel.Enabled = False
            Me.btnZoomAll.Enabled = False

            Me.btnPickMode.Enabled = False
            Me.btnLinearDimension.Enabled = False
            Me.btnPerimeterDimension.Enabled = False
            Me.btnLine.Enabled = False
            Me.btnRectangle.Enabled = False
            Me.btnCircle.Enabled = False
            Me.btnLeader.Enabled = False
            Me.btnText.Enabled = False
            Me.btnGrid.Enabled = False

            Me.mnuFileSave.Enabled = False
            Me.mnuFileSaveAs.Enabled = False
            Me.mnuFilePrint.Enabled = False
            Me.mnuFilePrintPreview.Enabled = False

            Me.mnuViewPlotInformation.Enabled = False
            Me.mnuViewFeetInches.Enabled = False
            Me.mnuViewInchesOnly.Enabled = False
            Me.mnuViewMetric.Enabled = False
            Me.mnuViewLabel.Enabled = False
            Me.mnuViewGrid.Enabled = False
            Me.mnuViewZoomAll.Enabled = False

            Me.mnuInsertLinearDimension.Enabled = False
            Me.mnuInsertPerimeterDimension.Enabled = False
            Me.mnuInsertLine.Enabled = False
            Me.mnuInsertRectangle.Enabled = False
            Me.mnuInsertCircle.Enabled = False
            Me.mnuInsertQuickLeader.Enabled = False
            Me.mnuInsertText.Enabled = False

            Me.mnuToolsExportAutoCAD.Enabled = False
            Me.mnuToolsFlipHand.Enabled = False
            Me.mnuToolsFlipEnds.Enabled = False
            Me.mnuToolsRotateCW.Enabled = False
            Me.mnuToolsRotateCCW.Enabled = False
            Me.mnuToolsClearDimensions.Enabled = False
            Me.mnuToolsClearAllObjects.Enabled = False
        Else
            ' Save is enabled only for a dirty document. The label and grid check states are
            ' copied from the child, because each child keeps its own settings.
            Me.btnSavePlot.Enabled = objChildForm.IsDirty
            Me.btnPlotInformation.Enabled = True
            Me.btnPrint.Enabled = True
            Me.btnPrintPreview.Enabled = True
            Me.btnRotateCCW.Enabled = True
            Me.btnRotateCW.Enabled = True
            Me.btnExportAutoCad.Enabled = True
            Me.btnFlipEnds.Enabled = True
            Me.btnFlipHand.Enabled = True
            Me.btnZoomAll.Enabled = True
            Me.btnLabel.Enabled = True
            Me.btnLabel.Checked = objChildForm.Document.DrawLabel
            Me.mnuViewLabel.Checked = objChildForm.Document.DrawLabel

            Me.btnPickMode.Enabled = True
            Me.btnLinearDimension.Enabled = True
            Me.btnPerimeterDimension.Enabled = True
            Me.btnLine.Enabled = True
            Me.btnRectangle.Enabled = True
            Me.btnCircle.Enabled = True
            Me.btnLeader.Enabled = True
            Me.btnText.Enabled = True
            Me.btnGrid.Enabled = True
            Me.btnGrid.Checked = objChildForm.GridVisible

            Me.mnuFileSave.Enabled = objChildForm.IsDirty
            Me.mnuFileSaveAs.Enabled = True
            Me.mnuFilePrint.Enabled = True
            Me.mnuFilePrintPreview.Enabled = True

            Me.mnuViewPlotInformation.Enabled = True
            Me.mnuViewFeetInches.Enabled = True
            Me.mnuViewInchesOnly.Enabled = True
            Me.mnuViewMetric.Enabled = True
            Me.mnuViewLabel.Enabled = True
            Me.mnuViewGrid.Enabled = True
            Me.mnuViewZoomAll.Enabled = True

            ' The three unit items act as a radio group. Any value other than the two imperial
            ' systems checks Metric.
            Me.mnuViewFeetInches.Checked = False
            Me.mnuViewInchesOnly.Checked = False
            Me.mnuViewMetric.Checked = False
            Select Case objChildForm.UnitSystem
                Case Main.UnitSystems.Imperial_FeetInches
                    Me.mnuViewFeetInches.Checked = True
                Case Main.UnitSystems.Imperial_InchesOnly
                    Me.mnuViewInchesOnly.Checked = True
                Case Else
                    Me.mnuViewMetric.Checked = True
            End Select

            Me.mnuInsertLinearDimension.Enabled = True
            Me.mnuInsertPerimeterDimension.Enabled = True
            Me.mnuInsertLine.Enabled = True
            Me.mnuInsertRectangle.Enabled = True
            Me.mnuInsertCircle.Enabled = True
            Me.mnuInsertQuickLeader.Enabled = True
            Me.mnuInsertText.Enabled = True

            Me.mnuToolsExportAutoCAD.Enabled = True
            Me.mnuToolsFlipHand.Enabled = True
            Me.mnuToolsFlipEnds.Enabled = True
            Me.mnuToolsRotateCW.Enabled = True
            Me.mnuToolsRotateCCW.Enabled = True
            Me.mnuToolsClearDimensions.Enabled = True
            Me.mnuToolsClearAllObjects.Enabled = True

            ' Each child remembers its own drawing command, so switching windows re-syncs the
            ' toolbar and the Insert menu with that child's command.
            Me.SetDrawingButtonState(objChildForm.ActiveCommand)

            ' The Tag is set in frmABVerifier_Load. It can still be Nothing if activation comes
            ' before the child's Load handler has run.
            If objChildForm.Tag IsNot Nothing Then
                DirectCast(objChildForm.Tag, ToolStripMenuItem).Checked = True
            End If
        End If
    End Sub
#End Region

#Region "Miscellaneous Routines"
    ''' <summary>
    ''' Reads the string values under the recent-files key in GetValueNames order. It keeps only
    ''' rooted paths, skips exact duplicates and stops at the configured limit. Any exception is
    ''' swallowed: entries read so far stay in the queue, and the loaded flag stays False so the
    ''' File menu retries later.
    ''' </summary>
    Private Sub LoadRecentDocumentsList()
        Dim rkySettings As RegistryKey
        Dim rkyMRUList As RegistryKey

        If _RecentDocumentList Is Nothing Then
            _RecentDocumentList = New Queue(Of String)(My.Settings.NumberOfRecentDocuments + 1)
        End If

        rkySettings = Registry.CurrentUser
        rkyMRUList = Nothing
        Try
            Dim strName As String
            Dim strFileName As String

            ' The key is opened for querying only. A missing key returns Nothing, which leaves the
            ' list empty but still counts as loaded.
            rkyMRUList = rkySettings.OpenSubKey("SOFTWARE\\Ralrilia\\ABVerifier\\FileMRUList", RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
            If rkyMRUList IsNot Nothing Then
                For Each strName In rkyMRUList.GetValueNames
                    If (rkyMRUList.GetValueKind(strName) = RegistryValueKind.String) Then
                        strFileName = CStr(rkyMRUList.GetValue(strName))
                        If Path.IsPathRooted(strFileName) AndAlso (Not _RecentDocumentList.Contains(strFileName)) Then
                            _RecentDocumentList.Enqueue(strFileName)
                            ' With a limit of 4, reading stops after the fourth accepted path.
                            ' Non-string values, relative paths and duplicates do not count toward
                            ' the limit.
                            If _RecentDocumentList.Count = My.Settings.NumberOfRecentDocuments Then
                                Exit For
                            End If
                        End If
                    End If
                Next strName
            End If
            _RecentDocumentListLoaded = True
        Catch ex As Exception
        Finally
            ' The key is closed in Finally, so it is released even when reading the values throws.
            If (rkyMRUList IsNot Nothing) Then rkyMRUList.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the registry key from the queue, oldest entry first, as File0, File1 and so on.
    ''' Dequeue empties the in-memory list, so this is only suitable at exit. Exceptions are
    ''' swallowed, leaving whatever values were written before the failure.
    ''' </summary>
    Private Sub SaveRecentDocumentsList()
        Dim rkySettings As RegistryKey
        Dim rkyMRUList As RegistryKey

        rkySettings = Registry.CurrentUser
        rkyMRUList = Nothing
        Try
            Dim intCtr As Integer
            Dim strName As String

            rkyMRUList = rkySettings.OpenSubKey("SOFTWARE\\Ralrilia\\ABVerifier\\FileMRUList", RegistryKeyPermissionCheck.ReadWriteSubTree, RegistryRights.QueryValues Or RegistryRights.SetValue)
            ' CreateSubKey builds the whole key path when it is not there yet.
            If rkyMRUList Is Nothing Then rkyMRUList = rkySettings.CreateSubKey("SOFTWARE\\Ralrilia\\ABVerifier\\FileMRUList")
            ' Existing values are deleted first. Otherwise a shorter list would leave stale
            ' entries: writing 3 paths over File0..File4 would keep File3 and File4.
            For Each strName In rkyMRUList.GetValueNames
                rkyMRUList.DeleteValue(strName)
            Next strName

            intCtr = 0
            Do While _RecentDocumentList.Count > 0
                rkyMRUList.SetValue(String.Format("File{0}", intCtr), _RecentDocumentList.Dequeue())
                intCtr = intCtr + 1
            Loop
        Catch ex As Exception
        Finally
            If (rkyMRUList IsNot Nothing) Then rkyMRUList.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The list is loaded lazily on first use. A new path goes to the back and, once the limit is
    ''' reached, the oldest is dropped from the front: with a limit of 4 and [A,B,C,D], adding E
    ''' gives [B,C,D,E]. A path already present is not moved, and no flag is set.
    ''' </summary>
    Private Sub AddToRecentDocumentList(ByVal FilePath As String)
        If _RecentDocumentList Is Nothing Then
            LoadRecentDocumentsList()
            ' Set even when nothing new is added, so the first menu opening after the lazy load
            ' still builds the entries.
            _RecentDocumentListChangedSinceLastTime = True
        End If
        ' Queue.Contains compares strings case-sensitively, so a path that differs only in letter
        ' case is added as a separate entry.
        If Not _RecentDocumentList.Contains(FilePath) Then
            If _RecentDocumentList.Count >= My.Settings.NumberOfRecentDocuments Then
                _RecentDocumentList.Dequeue()
            End If
            _RecentDocumentList.Enqueue(FilePath)
            _RecentDocumentListChanged = True
            _RecentDocumentListChangedSinceLastTime = True
        End If
    End Sub
#End Region

#Region "Child Form Handlers"
    Private Sub frmABVerifier_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim objChildForm As frmABVerifier = DirectCast(sender, frmABVerifier)
        ' Every child entry gets the same Name, so entries are always found by reference through
        ' the child's Tag, never by key.
        Dim itmChild As ToolStripMenuItem = New ToolStripMenuItem()

        itmChild.Name = "mnuWindowsChild"
        itmChild.Size = New System.Drawing.Size(152, 22)
        itmChild.Text = objChildForm.Text
        itmChild.Checked = True
        ' The two-way Tag link is what the click, rename, activate and close handlers rely on to
        ' move between a child and its menu entry.
        itmChild.Tag = objChildForm
        objChildForm.Tag = itmChild
        objChildForm.WindowState = FormWindowState.Maximized
        Me.mnuWindows.DropDownItems.Add(itmChild)
        Me.mnuWindowsSeparator.Visible = True

        AddHandler itmChild.Click, AddressOf mnuWindowsChild_Click
    End Sub

    Private Sub frmABVerifier_FormClosed(ByVal sender As Object, ByVal e As EventArgs)
        Dim objChildForm As frmABVerifier = DirectCast(sender, frmABVerifier)
        Dim itmChild As ToolStripMenuItem = DirectCast(objChildForm.Tag, ToolStripMenuItem)

        ' Removes the handlers attached when the child was created, so the closed form is no
        ' longer referenced by the parent or by the removed menu item.
        RemoveHandler itmChild.Click, AddressOf mnuWindowsChild_Click

        Me.mnuWindows.DropDownItems.Remove(itmChild)

        RemoveHandler objChildForm.Load, AddressOf frmABVerifier_Load
        RemoveHandler objChildForm.FormClosed, AddressOf frmABVerifier_FormClosed
        RemoveHandler objChildForm.TextChanged, AddressOf frmABVerifier_TextChanged
        RemoveHandler objChildForm.SaveAsCompleted, AddressOf frmABVerifier_SaveAsCompleted

        Me.mnuWindowsSeparator.Visible = Me.mnuWindows.DropDownItems.Count > 6

        ' Mono raises no MdiChildActivate when the last child closes, and lists no child here
        ' already (.NET still lists the closing one and raises the event itself).
        If Me.MdiChildren.Length = 0 Then frmMain_MdiChildActivate(Me, EventArgs.Empty)
    End Sub

    Private Sub frmABVerifier_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim objChildForm As frmABVerifier = DirectCast(sender, frmABVerifier)
        ' Strips the trailing dirty marker before copying the title, so the Window menu shows
        ' "Plot1" for a title of "Plot1 *".
        If objChildForm.Text.EndsWith(" *") Then
            DirectCast(objChildForm.Tag, ToolStripMenuItem).Text = objChildForm.Text.Substring(0, objChildForm.Text.Length - 2)
        Else
            DirectCast(objChildForm.Tag, ToolStripMenuItem).Text = objChildForm.Text
        End If
    End Sub

    Private Sub frmABVerifier_SaveAsCompleted(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objChildForm As frmABVerifier = DirectCast(sender, frmABVerifier)
        ' A document saved under a new path enters the recent list, with the same eviction rules
        ' as an opened file.
        AddToRecentDocumentList(objChildForm.FilePath)
    End Sub
#End Region

#Region "Window Menu Item Handler"
    Private Sub mnuWindows_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindows.DropDownOpening
        ' Layout and Close All commands are enabled only while at least one child exists; New
        ' Window is left as it is.
        Me.mnuWindowsCascade.Enabled = (Me.MdiChildren.Length > 0)
        Me.mnuWindowsTileHorizontal.Enabled = Me.mnuWindowsCascade.Enabled
        Me.mnuWindowsTileVertical.Enabled = Me.mnuWindowsCascade.Enabled
        Me.mnuWindowsCloseAll.Enabled = Me.mnuWindowsCascade.Enabled
    End Sub

    Private Sub mnuWindowsCascade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindowsCascade.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub mnuWindowsTileVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindowsTileVertical.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub mnuWindowsTileHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindowsTileHorizontal.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub mnuWindowsCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindowsCloseAll.Click
        Dim objChildForm As Form
        ' Each child is closed in turn. A child that cancels its own close stays open, and the
        ' loop moves on to the next one.
        For Each objChildForm In Me.MdiChildren
            objChildForm.Close()
        Next
    End Sub

    Private Sub mnuWindowsChild_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The entry's Tag holds its child form; selecting that form activates it, and the usual
        ' activation handling updates the checks.
        Dim objChildForm As Form = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Form)
        objChildForm.Select()
    End Sub
#End Region

#Region "File Menu Item Handlers"
    Private Sub mnuFile_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.DropDownOpening
        ' The first opening of the File menu triggers the lazy load and forces a rebuild of the
        ' entries.
        If Not _RecentDocumentListLoaded Then
            LoadRecentDocumentsList()
            _RecentDocumentListChangedSinceLastTime = True
        End If

        If _RecentDocumentListChangedSinceLastTime Then
            Dim lstItems As List(Of String) = New List(Of String)(My.Settings.NumberOfRecentDocuments)
            Dim itmMenuItem As ToolStripItem
            Dim strName As String
            Dim sepSeparator As ToolStripSeparator
            ' Items with a Tag are treated as recent-file entries. Their names are collected first
            ' and removed afterward, because removing items while enumerating the collection would
            ' fail.
            For Each itmMenuItem In Me.mnuFile.DropDownItems
                If itmMenuItem.Tag IsNot Nothing Then
                    RemoveHandler itmMenuItem.Click, AddressOf mnuFileRecentFiles_Click
                    lstItems.Add(itmMenuItem.Name)
                End If
            Next itmMenuItem
            For Each strName In lstItems
                Me.mnuFile.DropDownItems.RemoveByKey(strName)
            Next strName

            ' With an empty list the separator is removed too, so no empty section is left behind.
            If _RecentDocumentList.Count = 0 Then
                If Me.mnuFile.DropDownItems.ContainsKey("mruSeparator") Then
                    Me.mnuFile.DropDownItems.RemoveByKey("mruSeparator")
                End If
            Else
                ' The separator goes just before the last item. Each entry is then inserted at
                ' Count-2, which places it directly above the separator. Tracing [Open,Save,Exit]:
                ' the separator gives [Open,Save,sep,Exit], then A gives [Open,Save,A,sep,Exit]
                ' and B gives [...,A,B,sep,Exit], so entries appear oldest first.
                If Not Me.mnuFile.DropDownItems.ContainsKey("mruSeparator") Then
                    sepSeparator = New ToolStripSeparator
                    sepSeparator.Name = "mruSeparator"
                    Me.mnuFile.DropDownItems.Insert(Me.mnuFile.DropDownItems.Count - 1, sepSeparator)
                End If

                Dim mnuMenu As ToolStripMenuItem
                For Each strName In _RecentDocumentList
                    mnuMenu = New ToolStripMenuItem
                    mnuMenu.Text = Path.GetFileName(strName)
                    ' The full path is used as the Name so RemoveByKey can find the entry at the
                    ' next rebuild; the Tag carries the same path for the click handler.
                    mnuMenu.Name = strName
                    mnuMenu.Tag = strName
                    mnuMenu.ToolTipText = strName
                    AddHandler mnuMenu.Click, AddressOf mnuFileRecentFiles_Click
                    Me.mnuFile.DropDownItems.Insert(Me.mnuFile.DropDownItems.Count - 2, mnuMenu)
                Next strName
            End If
            _RecentDocumentListChangedSinceLastTime = False
        End If
    End Sub

    Private Sub mnuFileRecentFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnuFileName As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        OpenThisFile(CStr(mnuFileName.Tag))
    End Sub

    ''' <summary>
    ''' Shared by the File menu, the toolbar and the Window menu. Handlers are attached before Show
    ''' so the child's Load event reaches frmABVerifier_Load and creates its Window entry.
    ''' </summary>
    Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click, btnNewPlot.Click, mnuWindowsNewWindow.Click
        Dim objChildForm As frmABVerifier

        _NewDocumentCounter += 1
        objChildForm = New frmABVerifier(_NewDocumentCounter, New ABDocument())
        AddHandler objChildForm.Load, AddressOf frmABVerifier_Load
        AddHandler objChildForm.FormClosed, AddressOf frmABVerifier_FormClosed
        AddHandler objChildForm.TextChanged, AddressOf frmABVerifier_TextChanged
        AddHandler objChildForm.SaveAsCompleted, AddressOf frmABVerifier_SaveAsCompleted

        objChildForm.MdiParent = Me
        objChildForm.Show()
    End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click, btnOpenPlot.Click
        Dim strFile As String

        Using objFileDialog As OpenFileDialog = New OpenFileDialog()
            With objFileDialog
                .AddExtension = True
                .AutoUpgradeEnabled = True
                .CheckFileExists = True
                .CheckPathExists = True
                .DefaultExt = "abv"
                .Filter = "Ralrilia AB Verifier (*.abv)|*.abv|All files (*.*)|*.*"
                .FilterIndex = 0
                .InitialDirectory = My.Settings.LastOpenFolder
                .Multiselect = True
                .SupportMultiDottedExtensions = True
                .Title = "Open"
                .ValidateNames = True

                ' The folder saved for next time comes from FileName, which is the first selected
                ' file. Each selected file then goes through OpenThisFile, so a file that is
                ' already open is only activated.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    My.Settings.OpenFilterIndex = .FilterIndex
                    My.Settings.LastOpenFolder = System.IO.Path.GetDirectoryName(.FileName)
                    My.Settings.Save()

                    For Each strFile In .FileNames
                        OpenThisFile(strFile)
                    Next strFile
                End If
            End With
        End Using
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click, btnSavePlot.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        ' Save and Save As are enabled only when a child is active, so ActiveMdiChild is expected
        ' to be set here.
        objChildForm.Save()
    End Sub

    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.SaveAs()
    End Sub

    Private Sub mnuFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click, btnPrint.Click
        Try
            ' The printer check throws into the same Catch as any failure inside Print, so every
            ' error reaches the user as one message box.
            If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                Throw New Exception("There is no printer installed in your system.")
            End If

            Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
            objChildForm.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuFilePrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrintPreview.Click, btnPrintPreview.Click
        Try
            ' The printer check works the same way as in Print: no printer and preview failures
            ' end in the same error box.
            If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                Throw New Exception("There is no printer installed in your system.")
            End If

            Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
            objChildForm.PrintPreview()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub
#End Region

#Region "View Menu Item Handlers"
    Private Sub mnuViewUnitSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFeetInches.Click, mnuViewInchesOnly.Click, mnuViewMetric.Click
        Dim mnuUnitSystem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' The enum set on the item at form load tells which system was chosen. The child is
        ' updated first, then the three items are re-checked as a radio group.
        Dim uslUnitSystem As Main.UnitSystems = DirectCast(mnuUnitSystem.Tag, Main.UnitSystems)
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.UnitSystem = uslUnitSystem
        Me.mnuViewFeetInches.Checked = False
        Me.mnuViewInchesOnly.Checked = False
        Me.mnuViewMetric.Checked = False
        Select Case uslUnitSystem
            Case Main.UnitSystems.Imperial_FeetInches
                Me.mnuViewFeetInches.Checked = True
            Case Main.UnitSystems.Imperial_InchesOnly
                Me.mnuViewInchesOnly.Checked = True
            Case Else
                Me.mnuViewMetric.Checked = True
        End Select
    End Sub

    Private Sub mnuViewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabel.Click, mnuViewLabel.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        ' After toggling, both controls read the document's DrawLabel back instead of flipping
        ' their own state, so they cannot drift apart.
        objChildForm.ShowHideLabels()
        Me.btnLabel.Checked = objChildForm.Document.DrawLabel
        Me.mnuViewLabel.Checked = objChildForm.Document.DrawLabel
    End Sub

    Private Sub mnuViewGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrid.Click, mnuViewGrid.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        ' Only the child's flag is flipped here.
        objChildForm.GridVisible = Not objChildForm.GridVisible
    End Sub

    Private Sub mnuViewPlotInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewPlotInformation.Click, btnPlotInformation.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.ShowPlotInfo()
    End Sub

    Private Sub mnuViewZoomAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewZoomAll.Click, btnZoomAll.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.ZoomAll()
    End Sub

    Private Sub btnGrid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrid.CheckedChanged
        ' The Grid menu check always follows the toolbar button. Setting btnGrid.Checked, as
        ' MdiChildActivate does, therefore updates both.
        Me.mnuViewGrid.Checked = Me.btnGrid.Checked
    End Sub
#End Region

#Region "Tools Menu Item Handlers"
    Private Sub mnuTools_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTools.DropDownOpening
        ' The strap calculator is offered only when the active document has a grid entity.
        ' DropDownClosed re-enables it, and the click handler repeats the same test, so a call
        ' without a grid does nothing.
        If Me.ActiveMdiChild IsNot Nothing AndAlso _
            DirectCast(Me.ActiveMdiChild, frmABVerifier).Document.GridEntity IsNot Nothing Then
            Me.mnuToolsStrapCalculator.Enabled = True
        Else
            Me.mnuToolsStrapCalculator.Enabled = False
        End If
    End Sub

    Private Sub mnuTools_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTools.DropDownClosed
        Me.mnuToolsStrapCalculator.Enabled = True
    End Sub

    Private Sub mnuToolsStrapCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsStrapCalculator.Click
        Try
            If Me.ActiveMdiChild IsNot Nothing AndAlso _
                DirectCast(Me.ActiveMdiChild, frmABVerifier).Document.GridEntity IsNot Nothing Then
                Dim objstrapForm As frmStrapCalculator
                objstrapForm = New frmStrapCalculator(DirectCast(Me.ActiveMdiChild, frmABVerifier).Document.GridEntity)
                ' A top-level form's Location is in screen coordinates, so the dialog opens 12
                ' pixels right of and 95 pixels below the main window's top-left corner.
                objstrapForm.Location = Point.Add(Me.Location, New Size(12, 95))
                objstrapForm.ShowDialog(Me)
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuToolsFlipHand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsFlipHand.Click, btnFlipHand.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.FlipHand()
    End Sub

    Private Sub mnuToolsFlipEnds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsFlipEnds.Click, btnFlipEnds.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.FlipEnds()
    End Sub

    Private Sub mnuToolsRotatePlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRotateCCW.Click, btnRotateCW.Click, mnuToolsRotateCCW.Click, mnuToolsRotateCW.Click
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        Dim sngRotationAngle As Single
        ' A toolbar button holds the angle directly in its Tag. A menu item holds the button, so
        ' the angle is read one level deeper: the CCW menu item leads to btnRotateCCW and its
        ' negative angle.
        If TypeOf sender Is ToolStripButton Then
            sngRotationAngle = CSng(DirectCast(sender, ToolStripButton).Tag)
            objChildForm.RotatePlot(sngRotationAngle)
        Else
            sngRotationAngle = CSng(DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, ToolStripButton).Tag)
            objChildForm.RotatePlot(sngRotationAngle)
        End If
    End Sub

    Private Sub mnuToolsClearDimensions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsClearDimensions.Click
        Dim objChildForm As frmABVerifier

        ' Button2 makes No the default answer, so pressing Enter does not delete anything.
        If MessageBox.Show("Are you certain that you want to remove all dimension objects from the plot?", _
                        My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            objChildForm = DirectCast(ActiveMdiChild, frmABVerifier)
            objChildForm.Document.RemoveAllDimensions()
        End If
    End Sub

    Private Sub mnuToolsClearAllObjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsClearAllObjects.Click
        Dim objChildForm As frmABVerifier

        If MessageBox.Show("Are you certain that you want to remove all drawing entities from the plot?", _
                        My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            objChildForm = DirectCast(ActiveMdiChild, frmABVerifier)
            objChildForm.Document.RemoveAllObjects()
        End If
    End Sub

    Private Sub mnuToolsPreferrence_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsPreferrence.Click, btnPreferences.Click
        'Retreive currently active document
        Try
            ' Preferences can open with no document; the dialog then receives Nothing. A redraw of
            ' every child happens only on OK and when the dialog reports that one is needed.
            Dim docCurrent As ABDocument = Nothing
            If Me.ActiveMdiChild IsNot Nothing Then
                docCurrent = DirectCast(ActiveMdiChild, frmABVerifier).Document
            End If
            Dim frmPref As frmPreferences = New frmPreferences(docCurrent)

            If frmPref.ShowDialog(Me) = DialogResult.OK AndAlso frmPref.RedrawRequired Then
                Dim childForm As frmABVerifier
                For Each childForm In Me.MdiChildren
                    childForm.RedrawPlot()
                Next childForm
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnRotatePlot_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRotateCCW.MouseDown, btnRotateCW.MouseDown
        ' A right click on either rotation button opens the angle dialog. After OK, both button
        ' Tags are reloaded from settings, and the menu items follow because they point at the
        ' buttons.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim dlgSettings As frmRotationSettings = New frmRotationSettings
            If dlgSettings.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.btnRotateCCW.Tag = -My.Settings.RotationAngle
                Me.btnRotateCW.Tag = My.Settings.RotationAngle
            End If
        End If
    End Sub
#End Region

#Region "Drawing Buttons and Menu Item Handlers"
    Private Sub CommandButtons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnPickMode.Click, btnLinearDimension.Click, btnPerimeterDimension.Click, btnLine.Click, btnRectangle.Click, _
                    btnCircle.Click, btnLeader.Click, btnText.Click
        ' The button's Tag holds the command. It is given to the active child, then the toolbar
        ' and Insert menu checks are updated to match.
        Dim btnSender As ToolStripButton = DirectCast(sender, ToolStripButton)
        Dim ActiveCommand As ABGraphControl.Commands = DirectCast(btnSender.Tag, ABGraphControl.Commands)
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.ActiveCommand = ActiveCommand
        Me.SetDrawingButtonState(ActiveCommand)
    End Sub

    Private Sub MenuInsertItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuInsertLinearDimension.Click, mnuInsertPerimeterDimension.Click, mnuInsertLine.Click, mnuInsertRectangle.Click, _
                mnuInsertCircle.Click, mnuInsertQuickLeader.Click, mnuInsertText.Click
        ' Same flow as CommandButtons_Click, but the command comes from an Insert menu item's Tag.
        Dim mnuSender As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim ActiveCommand As ABGraphControl.Commands = DirectCast(mnuSender.Tag, ABGraphControl.Commands)
        Dim objChildForm As frmABVerifier = DirectCast(ActiveMdiChild, frmABVerifier)
        objChildForm.ActiveCommand = ActiveCommand
        Me.SetDrawingButtonState(ActiveCommand)
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim objSplash As frmSplashScreen = New frmSplashScreen(False)
        objSplash.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Checks exactly the toolbar and Insert items whose Tag equals the given command and unchecks
    ''' the other command-tagged items. Items holding other Tag types, such as the rotation buttons'
    ''' Single angles, fail the TypeOf test and are left alone.
    ''' </summary>
    Public Sub SetDrawingButtonState(ByVal ActiveCommand As ABGraphControl.Commands)
        Dim itmTool As ToolStripItem
        Dim itmMenu As ToolStripItem
        For Each itmTool In Me.ToolStrip.Items
            If TypeOf itmTool.Tag Is ABGraphControl.Commands Then
                DirectCast(itmTool, ToolStripButton).Checked = DirectCast(itmTool.Tag, ABGraphControl.Commands) = ActiveCommand
            End If
        Next itmTool
        For Each itmMenu In Me.mnuInsert.DropDownItems
            If TypeOf itmMenu.Tag Is ABGraphControl.Commands Then
                DirectCast(itmMenu, ToolStripMenuItem).Checked = DirectCast(itmMenu.Tag, ABGraphControl.Commands) = ActiveCommand
            End If
        Next itmMenu
    End Sub
#End Region

#Region "Open File"
    Private Sub OpenThisFile(ByVal FilePath As String)
        Dim blnDocAlreadyOpen As Boolean = False
        Dim objOpenChildForm As frmABVerifier
        For Each objOpenChildForm In Me.MdiChildren
            ' Paths are compared case-insensitively, so "C:\A.abv" and "c:\a.abv" count as the
            ' same open document, which is only activated.
            If String.Compare(objOpenChildForm.FilePath, FilePath, True) = 0 Then
                objOpenChildForm.Activate()
                blnDocAlreadyOpen = True
                Exit For
            End If
        Next

        If Not blnDocAlreadyOpen Then
            Try
                Dim objNewDocument As frmABVerifier
                ' The document is built before the form, so a failure reading the file leaves no
                ' child window behind; the path enters the recent list only after Show succeeds.
                objNewDocument = New frmABVerifier(New ABDocument(FilePath))
                AddHandler objNewDocument.Load, AddressOf frmABVerifier_Load
                AddHandler objNewDocument.FormClosed, AddressOf frmABVerifier_FormClosed
                AddHandler objNewDocument.TextChanged, AddressOf frmABVerifier_TextChanged
                AddHandler objNewDocument.SaveAsCompleted, AddressOf frmABVerifier_SaveAsCompleted
                objNewDocument.MdiParent = Me
                objNewDocument.Show()
                AddToRecentDocumentList(FilePath)
            Catch ex As System.IO.DriveNotFoundException
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A missing drive, folder or file also removes the path from the recent list,
                ' rebuilding the queue without case-insensitive matches and keeping the order:
                ' [A,B,C] with B missing becomes [A,C]. Both flags are set so the menu is rebuilt
                ' and the registry is rewritten at exit.
                If _RecentDocumentList IsNot Nothing AndAlso _RecentDocumentList.Contains(FilePath) Then
                    Dim DocumentList As Queue(Of String) = New Queue(Of String)(My.Settings.NumberOfRecentDocuments + 1)
                    Dim strItem As String
                    Do While _RecentDocumentList.Count > 0
                        strItem = _RecentDocumentList.Dequeue()
                        If String.Compare(strItem, FilePath, True) <> 0 Then
                            DocumentList.Enqueue(strItem)
                        End If
                    Loop
                    Do While DocumentList.Count > 0
                        _RecentDocumentList.Enqueue(DocumentList.Dequeue())
                    Loop
                    _RecentDocumentListChanged = True
                    _RecentDocumentListChangedSinceLastTime = True
                End If
            Catch ex As System.IO.DirectoryNotFoundException
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                If _RecentDocumentList IsNot Nothing AndAlso _RecentDocumentList.Contains(FilePath) Then
                    Dim DocumentList As Queue(Of String) = New Queue(Of String)(My.Settings.NumberOfRecentDocuments + 1)
                    Dim strItem As String
                    Do While _RecentDocumentList.Count > 0
                        strItem = _RecentDocumentList.Dequeue()
                        If String.Compare(strItem, FilePath, True) <> 0 Then
                            DocumentList.Enqueue(strItem)
                        End If
                    Loop
                    Do While DocumentList.Count > 0
                        _RecentDocumentList.Enqueue(DocumentList.Dequeue())
                    Loop
                    _RecentDocumentListChanged = True
                    _RecentDocumentListChangedSinceLastTime = True
                End If
            Catch ex As System.IO.FileNotFoundException
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                If _RecentDocumentList IsNot Nothing AndAlso _RecentDocumentList.Contains(FilePath) Then
                    Dim DocumentList As Queue(Of String) = New Queue(Of String)(My.Settings.NumberOfRecentDocuments + 1)
                    Dim strItem As String
                    Do While _RecentDocumentList.Count > 0
                        strItem = _RecentDocumentList.Dequeue()
                        If String.Compare(strItem, FilePath, True) <> 0 Then
                            DocumentList.Enqueue(strItem)
                        End If
                    Loop
                    Do While DocumentList.Count > 0
                        _RecentDocumentList.Enqueue(DocumentList.Dequeue())
                    Loop
                    _RecentDocumentListChanged = True
                    _RecentDocumentListChangedSinceLastTime = True
                End If
            Catch ex As System.Exception
                ' Any other failure only reports the error; the path stays in the recent list.
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_COPYDATA messages are read as a path string. cbData is a byte count, so it is divided
        ' by the system character size to get characters: 40 bytes with 2-byte characters gives 20
        ' characters.
        If m.Msg = NativeMethods.WM_COPYDATA Then
            Dim strParam As String
            Dim CopyData As NativeMethods.CopyData = CType(m.GetLParam(GetType(NativeMethods.CopyData)), NativeMethods.CopyData)
            strParam = Marshal.PtrToStringAuto(CopyData.lpData, _
                                                CopyData.cbData \ Marshal.SystemDefaultCharSize)
            ' The /OPEN: prefix is handled as on the command line. Result is set to 1 whether or
            ' not the file exists, and only an existing file is opened.
            If (strParam.ToUpper.StartsWith("/OPEN:")) Then
                strParam = strParam.Substring(6)
            End If
            m.Result = New IntPtr(1)
            If File.Exists(strParam) Then OpenThisFile(strParam)

            ' The window is restored if minimized. Toggling TopMost on and off, with Activate in
            ' between, brings it in front of other windows without leaving it always on top.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Me.TopMost = True
            Me.Activate()
            Me.TopMost = False
        Else
            ' Every other message goes to the normal form processing.
            MyBase.WndProc(m)
        End If

    End Sub
#End Region

End Class
