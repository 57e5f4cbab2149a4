' Implements the document window's main-menu commands and the helpers behind them: unit-dependent
' panel layout, the window title, perimeter status text, plot flips and rotation, zoom, printing
' and saving. Most commands change a property of MyDocument, mark it dirty with
' SetDocumentDirty(False), then call ABGraph.ClearBuffer and ABGraph.DrawPlot to repaint. Before
' printing, previewing or saving, PushData copies the plot-info text boxes into MyDocument, but
' only while _PushDataRequired is set. Save falls through to SaveAs for new documents, and SaveAs
' raises SaveAsCompleted only after a successful write. Two nested helper types are also declared:
' a customer-row comparer and a graph context-menu parameter holder.
Imports System.IO

Partial Friend NotInheritable Class frmABVerifier
    Inherits System.Windows.Forms.Form

#Region "Comparision group sort (with string starts with at the top of the list)"
    ''' <summary>
    ''' Orders customer rows so those whose CUS_BillName starts with the given prefix come first,
    ''' each of the two groups ordered by String.CompareTo of the bill name. With prefix "Sm",
    ''' "Smith" sorts before "Adams" because only Smith matches, while "Adams" sorts before "Baker"
    ''' because neither matches and the names are compared.
    ''' </summary>
    Private NotInheritable Class SortComboItemsByCustomer
        Implements System.Collections.Generic.IComparer(Of dbCustomersRow)

        ''' <summary>
        ''' The prefix is set once by the constructor and used for every comparison.
        ''' </summary>
        Private _StartWith As String

        Public Sub New(ByVal StartWith As String)
            Me._StartWith = StartWith
        End Sub

        ''' <summary>
        ''' A negative result puts x first. When both rows match or neither matches, the result is a
        ''' plain name comparison, so the prefix only splits the list into two blocks.
        ''' </summary>
        Public Function Compare(ByVal x As dbCustomersRow, ByVal y As dbCustomersRow) As Integer Implements System.Collections.Generic.IComparer(Of dbCustomersRow).Compare
            If x.CUS_BillName.StartsWith(Me._StartWith) Then
                If y.CUS_BillName.StartsWith(Me._StartWith) Then
                    Compare = x.CUS_BillName.CompareTo(y.CUS_BillName)
                Else
                    Compare = -1
                End If
            Else
                If y.CUS_BillName.StartsWith(Me._StartWith) Then
                    Compare = 1
                Else
                    Compare = x.CUS_BillName.CompareTo(y.CUS_BillName)
                End If
            End If
        End Function
    End Class
#End Region

#Region "Delegate"
    ''' <summary>
    ''' Handler signature taking a sender and EventArgs, the same arguments SaveAs passes when it
    ''' raises SaveAsCompleted.
    ''' </summary>
    Public Delegate Sub SaveAsCompletedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Immutable bundle of the tab control, plot, series and point list captured at construction
    ''' and exposed through read-only properties.
    ''' </summary>
    <DebuggerStepThrough()> _
    Private NotInheritable Class GraphControlMenuContextParam
        Private _TabControl As TabControl
        Private _Plot As ABPlot
        Private _Series As ABSeries
        Private _PointList As List(Of ABPoint)

        Public Sub New(ByVal TabControl As TabControl, ByVal Plot As ABPlot, ByVal Series As ABSeries, ByVal PointList As List(Of ABPoint))
            Me._TabControl = TabControl
            Me._Plot = Plot
            Me._Series = Series
            Me._PointList = PointList
        End Sub

        ''' <summary>
        ''' Owner's main tab control; containing plot info and secondary plot tabs
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property MainTabPage() As TabPage
            Get
                ' Assumes the tab control's direct parent is a TabPage. Any other parent type
                ' makes CType throw InvalidCastException, and no parent yields Nothing.
                Return CType(Me._TabControl.Parent, TabPage)
            End Get
        End Property

        ''' <summary>
        ''' Determine the owner's secondary tabcontrol
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property TabControl() As TabControl
            Get
                Return Me._TabControl
            End Get
        End Property

        ''' <summary>
        ''' Get a reference of the active plot
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Plot() As ABPlot
            Get
                Return Me._Plot
            End Get
        End Property

        ''' <summary>
        ''' Returns a series in the current tab
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Series() As ABSeries
            Get
                Return Me._Series
            End Get
        End Property

        ''' <summary>
        ''' Returns the same list object given to the constructor, so changes made through it are
        ''' seen by every holder of that list.
        ''' </summary>
        Public ReadOnly Property PointList() As List(Of ABPoint)
            Get
                Return Me._PointList
            End Get
        End Property
    End Class
#End Region

#Region "Document activation"

    ''' <summary>
    ''' After switching the panel layout, the perimeter status is always refreshed. When Redraw is
    ''' True, each series tab page's grid is also reinitialised and the plot is redrawn, so grids
    ''' and graph show the new units.
    ''' </summary>
    <DebuggerStepThrough()> _
    Private Sub SetDisplayUnit(ByVal Redraw As Boolean)
        ' Metric collapses Panel1 and imperial collapses Panel2. The other panel is un-collapsed
        ' first (Mono's SplitContainer does not do it by itself), so switching units swaps the
        ' visible set. Every non-metric system takes the imperial branch.
        Select Case MyDocument.UnitSystem
            Case Main.UnitSystems.Metric
                Me.splPlotInfo.Panel2Collapsed = False
                Me.splRelationship.Panel2Collapsed = False
                Me.splABDistance.Panel2Collapsed = False
                Me.splXYDistance.Panel2Collapsed = False
                Me.splPlotInfo.Panel1Collapsed = True
                Me.splRelationship.Panel1Collapsed = True
                Me.splABDistance.Panel1Collapsed = True
                Me.splXYDistance.Panel1Collapsed = True
            Case Else
                Me.splPlotInfo.Panel1Collapsed = False
                Me.splRelationship.Panel1Collapsed = False
                Me.splABDistance.Panel1Collapsed = False
                Me.splXYDistance.Panel1Collapsed = False
                Me.splPlotInfo.Panel2Collapsed = True
                Me.splRelationship.Panel2Collapsed = True
                Me.splABDistance.Panel2Collapsed = True
                Me.splXYDistance.Panel2Collapsed = True
        End Select

        ' The perimeter label's text depends on the unit system, so it is refreshed whether or not
        ' Redraw is set.
        SetPlotPerimeterStatus()

        If Redraw Then
            For Each t As TabControl In Me._SeriesTabControl
                For Each tp As TabPage In t.TabPages
                    ' Only pages whose Tag holds an ABGridControl are reinitialised; all other
                    ' pages are skipped.
                    If TypeOf tp.Tag Is ABGridControl Then
                        CType(tp.Tag, ABGridControl).InitDataGridControl()
                    End If
                Next
            Next

            '-- Redraw the plot
            ABGraph.DrawPlot(True)
        End If
    End Sub

    ''' <summary>
    ''' A new document takes its title from the trimmed job-name text box, else MyDocument.JobName,
    ''' else "Untitled" plus _DocumentIndex (index 3 gives "Untitled3"). A saved document shows its
    ''' file name with extension. A trailing " *" marks unsaved changes.
    ''' </summary>
    <DebuggerStepThrough()> _
    Private Sub SetWindowTitle()
        '-- Does not mark document dirty

        Dim AppTitle As String
        If MyDocument.IsNewDocument Then
            If String.IsNullOrEmpty(txtJobName.Text.Trim()) Then
                If String.IsNullOrEmpty(MyDocument.JobName) Then
                    AppTitle = String.Format("Untitled{0}", Me._DocumentIndex)
                Else
                    AppTitle = MyDocument.JobName
                End If
            Else
                AppTitle = txtJobName.Text.Trim()
            End If
        Else
            AppTitle = System.IO.Path.GetFileName(MyDocument.FilePath)
        End If

        If MyDocument.IsDirty Then
            Me.Text = String.Concat(AppTitle, " *")
        Else
            Me.Text = AppTitle
        End If
    End Sub

    ''' <summary>
    ''' Sets the text of the status bar showing plot perimeter
    ''' </summary>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Private Sub SetPlotPerimeterStatus()
        ' PlotPerimeter is treated as inches. Feet-inches formats it through LengthTextBox with 2
        ' decimals, and inches-only prints it directly. Every other system multiplies by 2.54 for
        ' centimetres, so 100 shows as 254.00 cm.
        Select Case MyDocument.UnitSystem
            Case Main.UnitSystems.Imperial_FeetInches
                Me.PerimeterToolStripStatusLabel.Text = String.Format("   Plot Perimeter: {0}", Ralrilia.Controls.LengthTextBox.Common.GetFormattedValue(ABGraph.PlotPerimeter, 2, True))

            Case Main.UnitSystems.Imperial_InchesOnly
                Me.PerimeterToolStripStatusLabel.Text = String.Format("   Plot Perimeter: {0:f2} inches", ABGraph.PlotPerimeter)

            Case Else
                Me.PerimeterToolStripStatusLabel.Text = String.Format("   Plot Perimeter: {0:f2} cm", ABGraph.PlotPerimeter * 2.54)
        End Select
    End Sub
