' Shows a preferences dialog that copies the saved settings into its controls when it is built,
' then lets change handlers record whether a plot redraw or a restart is needed. Those handlers
' only count edits made after Load, because the constructor's own assignments also raise change
' events. The dialog binds the shared dealer table to a grid, subscribing to its row events while
' holding a short lock and unsubscribing when the form closes. OK validates the stake and
' break-point labels, writes every setting and pushes dealer edits through a table adapter. Cancel
' leaves the settings untouched and rolls the dealer table back.
Imports System.Windows.Forms
Imports System.Data
Imports System.Threading

Friend NotInheritable Class frmPreferences

    ''' <summary>
    ''' False while the constructor fills the controls, so the change events those assignments raise
    ''' leave the flags below clear; Load sets it to True.
    ''' </summary>
    Private _IsInitialized As Boolean
    ''' <summary>
    ''' Set by a point size change or any color change after Load, and read back through
    ''' RedrawRequired.
    ''' </summary>
    Private _NeedRedrawPlot As Boolean
    ''' <summary>
    ''' Set by edits to the recent-document count, the stake labels or the break labels; OK then
    ''' shows a notice that those take effect on the next start.
    ''' </summary>
    Private _NeedRestart As Boolean
    ''' <summary>
    ''' Set by the shared dealer table's row events; it decides whether OK writes the table to the
    ''' database and whether Cancel rejects its changes.
    ''' </summary>
    Private _DealersDatabaseChanged As Boolean
    ''' <summary>
    ''' True only once the row handlers have been attached, so FormClosed removes handlers that were
    ''' actually added.
    ''' </summary>
    Private _RemoveHandlerRequired As Boolean

    ''' <summary>
    ''' ActiveDocument may be Nothing; then the document labels stay blank and the info group's Tag
    ''' stays Nothing, which keeps that group hidden.
    ''' </summary>
    Public Sub New(ByVal ActiveDocument As ABDocument)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cboStakeColor.LoadStandardColors()
        cboStakeLabelColor.LoadStandardColors()

        ' The color lists are filled before the settings below assign each combo's Value.
        cboDataPointsLabelColor.LoadStandardColors()
        cboDataPointsSeriesColor.LoadStandardColors()

        cboShallowBreakLabelColor.LoadStandardColors()
        cboShallowBreakSeriesColor.LoadStandardColors()

        cboHopperBreakLabelColor.LoadStandardColors()
        cboHopperBreakSeriesColor.LoadStandardColors()

        'Align colors
        cboStakeColor.ColorPanelOffset = New Size(29, 42)
        ' Each series combo and its label combo get the same offset, so the two color panels of a
        ' pair sit at one spot; the four pairs use the four combinations of 29/204 and 42/194.
        cboStakeLabelColor.ColorPanelOffset = New Size(29, 42)

        cboDataPointsSeriesColor.ColorPanelOffset = New Size(204, 42)
        cboDataPointsLabelColor.ColorPanelOffset = New Size(204, 42)

        cboShallowBreakSeriesColor.ColorPanelOffset = New Size(29, 194)
        cboShallowBreakLabelColor.ColorPanelOffset = New Size(29, 194)


        cboHopperBreakSeriesColor.ColorPanelOffset = New Size(204, 194)
        cboHopperBreakLabelColor.ColorPanelOffset = New Size(204, 194)

        '*** Load settings
        'Drafting
        chkAllowDecimalFeet.Checked = My.Settings.AllowDecimalFeet
        ' These assignments run before Load, so their change events find _IsInitialized False and
        ' mark nothing.
        chkAllowGreaterThan12.Checked = My.Settings.AllowInchesGreaterThan12
        chkAddStepDimension.Checked = My.Settings.AddStepDimensionAfterConverting
        ' OK saves this value through Convert.ToByte, so the control's range must stay within 0 to
        ' 255 or saving overflows.
        txtNumberOfRecentDocuments.Value = My.Settings.NumberOfRecentDocuments
        txtFirstPointNumber.Value = My.Settings.DataPointStartNumber
        txtInvalidPointSoundFile.Text = My.Settings.InvalidPointSoundFile

        'Measuring Company
        txtMeasureCompanyName.Text = My.Settings.MeasuredBy
        txtMeasureCompanyContact.Text = My.Settings.MeasuredByContact
        txtMeasureCompanyPhone.Text = My.Settings.MeasuredByPhone
        txtMeasureCompanyEmail.Text = My.Settings.MeasuredByEmail

        'Plot setup
        txtPrimaryStake1.Text = My.Settings.PrimaryStakeLabel1
        txtPrimaryStake2.Text = My.Settings.PrimaryStakeLabel2
        txtSecondaryStake1.Text = My.Settings.SecondaryStakeLabel1
        txtSecondaryStake2.Text = My.Settings.SecondaryStakeLabel2

        cboStakeColor.Value = My.Settings.StakeColor
        cboStakeLabelColor.Value = My.Settings.StakeLabelColor

        txtDataPointPrefix.Text = My.Settings.DataPointNumberPrefix
        cboDataPointsSeriesColor.Value = My.Settings.DataPointColor
        cboDataPointsLabelColor.Value = My.Settings.DataPointLabel
        txtDataPointsLayer.Text = My.Settings.DataPointLayer


        'Break Line
        txtShallowBreakPoint1.Text = My.Settings.ShallowBreakPoint1
        txtShallowBreakPoint2.Text = My.Settings.ShallowBreakPoint2
        cboShallowBreakSeriesColor.Value = My.Settings.ShallowBreakColor
        cboShallowBreakLabelColor.Value = My.Settings.ShallowBreakLabel

        txtHopperBreakPoint1.Text = My.Settings.HopperBreakPoint1
        txtHopperBreakPoint2.Text = My.Settings.HopperBreakPoint2
        cboHopperBreakSeriesColor.Value = My.Settings.HopperBreakColor
        cboHopperBreakLabelColor.Value = My.Settings.HopperBreakLabel

        'Drafting tab
        tbrDataPointSize.Value = My.Settings.DataPointSize
        ' TrackBar.Value throws if the stored setting lies outside the bar's Minimum..Maximum, so
        ' the designer ranges must cover every saved value.
        tbrSnapSensitive.Value = My.Settings.SnapSensitive
        tbrSnapBoxSize.Value = My.Settings.SnapPointSize
        tbrSelectionSensitive.Value = My.Settings.SelectionSensitive
        tbrDragSensitive.Value = My.Settings.DragSensitive
        chkAllowPointDragged.Checked = My.Settings.AllowDragPoint

        ' Binds the dealer grid and attaches the row handlers; if the table lock is not obtained,
        ' the grid is disabled instead.
        InitCustomersDataGridView()

        grpMeasureCompany.Visible = True
        lblRegisteredName.Text = Main.LoginName
        lblExpiredDate.Text = Main.ExpiredDate.ToShortDateString()

        If ActiveDocument IsNot Nothing Then
            With ActiveDocument
                lblFileName.Text = System.IO.Path.GetFileName(.FilePath)
                lblFilePath.Text = System.IO.Path.GetDirectoryName(.FilePath)
                lblCreatedOn.Text = .CreatedOnDate.ToLongDateString
                lblDomain.Text = .CreatedOnDomain
                lblComputer.Text = .CreatedOnComputer
                lblCreatedBy.Text = .CreatedByUser
                lblLastSavedBy.Text = .LastSavedByUser

                ' The Tag holds the document, and it is the only thing the expiry-label
                ' double-click checks before showing this group.
                grpActiveDocumentInfo.Tag = ActiveDocument
            End With
        End If
    End Sub

    ''' <summary>
    ''' Main.CustomerTable outlives this form; without detaching, the table would keep calling the
    ''' closed form's handlers and keep the form alive.
    ''' </summary>
    Private Sub frmPreferences_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If _RemoveHandlerRequired Then
            'Customer DB update
            RemoveHandler Main.CustomerTable.CustomerRowChanged, AddressOf CustomerRowChanged
            RemoveHandler Main.CustomerTable.CustomerRowDeleted, AddressOf CustomerRowDeleted
        End If

    End Sub

    ''' <summary>
    ''' Runs after the constructor has loaded every control, so from here on change events count as
    ''' user edits.
    ''' </summary>
    Private Sub frmPreferences_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _IsInitialized = True
    End Sub

    ''' <summary>
    ''' Lets the caller learn, after the dialog closes, whether the point size or a color was
    ''' changed.
    ''' </summary>
    Public ReadOnly Property RedrawRequired() As Boolean

        Get
            Return _NeedRedrawPlot

        End Get
    End Property

    ''' <summary>
    ''' Builds ten text columns, each mapped to a CUS_ table field through DataPropertyName, then
    ''' binds the shared table through CustomersBindingSource.
    ''' </summary>
    Private Sub InitCustomersDataGridView()
        'Define the dataGridView columns
        Dim columnCustomerNumber As New DataGridViewTextBoxColumn()
        With columnCustomerNumber
            .HeaderText = "Dealer#"
            .Name = "columnCustomerId"
            ' Dealer# and name are frozen so they stay visible while scrolling sideways; frozen
            ' columns must be leftmost, which the AddRange order below keeps.
            .Frozen = True
            .Width = 50
            .ValueType = GetType(System.String)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DataPropertyName = "CUS_CustomerId"
        End With

        Dim columnName As New DataGridViewTextBoxColumn()
        With columnName
            .HeaderText = "Dealer Name"
            .Name = "columnBillName"
            .Frozen = True
            .Width = 100
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillName"
        End With

        Dim columnAddress As New DataGridViewTextBoxColumn()
        With columnAddress
            .HeaderText = "Address"
            .Name = "columnAddress"
            .Width = 150
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillAddress"
        End With

        Dim columnCity As New DataGridViewTextBoxColumn()
        With columnCity
            .HeaderText = "City"
            .Name = "columnCity"
            .Width = 90
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillCity"
        End With

        Dim columnState As New DataGridViewTextBoxColumn()
        With columnState
            .HeaderText = "Province"
            .Name = "columnState"
            .Width = 60
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillState"
        End With

        Dim columnPostalCode As New DataGridViewTextBoxColumn()
        With columnPostalCode
            .HeaderText = "Postal Code"
            .Name = "columnPostalCode"
            .Width = 90
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillPostalCode"
        End With

        Dim columnPhone As New DataGridViewTextBoxColumn()
        With columnPhone
            .HeaderText = "Phone"
            .Name = "columnPhone"
            .Width = 100
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillPhone"
        End With

        Dim columnFax As New DataGridViewTextBoxColumn()
        With columnFax
            .HeaderText = "Fax"
            .Name = "columnFax"
            .Width = 100
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillFax"
        End With

        Dim columnEMail As New DataGridViewTextBoxColumn()
        With columnEMail
            .HeaderText = "Email"
            .Name = "columnEMail"
            .Width = 150
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillEMail"
        End With

        Dim columnContact As New DataGridViewTextBoxColumn()
        With columnContact
            .HeaderText = "Contact"
            .Name = "columnContactName"
            .Width = 80
            .ValueType = GetType(System.String)
            .DataPropertyName = "CUS_BillContactName"
        End With

        ' The order of this array sets the display order, so the two frozen columns come first.
        dgvCustomers.Columns.AddRange(New DataGridViewColumn() {columnCustomerNumber, columnName, columnAddress, columnCity, _
                  columnState, columnPostalCode, columnPhone, columnFax, columnEMail, columnContact})

        ' Set before the data source is assigned below, so binding does not add a column for every
        ' other table field.
        dgvCustomers.AutoGenerateColumns = False
        ' Waits up to 1000 ms for the lock on the shared table that other code may hold; on
        ' timeout the grid is disabled, no handlers are added and _RemoveHandlerRequired stays
        ' False.
        If Monitor.TryEnter(Main.CustomerTable, 1000) Then
            Try
                Me.CustomersBindingSource.DataSource = Main.CustomerTable

                'Customer DB update
                AddHandler Main.CustomerTable.CustomerRowChanged, AddressOf CustomerRowChanged
                AddHandler Main.CustomerTable.CustomerRowDeleted, AddressOf CustomerRowDeleted
                ' Tells FormClosed that there are handlers to remove.
                _RemoveHandlerRequired = True
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Releases the lock whether binding succeeded or threw; the lock covers only
                ' binding and subscribing, not the user's later edits.
                Monitor.Exit(Main.CustomerTable)
            End Try
        Else
            dgvCustomers.Enabled = False
        End If

    End Sub

    Private Sub dgvCustomers_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles dgvCustomers.CellParsing
        Try
            ' The column is matched by its bound field name rather than its header text, so
            ' renaming the header does not change this rule.
            If Me.dgvCustomers.Columns(e.ColumnIndex).DataPropertyName = Main.CustomerTable.CUS_BillEMailColumn.ColumnName Then
                e.Value = CType(e.Value, String).ToLower
            Else
                e.Value = CType(e.Value, String).ToUpper
            End If

            ' Tells the grid that the value is final, so it skips its own conversion; if the case
            ' change throws, this line is not reached and the grid parses the value itself.
            e.ParsingApplied = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the table's constraint exceptions into dealer-specific messages and sets e.Cancel for
    ''' the recognised cases; any other error shows only its raw message.
    ''' </summary>
    Private Sub dgvCustomers_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvCustomers.DataError
        If TypeOf e.Exception Is ConstraintException Then
            'Only CustomerID was set as unique
            MessageBox.Show("This dealer# is already exist. Please choose a different one.", _
                             My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True


        ElseIf TypeOf e.Exception Is NoNullAllowedException Then
            ' Finds which non-null column failed by searching the exception message for the column
            ' name, so this depends on the message text containing it.
            If e.Exception.Message.Contains(Main.CustomerTable.CUS_CustomerIdColumn.ColumnName) Then
                'Only CustomerID was set as AllowNull = False
                MessageBox.Show("Please enter a unique dealer# for this record.", _
                             My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True

            ElseIf e.Exception.Message.Contains(Main.CustomerTable.CUS_BillNameColumn.ColumnName) Then
                MessageBox.Show("Please enter the dealer name.", _
                     My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
            Else
                MessageBox.Show(e.Exception.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Else
            MessageBox.Show(e.Exception.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Both row handlers set the same flag; they fire for grid edits and for any other change to
    ''' the shared table while the dialog is open.
    ''' </summary>
    Private Sub CustomerRowChanged(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        _DealersDatabaseChanged = True
    End Sub

    Private Sub CustomerRowDeleted(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        _DealersDatabaseChanged = True
    End Sub

    ''' <summary>
    ''' Reveals the document info group only when a document was passed to the constructor.
    ''' </summary>
    Private Sub lblExpiredDate_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExpiredDate.MouseDoubleClick
        If Not grpActiveDocumentInfo.Tag Is Nothing Then
            grpActiveDocumentInfo.Visible = True

        End If
    End Sub

#Region "Drafting settings"


    ''' <summary>
    ''' Draws a preview of the data point: a full-width horizontal line and a filled circle whose
    ''' diameter is the slider value, centred 2 px up and left of the box centre. For a 100x40 box
    ''' with size 8, the line is at y=18 and the circle's bounds are (44,14) with size 8x8.
    ''' </summary>
    Private Sub picDataPointSize_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picDataPointSize.Paint
        Dim p1X As Integer = 0
        Dim p2X As Integer = picDataPointSize.Size.Width
        Dim PointX As Integer = picDataPointSize.Size.Width \ 2 - 2
        Dim PointY As Integer = picDataPointSize.Size.Height \ 2 - 2

        e.Graphics.Clear(Color.Black)
        e.Graphics.DrawLine(Pens.Green, p1X, PointY, p2X, PointY)
        e.Graphics.FillEllipse(Brushes.Green, PointX - tbrDataPointSize.Value \ 2, PointY - tbrDataPointSize.Value \ 2, _
                                 tbrDataPointSize.Value, tbrDataPointSize.Value)

    End Sub

    ''' <summary>
    ''' Repaints the preview and, after Load, marks that the plot must be redrawn.
    ''' </summary>
    Private Sub tbrDataPointSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrDataPointSize.ValueChanged
        If _IsInitialized Then
            picDataPointSize.Refresh()
            _NeedRedrawPlot = True
        End If
    End Sub

    ''' <summary>
    ''' Draws the snap box preview as a 2 px yellow square whose side is the slider value, centred
    ''' the same way as the data point preview; the pen is created here, so Using disposes it.
    ''' </summary>
    Private Sub picSnapBoxSize_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picSnapBoxSize.Paint
        Dim PointX As Integer = picSnapBoxSize.Size.Width \ 2 - 2
        Dim PointY As Integer = picSnapBoxSize.Size.Height \ 2 - 2

        Using pen As New Pen(Color.Yellow)
            pen.Width = 2

            e.Graphics.Clear(Color.Black)
            e.Graphics.DrawRectangle(pen, PointX - tbrSnapBoxSize.Value \ 2, PointY - tbrSnapBoxSize.Value \ 2, _
                                 tbrSnapBoxSize.Value, tbrSnapBoxSize.Value)
        End Using
    End Sub

    ''' <summary>
    ''' Only repaints the preview; a snap box change sets neither the redraw flag nor the restart
    ''' flag.
    ''' </summary>
    Private Sub tbrSnapBoxSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrSnapBoxSize.ValueChanged
        If _IsInitialized Then
            picSnapBoxSize.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A change in the recent-document count only applies after a restart.
    ''' </summary>
    Private Sub txtNumberOfRecentDocuments_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumberOfRecentDocuments.ValueChanged
        If _IsInitialized Then

        _NeedRestart = True
        End If
    End Sub


#End Region

#Region "Stake and series settings"

    ''' <summary>
    ''' TextChanged fires on every keystroke, but the flag is only ever set to True, so typing and
    ''' then undoing still triggers the restart notice.
    ''' </summary>
    Private Sub StakeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSecondaryStake2.TextChanged, txtSecondaryStake1.TextChanged, txtPrimaryStake2.TextChanged, txtPrimaryStake1.TextChanged
        If _IsInitialized Then _NeedRestart = True
    End Sub

    Private Sub BreakLabelChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShallowBreakPoint2.TextChanged, txtShallowBreakPoint1.TextChanged, txtHopperBreakPoint2.TextChanged, txtHopperBreakPoint1.TextChanged
        If _IsInitialized Then _NeedRestart = True
    End Sub

    ''' <summary>
    ''' Color changes only need a redraw, not a restart.
    ''' </summary>
    Private Sub cboColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataPointsLabelColor.ValueChanged, cboDataPointsSeriesColor.ValueChanged, cboHopperBreakLabelColor.ValueChanged, cboHopperBreakSeriesColor.ValueChanged, cboShallowBreakLabelColor.ValueChanged, cboShallowBreakSeriesColor.ValueChanged, cboStakeColor.ValueChanged, cboStakeLabelColor.ValueChanged
        If _IsInitialized Then
            _NeedRedrawPlot = True


        End If

    End Sub

#End Region

#Region " Save settings on disk "

    ''' <summary>
    ''' The chosen path replaces the text box content; OK saves it trimmed.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Dim dialog As New OpenFileDialog
            dialog.Filter = "Wave Document (*.wav)|*.wav|All Files (*.*)|*.*"
            dialog.FilterIndex = 0
            dialog.Title = "Select"
            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtInvalidPointSoundFile.Text = dialog.FileName
                txtInvalidPointSoundFile.SelectAll()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each check below shows a message, switches to tab index 1, focuses the offending box and
    ''' exits before any setting is written, so nothing is saved until every check passes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'Check for duplicate text
        If String.IsNullOrEmpty(txtPrimaryStake1.Text.Trim) Then
            MessageBox.Show("Primary stake label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtPrimaryStake1.Select()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtPrimaryStake2.Text.Trim) Then
            MessageBox.Show("Primary stake label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtPrimaryStake2.Select()
            Exit Sub
        End If

        ' Both sides are trimmed and String.Compare is case-sensitive here, so "P1 " and "P1" are
        ' treated as the same label while "p1" and "P1" are not.
        If String.Compare(txtPrimaryStake1.Text.Trim, txtPrimaryStake2.Text.Trim) = 0 Then
            MessageBox.Show("Primary stake labels cannot be the same.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtPrimaryStake2.SelectAll()
            txtPrimaryStake2.Select()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtSecondaryStake1.Text.Trim) Then
            MessageBox.Show("Secondary stake label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtSecondaryStake1.Select()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtSecondaryStake2.Text.Trim) Then
            MessageBox.Show("Secondary stake label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtSecondaryStake2.Select()
            Exit Sub
        End If

        If String.Compare(txtSecondaryStake1.Text.Trim, txtSecondaryStake2.Text.Trim) = 0 Then
            MessageBox.Show("Secondary stake labels cannot be the same.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtSecondaryStake2.SelectAll()
            txtSecondaryStake2.Select()
            Exit Sub
        End If

        ' Secondary label 1 is checked against both primaries here and label 2 in the next block;
        ' together with the earlier checks, all four stake labels must differ.
        If String.Compare(txtPrimaryStake1.Text.Trim, txtSecondaryStake1.Text.Trim) = 0 _
        OrElse String.Compare(txtPrimaryStake2.Text.Trim, txtSecondaryStake1.Text.Trim) = 0 Then
            MessageBox.Show("Secondary stake label cannot be the same with primary stake label.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtSecondaryStake1.SelectAll()
            txtSecondaryStake1.Select()
            Exit Sub
        End If

        If String.Compare(txtPrimaryStake1.Text.Trim, txtSecondaryStake2.Text.Trim) = 0 _
            OrElse String.Compare(txtPrimaryStake2.Text.Trim, txtSecondaryStake2.Text.Trim) = 0 Then
            MessageBox.Show("Secondary stake label cannot be the same with primary stake label.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtSecondaryStake2.SelectAll()
            txtSecondaryStake2.Select()
            Exit Sub
        End If

        ' Each break-point pair must be non-empty and distinct within itself; shallow and hopper
        ' labels are not compared with each other or with the stake labels.
        If String.IsNullOrEmpty(txtShallowBreakPoint1.Text.Trim) Then
            MessageBox.Show("First shallow break point label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtShallowBreakPoint1.Select()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtShallowBreakPoint2.Text.Trim) Then
            MessageBox.Show("Second shallow break point label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtShallowBreakPoint2.Select()
            Exit Sub
        End If

        If String.Compare(txtShallowBreakPoint1.Text.Trim, txtShallowBreakPoint2.Text.Trim) = 0 Then
            MessageBox.Show("Shallow break point labels cannot be the same.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtShallowBreakPoint2.SelectAll()
            txtShallowBreakPoint2.Select()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtHopperBreakPoint1.Text.Trim) Then
            MessageBox.Show("First hopper break point label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtHopperBreakPoint1.Select()
            Exit Sub
        End If

        If String.IsNullOrEmpty(txtHopperBreakPoint2.Text.Trim) Then
            MessageBox.Show("Second hopper break point label cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtHopperBreakPoint2.Select()
            Exit Sub
        End If

        If String.Compare(txtHopperBreakPoint1.Text.Trim, txtHopperBreakPoint2.Text.Trim) = 0 Then
            MessageBox.Show("Hopper break point labels cannot be the same.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TabControl.SelectedIndex = 1
            txtHopperBreakPoint2.SelectAll()
            txtHopperBreakPoint2.Select()
            Exit Sub
        End If

        ' An empty or blank layer falls back to "PLOT"; a non-empty layer is saved untrimmed at
        ' the DataPointLayer line below.
        If String.IsNullOrEmpty(txtDataPointsLayer.Text.Trim) Then
            txtDataPointsLayer.Text = "PLOT"
        End If

        '*** Save to disk

        'Drafting
        My.Settings.AllowDecimalFeet = chkAllowDecimalFeet.Checked
        My.Settings.AllowInchesGreaterThan12 = chkAllowGreaterThan12.Checked
        My.Settings.AddStepDimensionAfterConverting = chkAddStepDimension.Checked
        ' Convert.ToByte throws if the control allows values above 255, and that exception is not
        ' caught in this method.
        My.Settings.NumberOfRecentDocuments = Convert.ToByte(txtNumberOfRecentDocuments.Value)
        My.Settings.DataPointStartNumber = Convert.ToInt32(txtFirstPointNumber.Value)
        My.Settings.InvalidPointSoundFile = txtInvalidPointSoundFile.Text.Trim

        'Measuring Company
        My.Settings.MeasuredBy = txtMeasureCompanyName.Text.Trim
        My.Settings.MeasuredByContact = txtMeasureCompanyContact.Text.Trim
        My.Settings.MeasuredByPhone = txtMeasureCompanyPhone.Text.Trim
        My.Settings.MeasuredByEmail = txtMeasureCompanyEmail.Text.Trim

        'Plot setup
        My.Settings.PrimaryStakeLabel1 = txtPrimaryStake1.Text.Trim
        My.Settings.PrimaryStakeLabel2 = txtPrimaryStake2.Text.Trim
        My.Settings.SecondaryStakeLabel1 = txtSecondaryStake1.Text.Trim
        My.Settings.SecondaryStakeLabel2 = txtSecondaryStake2.Text.Trim

        My.Settings.StakeColor = cboStakeColor.Value
        My.Settings.StakeLabelColor = cboStakeLabelColor.Value

        My.Settings.DataPointNumberPrefix = txtDataPointPrefix.Text.Trim
        My.Settings.DataPointColor = cboDataPointsSeriesColor.Value
        My.Settings.DataPointLabel = cboDataPointsLabelColor.Value
        My.Settings.DataPointLayer = txtDataPointsLayer.Text

        'Break Line
        My.Settings.ShallowBreakPoint1 = txtShallowBreakPoint1.Text.Trim
        My.Settings.ShallowBreakPoint2 = txtShallowBreakPoint2.Text.Trim

        My.Settings.ShallowBreakColor = cboShallowBreakSeriesColor.Value
        My.Settings.ShallowBreakLabel = cboShallowBreakLabelColor.Value

        My.Settings.HopperBreakPoint1 = txtHopperBreakPoint1.Text.Trim
        My.Settings.HopperBreakPoint2 = txtHopperBreakPoint2.Text.Trim
        My.Settings.HopperBreakColor = cboHopperBreakSeriesColor.Value
        My.Settings.HopperBreakLabel = cboHopperBreakLabelColor.Value

        'Drafting Tab
        My.Settings.DataPointSize = tbrDataPointSize.Value
        My.Settings.SnapSensitive = tbrSnapSensitive.Value
        My.Settings.SnapPointSize = tbrSnapBoxSize.Value
        My.Settings.SelectionSensitive = tbrSelectionSensitive.Value
        My.Settings.DragSensitive = tbrDragSensitive.Value
        My.Settings.AllowDragPoint = chkAllowPointDragged.Checked

        ' My.Settings changes live only in memory until Save writes them to the user settings
        ' file.
        My.Settings.Save()

        ' This notice follows the save, so the new values are already stored when it appears.
        If _NeedRestart Then
            MessageBox.Show("You have changed some settings that will take effect next time when the program starts.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' Dealer rows were changed in memory as the user edited. This pushes them to the database,
        ' and AcceptChanges then clears their row states. The row still being edited is ended
        ' first; one that cannot be committed, such as a new row without a dealer#, is dropped.
        Try
            Me.CustomersBindingSource.EndEdit()
        Catch ex As Exception
            Me.CustomersBindingSource.CancelEdit()
        End Try
        ' Update sends each pending insert, update and delete according to its RowState; if it
        ' throws, AcceptChanges is skipped, the rows keep their pending state, and the dialog
        ' still closes with OK.
        If _DealersDatabaseChanged Then
            Try
                Dim dataAdapter As New dbCustomersDataTableAdapter
                dataAdapter.Update(Main.CustomerTable)
                Main.CustomerTable.AcceptChanges()

            Catch ex As Exception
                MessageBox.Show("There was an error updating Dealers database:" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

        ' OK is returned even when the dealer update failed, because the settings were already
        ' saved.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Settings need no rollback, because My.Settings is only assigned in btnOK_Click.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click


        ' RejectChanges reverts every pending change in the shared table, not only those made in
        ' this dialog; it runs only when a row event was seen.
        If _DealersDatabaseChanged Then Main.CustomerTable.RejectChanges()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


#End Region

End Class
