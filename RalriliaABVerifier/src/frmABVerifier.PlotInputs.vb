' Wires the plot verifier form's inputs to its document and graph: graph events refresh grids, the
' status bar and printing, and document events update the title, the save controls and the
' drawing. Edits to the job and customer fields mark the document dirty and set _PushDataRequired.
' Customer names are searched in Main.CustomerTable under a Monitor lock with a 500 ms wait, and a
' picked customer, or a typed exact customer ID, fills the billing fields. Each distance is
' entered in a pair of boxes kept in step by a factor of 2.54; the stake and triangle distances
' are stored in MyDocument from the first box, then drive CalculateYB, RecalculateSecondaryPoints
' and a redraw, in that order. Code that writes fields turns _IsInitialized off around the writes
' so the change handlers it gates skip them.
Imports System.Threading
Imports System.Drawing.Drawing2D

Partial Friend NotInheritable Class frmABVerifier
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When a point moves on the graph, only the grid on the selected series tab of the plot tab
    ''' now showing re-reads its current row; on any other main tab nothing is refreshed.
    ''' </summary>
    Private Sub ABGraph_PointPositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABGraph.PointPositionChanged
        If MainTabControl.SelectedTab Is tabPrimaryPlot Then
            Dim PrimarySeries As TabPage = PrimarySeriesTabControl.SelectedTab
            If PrimarySeries.Tag IsNot Nothing AndAlso TypeOf (PrimarySeries.Tag) Is ABGridControl Then CType(PrimarySeries.Tag, ABGridControl).RefreshCurrentRow()
        ElseIf MainTabControl.SelectedTab Is tabSecondaryPlot Then
            Dim SecondarySeries As TabPage = SecondarySeriesTabControl.SelectedTab
            If SecondarySeries.Tag IsNot Nothing AndAlso TypeOf (SecondarySeries.Tag) Is ABGridControl Then CType(SecondarySeries.Tag, ABGridControl).RefreshCurrentRow()
        End If
    End Sub

    Private Sub ABGraph_StatusMessageChanged(ByVal sender As Object, ByVal e As ABGraphControl.MessageEventArgs) Handles ABGraph.StatusMessageChanged
        ToolStripStatusLabel.Text = e.Message
    End Sub

    Private Sub ABGraph_PointPickedError(ByVal sender As Object, ByVal e As ABGraphControl.MessageEventArgs) Handles ABGraph.PointPickedError
        MessageBox.Show(e.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Focus goes back to the graph after the message box closes, so keys such as Delete again
        ' reach ABGraph_KeyDown.
        ABGraph.Focus()
    End Sub

    ''' <summary>
    ''' Ends print-window selection. The parent's menu and toolbar and the main tabs are enabled
    ''' again, the print mode flag is cleared and the command active before printing is restored.
    ''' All of this happens before the two picked corners go to the print form and it is shown.
    ''' </summary>
    Private Sub ABGraph_WindowSelectionCompleted(ByVal sender As Object, ByVal e As ABGraphControl.WindowSelectionEventArgs) Handles ABGraph.WindowSelectionCompleted
        CType(Me.MdiParent, frmMain).MenuStrip.Enabled = True
        CType(Me.MdiParent, frmMain).ToolStrip.Enabled = True
        MainTabControl.Enabled = True
        _printWindowSelectionMode = False
        Me.ActiveCommand = _activeCommandBeforePrint
        _frmPrint.SetPrintArea(e.Point1, e.Point2)
        ShowPrintWindow(_frmPrint)
    End Sub

    Private Sub ABGraph_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ABGraph.KeyDown
        ' Only a bare Delete acts; Shift+Delete or Ctrl+Delete fall through. PerformClick runs the
        ' same handlers as choosing the delete menu item.
        If e.KeyCode = Keys.Delete AndAlso e.Modifiers = Keys.None Then
            Me.GraphControlDeleteObjectsMenuItem.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The debugger steps over this handler. The title is rebuilt each time the dirty state flips,
    ''' and the Save button and menu item are enabled exactly while the document is dirty.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub MyDocument_DirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyDocument.DirtyStateChanged
        SetWindowTitle()
        CType(Me.MdiParent, frmMain).btnSavePlot.Enabled = MyDocument.IsDirty
        CType(Me.MdiParent, frmMain).mnuFileSave.Enabled = MyDocument.IsDirty
    End Sub

    Private Sub MyDocument_GridVisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyDocument.GridVisibleChanged
        CType(Me.MdiParent, frmMain).btnGrid.Checked = MyDocument.GridVisible
    End Sub

    Private Sub MyDocument_RedrawRequired(ByVal sender As Object, ByVal e As EventArgs) Handles MyDocument.RedrawRequired
        ABGraph.DrawPlot(True)
    End Sub

    ''' <summary>
    ''' The sender must be the ABDocument that raised the event, because its PrintDocument is what
    ''' the graph prints into.
    ''' </summary>
    Private Sub MyDocument_PrintPlotNow(ByVal sender As Object, ByVal e As EventArgs) Handles MyDocument.PrintPlotNow
        ABGraph.PrintPlot(CType(sender, ABDocument).PrintDocument)
    End Sub


    ''' <summary>
    ''' Puts the caret in the first input of the tab just shown. Nothing happens until
    ''' _IsInitialized is set, so loading the form does not move focus.
    ''' </summary>
    Private Sub MainTabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MainTabControl.SelectedIndexChanged
        If _IsInitialized Then
            Dim CurrentTab As TabPage = MainTabControl.SelectedTab
            If CurrentTab Is tabPlotInfo Then
                txtJobName.SelectAll()
                txtJobName.Select()
                txtJobName.Focus()
            ElseIf CurrentTab Is tabPrimaryPlot Then
                ' With the first panel of the split collapsed its box is hidden, so the box in the
                ' second panel takes focus instead.
                If splABDistance.Panel1Collapsed Then
                    txtABDistance2.Select()
                    txtABDistance2.Focus()
                Else
                    txtABDistance1.Select()
                    txtABDistance1.Focus()
                End If
            ElseIf CurrentTab Is tabSecondaryPlot Then
                ' Same choice for the secondary plot's stake-distance pair.
                If splXYDistance.Panel1Collapsed Then
                    txtXYDistance2.Select()
                    txtXYDistance2.Focus()
                Else
                    txtXYDistance1.Select()
                    txtXYDistance1.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter acts like Tab across the info fields: focus moves forward through tab stops, into
    ''' nested containers, wrapping at the end.
    ''' </summary>
    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtJobName.KeyDown, txtAddress.KeyDown, txtCity.KeyDown, txtProvince.KeyDown, txtPostalCode.KeyDown, txtPhone.KeyDown, txtFax.KeyDown, txtEmail.KeyDown, txtContact.KeyDown, txtPoolAddress.KeyDown, txtMeasuredByPhone.KeyDown, txtMeasuredBy.KeyDown, txtMeasuredByContact.KeyDown, txtMeasuredByEmail.KeyDown, txtCustomer.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, TextBox), True, True, True, True)
            ' Suppressing the key keeps the Enter from also reaching the text box itself.
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Selecting all lets the user type a new customer over the old text; the timer then keeps
    ''' opening the suggestion list whenever matches exist (see SearchTimer_Tick).
    ''' </summary>
    Private Sub txtCustomer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomer.Enter
        txtCustomer.SelectAll()
        SearchTimer.Start()
    End Sub

    Private Sub txtCustomer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomer.Leave
        ' The timer is stopped first so it cannot reopen the list after focus has gone.
        SearchTimer.Stop()
        'If the cboCustomers control doesn't have the focus, then make sure it's DroppedDown property is set to false
        If Me.ActiveControl IsNot cboCustomers AndAlso cboCustomers.DroppedDown Then
            cboCustomers.DroppedDown = False
            ' Emptying the items also keeps a later Down key in txtCustomer from entering a stale
            ' list.
            cboCustomers.Items.Clear()
        End If
    End Sub

    Private Sub txtCustomer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomer.KeyDown
        ' Down enters the suggestion list only when it holds matches. Focus moves to the combo
        ' first, so the key NativeMethods.SendKeyDown sends reaches the combo rather than this
        ' box.
        If e.KeyCode = Keys.Down AndAlso cboCustomers.Items.Count > 0 Then
            cboCustomers.Select()
            e.SuppressKeyPress = True
            Try
                NativeMethods.SendKeyDown()
            Catch ex As EntryPointNotFoundException
                ' Without user32's SendInput (Mono) the list is opened directly.
                cboCustomers.DroppedDown = True
            End Try
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            If cboCustomers.Items.Count > 0 Then cboCustomers.Items.Clear()
            e.SuppressKeyPress = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fires both for typing and for code that sets Text. Code that fills fields clears
    ''' _IsInitialized first, so those writes neither mark the document dirty nor run a search.
    ''' </summary>
    Private Sub txtCustomer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomer.TextChanged
        If _IsInitialized Then
            MyDocument.SetDocumentDirty(False)
            _PushDataRequired = True
            ' _CustomerTextChanged tells txtCustomer_Validated that the text must be resolved when
            ' focus leaves.
            _CustomerTextChanged = True
            ' Old suggestions are dropped on every change, so the list only ever shows matches for
            ' the current text.
            If cboCustomers.Items.Count > 0 Then cboCustomers.Items.Clear()
            ' Searching starts at three characters and waits at most 500 ms for the lock on
            ' Main.CustomerTable. If another holder keeps the lock longer, this change simply
            ' yields no suggestions.
            If txtCustomer.TextLength >= 3 _
               AndAlso Monitor.TryEnter(Main.CustomerTable, 500) Then
                Try
                    Dim CustomerName As String = txtCustomer.Text
                    'Clean the customer name before passing it to the select method
                    If CustomerName.Contains("[") Then CustomerName = CustomerName.Replace("[", "")
                    If CustomerName.Contains("]") Then CustomerName = CustomerName.Replace("]", "")
                    ' A single quote would end the filter's string literal, so it is doubled:
                    ' O'Neil becomes O''Neil inside LIKE '%O''Neil%'.
                    If CustomerName.Contains("'") Then CustomerName = CustomerName.Replace("'", "''")
                    ' In a DataTable LIKE filter % and * are wildcards, and wrapping them in
                    ' brackets makes them match literally. That is why brackets the user typed are
                    ' stripped first.
                    If CustomerName.Contains("%") Then CustomerName = CustomerName.Replace("%", "[%]")
                    If CustomerName.Contains("*") Then CustomerName = CustomerName.Replace("*", "[*]")
                    ' The text is wrapped in % wildcards, so any bill name that contains it
                    ' anywhere matches.
                    Dim CustomerResult As dbCustomersRow() = CType(Main.CustomerTable.Select(String.Format("CUS_BillName LIKE '%{0}%'", CustomerName)), dbCustomersRow())
                    ' A search with 100 or more matches is not shown, so a vague term leaves the
                    ' list empty until more is typed. The sort uses the raw typed text, not the
                    ' escaped copy.
                    If CustomerResult.Length > 0 AndAlso CustomerResult.Length < 100 Then
                        Array.Sort(Of dbCustomersRow)(CustomerResult, New SortComboItemsByCustomer(txtCustomer.Text))
                        cboCustomers.Items.AddRange(CustomerResult)
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' Finally releases the lock even when the search throws, after its message has
                    ' been shown.
                    Monitor.Exit(Main.CustomerTable)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once per edit of the customer box: the flag is cleared first, so later validations
    ''' without new typing do nothing.
    ''' </summary>
    Private Sub txtCustomer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomer.Validated
        If _CustomerTextChanged Then
            _CustomerTextChanged = False
            ' A blank customer clears the billing fields, with _IsInitialized off so handlers
            ' gated on it ignore these writes.
            If String.IsNullOrEmpty(txtCustomer.Text.Trim()) Then
                _IsInitialized = False
                txtAddress.Clear()
                txtCity.Clear()
                txtProvince.Clear()
                txtPostalCode.Clear()
                txtPhone.Clear()
                txtFax.Clear()
                txtEmail.Clear()
                txtContact.Clear()
                _IsInitialized = True
            ElseIf Monitor.TryEnter(Main.CustomerTable, 500) Then
                Dim Customer As dbCustomersRow = Main.CustomerTable.FindByCUS_CustomerId(txtCustomer.Text.Trim)
                If Customer IsNot Nothing Then
                    _IsInitialized = False
                    ' A hit replaces the typed ID with the bill name. This raises
                    ' txtCustomer_TextChanged, which returns at once because _IsInitialized is
                    ' False.
                    txtCustomer.Text = Customer.CUS_BillName
                    txtAddress.Text = Customer.CUS_BillAddress
                    txtCity.Text = Customer.CUS_BillCity
                    txtProvince.Text = Customer.CUS_BillState
                    txtPostalCode.Text = Customer.CUS_BillPostalCode
                    txtPhone.Text = Customer.CUS_BillPhone
                    txtFax.Text = Customer.CUS_BillFax
                    txtEmail.Text = Customer.CUS_BillEMail
                    txtContact.Text = Customer.CUS_BillContactName
                    _IsInitialized = True
                End If
                Monitor.Exit(Main.CustomerTable)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The combo is visible only while its list is open and is hidden again when the list closes,
    ''' so normally only txtCustomer shows.
    ''' </summary>
    Private Sub cboCustomers_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles cboCustomers.DropDown
        cboCustomers.Visible = True
    End Sub

    Private Sub cboCustomers_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cboCustomers.DropDownClosed
        cboCustomers.Visible = False
    End Sub

    ''' <summary>
    ''' Leaving the list with a suggestion selected copies that customer's billing data into the
    ''' info fields. _IsInitialized is off during the copy, so the name write neither restarts the
    ''' search nor sets _CustomerTextChanged.
    ''' </summary>
    Private Sub cboCustomers_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboCustomers.Validating
        If cboCustomers.Items.Count > 0 AndAlso cboCustomers.SelectedItem IsNot Nothing Then
            Dim Customer As dbCustomersRow = CType(cboCustomers.SelectedItem, dbCustomersRow)
            If Customer IsNot Nothing Then
                _IsInitialized = False
                txtCustomer.Text = Customer.CUS_BillName
                txtAddress.Text = Customer.CUS_BillAddress
                txtCity.Text = Customer.CUS_BillCity
                txtProvince.Text = Customer.CUS_BillState
                txtPostalCode.Text = Customer.CUS_BillPostalCode
                txtPhone.Text = Customer.CUS_BillPhone
                txtFax.Text = Customer.CUS_BillFax
                txtEmail.Text = Customer.CUS_BillEMail
                txtContact.Text = Customer.CUS_BillContactName
                ' The document logo follows the customer ID: the listed IDs map to their named
                ' logos, and every other customer gets Main.Logos.Ralrilia.
                Select Case Customer.CUS_CustomerId
                    Case "C1378", "C2037"
                        MyDocument.Logo = Main.Logos.WelviLin
                    Case "C194", "C2945"
                        MyDocument.Logo = Main.Logos.SytaRa
                    Case "C202", "C673"
                        MyDocument.Logo = Main.Logos.TelreTia
                    Case "C204"
                        MyDocument.Logo = Main.Logos.DormeFen
                    Case Else
                        MyDocument.Logo = Main.Logos.Ralrilia
                End Select
                _IsInitialized = True
                ' The list is emptied and closed only after _IsInitialized is back on. An empty
                ' list also stops SearchTimer from reopening it.
                cboCustomers.Items.Clear()
                cboCustomers.DroppedDown = False
                MyDocument.SetDocumentDirty(False)
                _PushDataRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Polled while txtCustomer has focus. The list is open only while a form of this application
    ''' is active and matches exist, so switching to another application closes it.
    ''' </summary>
    Private Sub SearchTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SearchTimer.Tick
        cboCustomers.DroppedDown = (Form.ActiveForm IsNot Nothing AndAlso cboCustomers.Items.Count > 0)
    End Sub

    ''' <summary>
    ''' Flashes the notes box: odd counts paint it LightCoral and even counts white, so counts 1 to
    ''' 6 give three red flashes ending on white, and count 7 stops the timer.
    ''' </summary>
    Private Sub FlashTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles FlashTimer.Tick
        _FlashCount += 1
        If _FlashCount = 7 Then
            FlashTimer.Stop()
        Else
            If _FlashCount Mod 2 = 0 Then
                txtNotes.BackColor = Color.White
            Else
                txtNotes.BackColor = Color.LightCoral
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens an editor dialog on the current notes. The box changes only when the dialog returns OK
    ''' and its text differs under a case-sensitive String.Compare.
    ''' </summary>
    Private Sub txtNotes_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtNotes.MouseDoubleClick
        Try
            Dim NotesForm As New frmNotes(txtNotes.Text)
            If NotesForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso String.Compare(txtNotes.Text, NotesForm.Notes) <> 0 Then
                txtNotes.Text = NotesForm.Notes
                Document.SetDocumentDirty(False)
                _PushDataRequired = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the info text boxes. Modified is set by user edits, not by code assigning Text, so
    ''' programmatic fills never mark the document dirty. It is reset after use, so validating again
    ''' without a new edit does nothing.
    ''' </summary>
    Private Sub txtInfo_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtJobName.Validated, txtNotes.Validated, txtMeasuredBy.Validated, txtMeasuredByPhone.Validated, txtMeasuredByContact.Validated, txtMeasuredByEmail.Validated, txtPoolAddress.Validated, txtContact.Validated, txtEmail.Validated, txtFax.Validated, txtPhone.Validated, txtPostalCode.Validated, txtProvince.Validated, txtCity.Validated, txtAddress.Validated
        If CType(sender, TextBox).Modified Then
            MyDocument.SetDocumentDirty(False)
            _PushDataRequired = True
            CType(sender, TextBox).Modified = False
            ' Only a job name change refreshes the window title here.
            If sender Is txtJobName Then SetWindowTitle()
        End If
    End Sub

    ''' <summary>
    ''' Each length pair shows one value twice, the second box holding the first times 2.54. Only
    ''' changes whose Action is Manual are handled.
    ''' </summary>
    Private Sub txtLength_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtLength1.ValueChanged, txtLength2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            MyDocument.SetDocumentDirty(False)
            ' Entering 0 hands the length back to the graph: the override is cleared and the value
            ' becomes ABGraph.BoxLength, times 2.54 in the second box. For example, with a
            ' BoxLength of 20, a 0 typed into the second box becomes 50.8 there and 20 in the
            ' first.
            If e.NewValue = 0 Then
                MyDocument.LengthOverride = False
                If sender Is txtLength1 Then
                    e.NewValue = ABGraph.BoxLength
                Else
                    e.NewValue = ABGraph.BoxLength * 2.54
                End If
            Else
                MyDocument.LengthOverride = True
            End If
            _PushDataRequired = True
            ' Mirror step: typing 10 in the first box sets the second to 25.4, and typing 25.4 in
            ' the second sets the first to 10.
            If sender Is txtLength1 Then
                txtLength2.Value = e.NewValue * 2.54
            Else
                txtLength1.Value = e.NewValue / 2.54
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same scheme as the length pair, using the width override and ABGraph.BoxWidth when 0 is
    ''' entered.
    ''' </summary>
    Private Sub txtWidth_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtWidth1.ValueChanged, txtWidth2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            MyDocument.SetDocumentDirty(False)
            If e.NewValue = 0 Then
                MyDocument.WidthOverride = False
                If sender Is txtWidth1 Then
                    e.NewValue = ABGraph.BoxWidth
                Else
                    e.NewValue = ABGraph.BoxWidth * 2.54
                End If
            Else
                MyDocument.WidthOverride = True
            End If
            _PushDataRequired = True
            If sender Is txtWidth1 Then
                txtWidth2.Value = e.NewValue * 2.54
            Else
                txtWidth1.Value = e.NewValue / 2.54
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same scheme again for the perimeter, falling back to ABGraph.PlotPerimeter when 0 is
    ''' entered.
    ''' </summary>
    Private Sub txtPerimeter_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtPerimeter1.ValueChanged, txtPerimeter2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            MyDocument.SetDocumentDirty(False)
            If e.NewValue = 0 Then
                MyDocument.PerimeterOverride = False
                If sender Is txtPerimeter1 Then
                    e.NewValue = ABGraph.PlotPerimeter
                Else
                    e.NewValue = ABGraph.PlotPerimeter * 2.54
                End If
            Else
                MyDocument.PerimeterOverride = True
            End If
            _PushDataRequired = True
            If sender Is txtPerimeter1 Then
                txtPerimeter2.Value = e.NewValue * 2.54
            Else
                txtPerimeter1.Value = e.NewValue / 2.54
            End If
        End If
    End Sub


    ''' <summary>
    ''' Both boxes are mirrored, then the document always stores the first box's value, so the
    ''' geometry keeps the first box's units whichever box was typed in.
    ''' </summary>
    Private Sub txtABDistance_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtABDistance1.ValueChanged, txtABDistance2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            If sender Is txtABDistance1 Then
                txtABDistance2.Value = e.NewValue * 2.54
            Else
                txtABDistance1.Value = e.NewValue / 2.54
            End If

            MyDocument.PrimaryPlot.StakeDistance = txtABDistance1.Value
            MyDocument.SetDocumentDirty(False)

            ' Every primary point depends on the stake distance, so all of them are recalculated
            ' between BeginInit and EndInit. Finally makes sure EndInit runs even if a point
            ' throws.
            Try
                MyDocument.BeginInit()
                For Each Ser As ABSeries In MyDocument.PrimaryPlot.Series
                    For Each Pnt As ABPoint In Ser
                        Pnt.CalculateCoordinates(False)
                    Next
                Next
                ' Only the grid of the selected primary series tab is refreshed here.
                If PrimarySeriesTabControl.SelectedTab.Tag IsNot Nothing AndAlso TypeOf PrimarySeriesTabControl.SelectedTab.Tag Is ABGridControl Then
                    CType(PrimarySeriesTabControl.SelectedTab.Tag, ABGridControl).Refresh()
                End If
            Finally
                MyDocument.EndInit(False)
            End Try

            ' The secondary plot is rebuilt only once all its entered distances are positive,
            ' because a changed primary stake distance moves X and Y.
            If txtXYDistance1.Value > 0 AndAlso txtXA1.Value > 0 AndAlso txtXB1.Value > 0 _
            AndAlso txtYA1.Value > 0 Then
                ' CalculateYB runs first so that YB, IsSecondaryPlotValid and the secondary
                ' transformation matrix are current when RecalculateSecondaryPoints recomputes the
                ' secondary points.
                CalculateYB()

                RecalculateSecondaryPoints(False)
            End If
            ' The graph is redrawn even when the secondary inputs are incomplete, so the updated
            ' primary plot still shows.
            ABGraph.DrawPlot(True)
        End If
    End Sub

    ''' <summary>
    ''' The X-to-Y stake distance is mirrored and stored like the primary one. YB and the secondary
    ''' points are rebuilt on every change without a positivity check; CalculateYB itself falls back
    ''' to YB 0 and an invalid secondary plot when the sides do not form triangles.
    ''' </summary>
    Private Sub txtXYDistance_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtXYDistance1.ValueChanged, txtXYDistance2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            If sender Is txtXYDistance1 Then
                txtXYDistance2.Value = e.NewValue * 2.54
            Else
                txtXYDistance1.Value = e.NewValue / 2.54
            End If
            MyDocument.SecondaryPlot.StakeDistance = txtXYDistance1.Value
            MyDocument.SetDocumentDirty(False)

            CalculateYB()

            RecalculateSecondaryPoints(False)
            ABGraph.DrawPlot(True)
        End If
    End Sub

    ''' <summary>
    ''' The XA, XB and YA handlers follow one pattern: store the measurement from the first box,
    ''' then rebuild YB and the secondary points and redraw.
    ''' </summary>
    Private Sub txtXA1_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtXA1.ValueChanged, txtXA2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            If sender Is txtXA1 Then
                txtXA2.Value = e.NewValue * 2.54
            Else
                txtXA1.Value = e.NewValue / 2.54
            End If
            MyDocument.SecondaryPlot.XA = txtXA1.Value
            MyDocument.SetDocumentDirty(False)

            CalculateYB()

            RecalculateSecondaryPoints(False)
            ABGraph.DrawPlot(True)
        End If
    End Sub

    ''' <summary>
    ''' Distance from X to B, stored as SecondaryPlot.XB.
    ''' </summary>
    Private Sub txtXB1_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtXB1.ValueChanged, txtXB2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            If sender Is txtXB1 Then
                txtXB2.Value = e.NewValue * 2.54
            Else
                txtXB1.Value = e.NewValue / 2.54
            End If
            MyDocument.SecondaryPlot.XB = txtXB1.Value
            MyDocument.SetDocumentDirty(False)

            CalculateYB()

            RecalculateSecondaryPoints(False)
            ABGraph.DrawPlot(True)
        End If
    End Sub

    ''' <summary>
    ''' Distance from Y to A, stored as SecondaryPlot.YA. YB is never typed but derived from it in
    ''' CalculateYB.
    ''' </summary>
    Private Sub txtYA1_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtYA1.ValueChanged, txtYA2.ValueChanged
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            If sender Is txtYA1 Then
                txtYA2.Value = e.NewValue * 2.54
            Else
                txtYA1.Value = e.NewValue / 2.54
            End If
            MyDocument.SecondaryPlot.YA = txtYA1.Value
            MyDocument.SetDocumentDirty(False)

            CalculateYB()

            RecalculateSecondaryPoints(False)
            ABGraph.DrawPlot(True)
        End If
    End Sub

    ''' <summary>
    ''' Checks that the primary stake distance, XA and XB can form a real triangle: every side
    ''' positive and each pair summing strictly more than the third. Sides 10, 6, 8 pass; 10, 3, 7
    ''' fail because 3 + 7 is not more than 10, which would put X on the line AB.
    ''' </summary>
    Private Function IsPointXValid() As Boolean
        Dim a As Double
        Dim b As Double
        Dim c As Double

        With MyDocument
            a = .PrimaryPlot.StakeDistance
            b = .SecondaryPlot.XA
            c = .SecondaryPlot.XB
        End With

        'Ensure that dimensions obey triangle law
        'A + B > C
        'A + C > B
        'B + C > A
        If a > 0.0 AndAlso b > 0.0 AndAlso c > 0.0 _
        AndAlso (a + b > c) AndAlso (b + c > a) AndAlso (a + c > b) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Places point X in a frame with A at the origin and B on the positive x-axis at distance a,
    ''' using x = (a²+b²−c²)/(2a) and y = √(b²−x²). With a=10, XA=6 and XB=8: x = (100+36−64)/20 =
    ''' 3.6 and y = √(36−12.96) = 4.8, giving (3.6, 4.8).
    ''' </summary>
    Private Function CalculatePointX() As PointF
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim xDist As Double
        Dim yDist As Double

        With MyDocument
            a = .PrimaryPlot.StakeDistance
            b = .SecondaryPlot.XA
            c = .SecondaryPlot.XB
        End With

        If a > 0.0 AndAlso b > 0.0 AndAlso c > 0.0 Then
            xDist = ((a ^ 2) + (b ^ 2) - (c ^ 2)) / (2 * a)
            yDist = b ^ 2 - xDist ^ 2
            ' y is always taken positive, so X lies on one side of AB. A non-positive y²
            ' (collinear or impossible sides), or any non-positive side, returns PointF.Empty,
            ' which is (0, 0).
            If yDist > 0.0 Then Return New PointF(CType(xDist, Single), CType(Math.Sqrt(yDist), Single))
        End If

        Return PointF.Empty
    End Function

    ''' <summary>
    ''' Same construction for point Y from the primary stake distance, YA and YB, so it must run
    ''' after YB has been stored.
    ''' </summary>
    Private Function CalculatePointY() As PointF
        Dim d As Double
        Dim e As Double
        Dim f As Double
        Dim xDist As Double
        Dim yDist As Double

        With MyDocument
            d = .PrimaryPlot.StakeDistance
            e = .SecondaryPlot.YA
            f = .SecondaryPlot.YB
        End With

        If d > 0.0 AndAlso e > 0.0 AndAlso f > 0.0 Then
            xDist = ((d ^ 2) + (e ^ 2) - (f ^ 2)) / (2 * d)
            yDist = e ^ 2 - xDist ^ 2
            If yDist > 0.0 Then Return New PointF(CType(xDist, Single), CType(Math.Sqrt(yDist), Single))
        End If

        Return PointF.Empty
    End Function

    ''' <summary>
    ''' Derives YB from the five entered distances: p = A-B, q = X-A, r = X-B, c = X-Y and e = Y-A.
    ''' Triangle ABX gives the angle at X between XA and XB, and triangle AXY gives the angle at X
    ''' between XA and XY. Their difference (a sum with FlipY) is the angle between XB and XY, and
    ''' the law of cosines in triangle BXY then yields YB.
    ''' </summary>
    Private Sub CalculateYB()
        If IsPointXValid() = True _
        AndAlso MyDocument.SecondaryPlot.YA > 0 Then

            Dim c As Double
            Dim e As Double
            Dim p As Double
            Dim q As Double
            Dim r As Double
            Dim cosP As Double
            Dim cosQ As Double
            Dim alpha As Double
            With MyDocument
                p = .PrimaryPlot.StakeDistance
                c = .SecondaryPlot.StakeDistance
                q = .SecondaryPlot.XA
                r = .SecondaryPlot.XB
                e = .SecondaryPlot.YA
            End With

            ' This is the angle at X opposite AB. For p=10, q=6, r=8: (36+64−100)/96 = 0, so 90
            ' degrees.
            cosP = ((q ^ 2) + (r ^ 2) - (p ^ 2)) / (2 * q * r)

            ' This is the angle at X opposite YA. For q=6, c=6, e=6: (36+36−36)/72 = 0.5, so 60
            ' degrees. A zero X-Y distance divides by zero here, giving infinity or NaN, which
            ' fails the range test below.
            cosQ = (q ^ 2 + c ^ 2 - e ^ 2) / (2 * q * c)

            ' Cosines outside −1..1 mean the sides cannot close into triangles, and such inputs
            ' fall through to the reset at the end.
            If Math.Abs(cosP) <= 1.0 AndAlso Math.Abs(cosQ) <= 1.0 Then
                ' Continuing the example: without FlipY, alpha = cos(60° − 90°) ≈ 0.866; with
                ' FlipY, alpha = cos(60° + 90°) ≈ −0.866, which puts Y on the other side of the XA
                ' line.
                alpha = Math.Cos(Math.Acos(cosQ) - Math.Acos(cosP) * CDbl(IIf(MyDocument.SecondaryPlot.FlipY = True, -1, 1)))

                ' YB² = r² + c² − 2rc·alpha, here 64 + 36 − 96·0.866 ≈ 16.86, so YB ≈ 4.11. With
                ' FlipY it is 100 + 83.14 = 183.14, so YB ≈ 13.53.
                Dim lengthYB As Double = ((r ^ 2) + (c ^ 2) - (2 * r * c * alpha))
                If lengthYB > 0 Then
                    txtYB1.Value = Math.Sqrt(lengthYB)
                    txtYB2.Value = txtYB1.Value * 2.54
                    ' YB is stored before CalculatePointY, which reads it from the document.
                    MyDocument.SecondaryPlot.YB = txtYB1.Value
                    MyDocument.SecondaryPlot.IsSecondaryPlotValid = True
                    'Calculate secondary transformation matrix
                    Dim ptX As PointF = CalculatePointX()
                    Dim ptY As PointF = CalculatePointY()

                    ' This is the direction of the X-to-Y line in degrees. Atan2 keeps the quadrant,
                    ' so the secondary stake line points from X toward Y. FlipY negates the points' X
                    ' before this matrix, so with FlipY the line is turned a further 180 degrees.
                    Dim angleX As Double = Math.Atan2(CDbl(ptY.Y - ptX.Y), CDbl(ptY.X - ptX.X)) * 180.0 / Math.PI + CDbl(IIf(MyDocument.SecondaryPlot.FlipY = True, 180, 0))
                    ' The rotation comes first and the translation is appended after it, so the
                    ' secondary origin maps onto X and a point at (c, 0) lands c along the X-to-Y
                    ' direction from X.
                    Dim xformMatrix As New System.Drawing.Drawing2D.Matrix
                    xformMatrix.Rotate(CType(angleX, Single))
                    xformMatrix.Translate(ptX.X, ptX.Y, Drawing2D.MatrixOrder.Append)
                    MyDocument.SecondaryPlot.SecondaryTransformationMatrix = xformMatrix
                    ' Exit Sub skips the reset below, which every failed check reaches.
                    Exit Sub
                End If
            End If
        End If
        'If we couldn't calculate a valid YB value just set it to 0.0
        txtYB1.Value = 0
        txtYB2.Value = 0
        MyDocument.SecondaryPlot.YB = 0.0
        MyDocument.SecondaryPlot.IsSecondaryPlotValid = False
        ' All three secondary outputs are reset together, so a failed calculation leaves no matrix
        ' from earlier inputs behind.
        MyDocument.SecondaryPlot.SecondaryTransformationMatrix = Nothing
    End Sub

    ''' <summary>
    ''' Recomputes every point of every secondary series between BeginInit and EndInit(False),
    ''' passing IsInitializing to each point, then refreshes the grid on the selected secondary
    ''' series tab. Finally makes sure EndInit runs even if a point throws.
    ''' </summary>
    Private Sub RecalculateSecondaryPoints(ByVal IsInitializing As Boolean)
        Try
            MyDocument.BeginInit()
            For Each Ser As ABSeries In MyDocument.SecondaryPlot.Series
                For Each Pnt As ABPoint In Ser
                    Pnt.CalculateCoordinates(IsInitializing)
                Next
            Next
            If SecondarySeriesTabControl.SelectedTab.Tag IsNot Nothing AndAlso TypeOf SecondarySeriesTabControl.SelectedTab.Tag Is ABGridControl Then
                CType(SecondarySeriesTabControl.SelectedTab.Tag, ABGridControl).Refresh()
            End If
        Finally
            MyDocument.EndInit(False)
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws the series tabs. A tab whose Tag is a String is the add-series tab and shows
    ''' only the plus icon at its centre. Other tabs get their text rotated −90 degrees about the
    ''' tab centre: blue on a sky-blue fill when selected, black otherwise.
    ''' </summary>
    Private Sub SeriesTabControl_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles PrimarySeriesTabControl.DrawItem, SecondarySeriesTabControl.DrawItem
        Try
            Dim SeriesTabControl As TabControl = DirectCast(sender, TabControl)
            ' Skips draw requests whose index has no tab.
            If SeriesTabControl.TabCount >= e.Index + 1 Then
                Dim SeriesTab As TabPage = SeriesTabControl.TabPages(e.Index)
                Dim TabIconBounds As Rectangle = Rectangle.Inflate(SeriesTabControl.GetTabRect(e.Index), -1, -1)
                Dim TabTextLocation As New Point(TabIconBounds.X + TabIconBounds.Width \ 2 + 1, TabIconBounds.Y + TabIconBounds.Height \ 2)
                If TypeOf (SeriesTab.Tag) Is String Then
                    e.Graphics.DrawIcon(My.Resources.PlusSign, TabTextLocation.X - 7, TabTextLocation.Y - 7)
                Else
                    Dim TabText As String = SeriesTab.Text
                    Dim myMatrix As New Matrix()
                    If e.State = DrawItemState.Selected Then e.Graphics.FillRectangle(Brushes.SkyBlue, TabIconBounds)
                    ' RotateAt turns the drawing about the tab centre, so the string placed at
                    ' that centre runs vertically through the tab.
                    myMatrix.RotateAt(-90, TabTextLocation)
                    e.Graphics.Transform = myMatrix
                    e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                    Select Case e.State
                        Case DrawItemState.Selected
                            e.Graphics.DrawString(TabText, e.Font, Brushes.Blue, CSng(TabTextLocation.X), CSng(TabTextLocation.Y), _CenterStringFormat)
                        Case Else
                            e.Graphics.DrawString(TabText, e.Font, Brushes.Black, CSng(TabTextLocation.X), CSng(TabTextLocation.Y), _CenterStringFormat)
                    End Select
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When a series tab strip itself gets focus, the focus is passed to the grid of its selected
    ''' tab so keyboard input reaches the grid.
    ''' </summary>
    Private Sub SeriesTabControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrimarySeriesTabControl.GotFocus, SecondarySeriesTabControl.GotFocus
        If _IsInitialized Then
            Dim SeriesTabControl As TabControl = DirectCast(sender, TabControl)
            If SeriesTabControl.SelectedTab.Tag IsNot Nothing AndAlso TypeOf (SeriesTabControl.SelectedTab.Tag) Is ABGridControl Then
                Dim GridControl As ABGridControl = CType(SeriesTabControl.SelectedTab.Tag, ABGridControl)
                GridControl.Select()
                GridControl.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' String-tagged tabs act as buttons. Selecting 'AddPrimarySeries' or 'AddSecondarySeries'
    ''' builds an 'Extra Points' series with default settings and lets the user edit it in
    ''' frmSeriesInfo before it joins the plot; any other string tag does nothing here.
    ''' </summary>
    Private Sub SeriesTabControl_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles PrimarySeriesTabControl.Selecting, SecondarySeriesTabControl.Selecting
        If _IsInitialized AndAlso TypeOf (e.TabPage.Tag) Is String Then
            Dim TabName As String = CStr(e.TabPage.Tag)
            Dim ActivePlot As ABPlot = Nothing

            If TabName = "AddPrimarySeries" Then
                ActivePlot = MyDocument.PrimaryPlot
            ElseIf TabName = "AddSecondarySeries" Then
                ActivePlot = MyDocument.SecondaryPlot
            End If

            If ActivePlot IsNot Nothing Then
                Dim NewSeries As New ABSeries(ActivePlot, 50)
                With NewSeries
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
                Dim SeriesForm As New frmSeriesInfo(NewSeries)
                ' Only on OK is the series added to the plot and given its own tab. Otherwise the
                ' selection is cancelled, so the current tab stays shown and the plot is
                ' unchanged. The dialog is disposed in both cases.
                If SeriesForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ActivePlot.Series.Add(NewSeries)
                    AddSeriesTabPage(CType(sender, TabControl), NewSeries)
                    MyDocument.SetDocumentDirty(False)
                Else
                    e.Cancel = True
                End If
                SeriesForm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' After an OK in the Selecting handler the selection still lands on the add-series tab, so it
    ''' is moved to the tab at the index just before it.
    ''' </summary>
    Private Sub SeriesTabControl_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles PrimarySeriesTabControl.Selected, SecondarySeriesTabControl.Selected
        If _IsInitialized Then
            If TypeOf (e.TabPage.Tag) Is String Then
                'Select the previous tab when selecting the AddSeries tab
                CType(sender, TabControl).SelectTab(e.TabPageIndex - 1)
            ElseIf TypeOf (e.TabPage.Tag) Is ABGridControl Then
                Dim TabGrid As ABGridControl = CType(e.TabPage.Tag, ABGridControl)
                TabGrid.Select()
                TabGrid.Focus()
                ' DoEvents processes pending messages so the focus change takes effect before the
                ' handler returns.
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left double-click on a grid tab opens its properties. The tab is stored in the context
    ''' menu's Tag, and then the Properties item's Click handlers run as if the item had been chosen
    ''' from that menu.
    ''' </summary>
    Private Sub SeriesTabControl_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrimarySeriesTabControl.MouseDoubleClick, SecondarySeriesTabControl.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim SeriesTabControl As TabControl = CType(sender, TabControl)
            If TypeOf (SeriesTabControl.SelectedTab.Tag) Is ABGridControl Then
                TabControlContextMenuStrip.Tag = SeriesTabControl.SelectedTab
                TabControlPropertiesMenuItem.PerformClick()
            End If
        End If
    End Sub

End Class