#End Region

#Region "Actions available from main menu"
    ''' <summary>
    ''' This method is called by start page's hyperlink
    ''' </summary>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Sub ShowPlotInfo()
        Me.MainTabControl.SelectedTab = Me.tabPlotInfo
    End Sub
    ''' <summary>
    ''' Show/Hide labels
    ''' </summary>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Sub ShowHideLabels()
        ' Toggles label drawing, then clears the graph buffer and repaints so the change shows at
        ' once.
        MyDocument.DrawLabel = Not MyDocument.DrawLabel
        MyDocument.SetDocumentDirty(False)

        ABGraph.ClearBuffer()
        ABGraph.DrawPlot(False)
    End Sub
    ''' <summary>
    ''' Redraw the plot
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RedrawPlot()
        ABGraph.ClearBuffer()
        ABGraph.DrawPlot(True)
    End Sub
    ''' <summary>
    ''' Flip LEFT/RIGHT
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FlipHand()
        ' On the secondary-plot tab, the secondary plot's FlipX is toggled and CalculateYB and
        ' RecalculateSecondaryPoints recompute its derived values before the redraw. Any other tab
        ' toggles the primary plot's FlipX and only repaints.
        If Me.MainTabControl.SelectedTab Is Me.tabSecondaryPlot Then
            MyDocument.SecondaryPlot.FlipX = Not MyDocument.SecondaryPlot.FlipX
            MyDocument.SetDocumentDirty(False)

            CalculateYB()
            RecalculateSecondaryPoints(False)

            '--- Force clearing all the buffer
            ABGraph.DrawPlot(True)
        Else
            MyDocument.PrimaryPlot.FlipX = Not MyDocument.PrimaryPlot.FlipX
            MyDocument.SetDocumentDirty(False)

            ABGraph.ClearBuffer()
            ABGraph.DrawPlot(False)
        End If
    End Sub
    ''' <summary>
    ''' Flip BOTTOM/TOP
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FlipEnds()
        ' Same flow as FlipHand, applied to FlipY: the secondary plot is recomputed before the
        ' redraw, while the primary plot is only repainted.
        If Me.MainTabControl.SelectedTab Is Me.tabSecondaryPlot Then
            MyDocument.SecondaryPlot.FlipY = Not MyDocument.SecondaryPlot.FlipY
            MyDocument.SetDocumentDirty(False)

            CalculateYB()
            RecalculateSecondaryPoints(False)

            '--- Force clearing all the buffer
            ABGraph.DrawPlot(True)
        Else
            MyDocument.PrimaryPlot.FlipY = Not MyDocument.PrimaryPlot.FlipY
            MyDocument.SetDocumentDirty(False)

            ABGraph.ClearBuffer()
            ABGraph.DrawPlot(False)
        End If
    End Sub
    ''' <summary>
    ''' Rotate
    ''' </summary>
    ''' <param name="Rotation"></param>
    ''' <remarks></remarks>
    Public Sub RotatePlot(ByVal Rotation As Single)
        ' Each active primary flip negates the requested angle once. With both flips set the two
        ' negations cancel, so a request of 10 stays 10.
        If MyDocument.PrimaryPlot.FlipX Then Rotation = Rotation * -1
        If MyDocument.PrimaryPlot.FlipY Then Rotation = Rotation * -1

        MyDocument.Rotation += Rotation
        MyDocument.SetDocumentDirty(False)

        ' Keeps Rotation between -180 and 180 by treating a toggle of both flips as a 180-degree
        ' turn. Starting at 170 and adding 20 gives 190, which becomes 10 with both flips toggled.
        ' Only one adjustment is made per call.
        If MyDocument.Rotation >= 180 Then
            MyDocument.PrimaryPlot.FlipX = Not MyDocument.PrimaryPlot.FlipX
            MyDocument.PrimaryPlot.FlipY = Not MyDocument.PrimaryPlot.FlipY
            MyDocument.Rotation -= 180
        ElseIf MyDocument.Rotation <= -180 Then
            MyDocument.PrimaryPlot.FlipX = Not MyDocument.PrimaryPlot.FlipX
            MyDocument.PrimaryPlot.FlipY = Not MyDocument.PrimaryPlot.FlipY
            MyDocument.Rotation += 180
        End If

        ABGraph.ClearBuffer()
        '--- Force clearing all the buffer
        ABGraph.DrawPlot(False)
    End Sub
    Public Sub ZoomAll()
        '-- Signal autoscale, then redraw the plot
        ABGraph.AutoScale = True
        ABGraph.ClearBuffer()
        ABGraph.DrawPlot(False)
    End Sub

    Public Sub Print()
        '-- Push any pending data before printing
        Me.PushData()

        '-- Then print
        MyDocument.PrintDocument.Reset()
        ' ShowPrintWindow switches the form into print-area selection if the print dialog returns
        ' Retry.
        ShowPrintWindow(New frmPrint(MyDocument))
    End Sub

    Public Sub PrintPreview()
        '-- Push any pending data before print preview
        Me.PushData()

        '-- Then preview
        MyDocument.PrintDocument.Reset()

        Dim pp As New PrintPreviewDialog
        pp.Document = MyDocument.PrintDocument
        pp.WindowState = FormWindowState.Maximized
        ' Mono's preview leaves its own controller in the document; the one before it is put back.
        Dim controller As Printing.PrintController = MyDocument.PrintDocument.PrintController
        ' ShowDialog blocks until the preview window closes, so the saved controller is put back
        ' only after previewing ends.
        pp.ShowDialog(Me)
        MyDocument.PrintDocument.PrintController = controller
    End Sub

    ''' <summary>
    ''' A Retry result from frmPrint starts print-area selection on the graph. The main menu, the
    ''' toolbar and the tabs are disabled, and the current command is kept in
    ''' _activeCommandBeforePrint. The dialog is stored in _frmPrint before the command switches.
    ''' Any other result leaves the form unchanged. MdiParent must be a frmMain, or the casts throw.
    ''' </summary>
    Private Sub ShowPrintWindow(ByVal f As frmPrint)
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.Retry Then
            CType(Me.MdiParent, frmMain).MenuStrip.Enabled = False
            CType(Me.MdiParent, frmMain).ToolStrip.Enabled = False
            Me.MainTabControl.Enabled = False

            Me._printWindowSelectionMode = True
            Me._activeCommandBeforePrint = Me.ActiveCommand

            Me._frmPrint = f
            '-- This selection mode will com back to current form
            Me.ActiveCommand = ABGraphControl.Commands.SelectPrintArea
        End If
    End Sub

    ''' <summary>
    ''' Save the current document. If this is a new document,
    ''' the SaveAs dialog is shown.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Save() As Boolean
        ' Returns whether the write succeeded. A document that already has a file pushes pending
        ' edits and writes to its existing path without showing a dialog.
        If MyDocument.IsNewDocument Then
            '-- SaveAs() will push data before save
            '-- After a successful save, a SaveAsCompleted event is raised
            Return Me.SaveAs()
        Else
            Me.PushData()

            Return MyDocument.Save()
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the user confirms the dialog and MyDocument.Save(path) succeeds.
    ''' Cancelling or a failed save returns False and raises no event. The chosen folder and filter
    ''' index are stored in settings before the write, so they persist even if saving fails.
    ''' </summary>
    Public Function SaveAs() As Boolean
        '-- Shows SaveFileDialog

        Using dlg As New SaveFileDialog
            '-- Set dlg options
            dlg.AddExtension = True
            dlg.AutoUpgradeEnabled = True
            dlg.CheckFileExists = False
            dlg.CheckPathExists = True
            dlg.DefaultExt = "abv"
            dlg.Filter = "Ralrilia AB Verifier (*.abv)|*.abv|All files (*.*)|*.*"
            dlg.FilterIndex = 0
            dlg.OverwritePrompt = True
            dlg.SupportMultiDottedExtensions = True
            dlg.Title = "Save As"
            dlg.ValidateNames = True

            ' A new document is offered a sanitised job-based name in the last Save-As folder. An
            ' existing document is offered its current name and folder.
            If MyDocument.IsNewDocument Then
                '-- Set default filename
                dlg.FileName = GetPreferNewFileName()

                '-- Set initial directory
                dlg.InitialDirectory = My.Settings.LastSaveAsFolder
            Else
                '-- Set default filename
                dlg.FileName = IO.Path.GetFileNameWithoutExtension(MyDocument.FilePath)

                '-- Set initial directory
                dlg.InitialDirectory = IO.Path.GetDirectoryName(MyDocument.FilePath)
            End If

            If dlg.ShowDialog(Me) = DialogResult.OK Then
                My.Settings.SaveAsFilterIndex = dlg.FilterIndex
                My.Settings.LastSaveAsFolder = IO.Path.GetDirectoryName(dlg.FileName)
                My.Settings.Save()

                ' Text-box edits are copied in only after the user confirms, so a cancelled dialog
                ' leaves MyDocument untouched.
                Me.PushData()

                '-- Then saves the files
                If MyDocument.Save(dlg.FileName) Then
                    RaiseEvent SaveAsCompleted(Me, EventArgs.Empty)

                    Return True
                End If
            End If
        End Using

        Return False
    End Function

    ''' <summary>
    ''' ValidateChildren runs validation on enabled child controls first, so pending edits finish
    ''' before any value is read. While _PushDataRequired is set, every plot-info field and the
    ''' length, width and perimeter values are copied into MyDocument. The flag is then cleared, so
    ''' repeated calls copy nothing until it is set again.
    ''' </summary>
    Private Sub PushData()
        Me.ValidateChildren(ValidationConstraints.Enabled)

        If Me._PushDataRequired Then
            With MyDocument
                .Customer = Me.txtCustomer.Text
                .JobName = Me.txtJobName.Text
                .PoolAddress = Me.txtPoolAddress.Text
                .Contact = Me.txtContact.Text
                .Address = Me.txtAddress.Text
                .City = Me.txtCity.Text
                .Province = Me.txtProvince.Text
                .PostalCode = Me.txtPostalCode.Text
                .Phone = Me.txtPhone.Text
                .Fax = Me.txtFax.Text
                .Email = Me.txtEmail.Text
                .MeasuredBy = Me.txtMeasuredBy.Text
                .MeasuredByContact = Me.txtMeasuredByContact.Text
                .MeasuredByPhone = Me.txtMeasuredByPhone.Text
                .MeasuredByEmail = Me.txtMeasuredByEmail.Text
                .Notes = Me.txtNotes.Text
                .Length = Me.txtLength1.Value
                .Width = Me.txtWidth1.Value
                .Perimeter = Me.txtPerimeter1.Value
            End With

            Me._PushDataRequired = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same name precedence as SetWindowTitle, then replaces each character that is
    ''' invalid in a file name with an underscore, so "Pool A/B" becomes "Pool A_B". The IndexOfAny
    ''' check skips the loop when nothing needs replacing.
    ''' </summary>
    Private Function GetPreferNewFileName() As String
        Dim sFileName As String
        If String.IsNullOrEmpty(Me.txtJobName.Text.Trim()) Then
            If String.IsNullOrEmpty(MyDocument.JobName) Then
                sFileName = String.Format("Untitled{0}", Me._DocumentIndex)
            Else
                sFileName = MyDocument.JobName
            End If
        Else
            sFileName = Me.txtJobName.Text.Trim()
        End If

        If sFileName.IndexOfAny(System.IO.Path.GetInvalidFileNameChars) >= 0 Then
            Dim Index As Integer
            For Each c As Char In System.IO.Path.GetInvalidFileNameChars
                Index = sFileName.IndexOf(c)
                If Index >= 0 Then
                    sFileName = sFileName.Replace(c, Chr(95))
                End If
            Next
        End If

        Return sFileName
    End Function
#End Region

End Class
