<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreferences
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim lblDataPointsLabelColor As System.Windows.Forms.Label
        Dim lblDataPointsSeriesColor As System.Windows.Forms.Label
        Dim lblDataPointsPrefix As System.Windows.Forms.Label
        Dim lblHopperBreakLabelColor As System.Windows.Forms.Label
        Dim lblHopperBreakSeriesColor As System.Windows.Forms.Label
        Dim lblHopperBreakPoint2 As System.Windows.Forms.Label
        Dim lblHopperBreakPoint1 As System.Windows.Forms.Label
        Dim lblShallowBreakLabelColor As System.Windows.Forms.Label
        Dim lblShallowBreakSeriesColor As System.Windows.Forms.Label
        Dim lblShallowBreakPoint2 As System.Windows.Forms.Label
        Dim lblShallowBreakPoint1 As System.Windows.Forms.Label
        Dim lblPrimaryStake1 As System.Windows.Forms.Label
        Dim lblPrimaryStake2 As System.Windows.Forms.Label
        Dim lblSecondaryStake2 As System.Windows.Forms.Label
        Dim lblSecondaryStake1 As System.Windows.Forms.Label
        Dim lblStakeLabelColor As System.Windows.Forms.Label
        Dim lblStakeColor As System.Windows.Forms.Label
        Dim lblMeasureCompanyEmail As System.Windows.Forms.Label
        Dim lblMeasureCompanyPhone As System.Windows.Forms.Label
        Dim lblMeasureCompanyContact As System.Windows.Forms.Label
        Dim lblMeasureCompanyName As System.Windows.Forms.Label
        Dim lblInvalidPointSoundFile As System.Windows.Forms.Label
        Dim lblFirstPointNumber As System.Windows.Forms.Label
        Dim lblNumberOfRecentDocuments As System.Windows.Forms.Label
        Dim lblSnapSensitive As System.Windows.Forms.Label
        Dim lblSnapBoxSize As System.Windows.Forms.Label
        Dim lblDragSensitive As System.Windows.Forms.Label
        Dim lblSelectionSensitive As System.Windows.Forms.Label
        Dim lblDataPointSize As System.Windows.Forms.Label
        Dim lblExpiredOn As System.Windows.Forms.Label
        Dim lblRegisteredTo As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label6 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Me.grpMeasureCompany = New System.Windows.Forms.GroupBox
        Me.txtMeasureCompanyEmail = New System.Windows.Forms.TextBox
        Me.txtMeasureCompanyPhone = New System.Windows.Forms.TextBox
        Me.txtMeasureCompanyContact = New System.Windows.Forms.TextBox
        Me.txtMeasureCompanyName = New System.Windows.Forms.TextBox
        Me.lblDataPointsLayer = New System.Windows.Forms.Label
        Me.grpDataPoints = New System.Windows.Forms.GroupBox
        Me.cboDataPointsSeriesColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboDataPointsLabelColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.txtDataPointsLayer = New System.Windows.Forms.TextBox
        Me.txtDataPointPrefix = New System.Windows.Forms.TextBox
        Me.grpHopperBreak = New System.Windows.Forms.GroupBox
        Me.cboHopperBreakSeriesColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboHopperBreakLabelColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.txtHopperBreakPoint2 = New System.Windows.Forms.TextBox
        Me.txtHopperBreakPoint1 = New System.Windows.Forms.TextBox
        Me.grpShallowBreak = New System.Windows.Forms.GroupBox
        Me.cboShallowBreakSeriesColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboShallowBreakLabelColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.txtShallowBreakPoint2 = New System.Windows.Forms.TextBox
        Me.txtShallowBreakPoint1 = New System.Windows.Forms.TextBox
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tpgGeneral = New System.Windows.Forms.TabPage
        Me.txtNumberOfRecentDocuments = New System.Windows.Forms.NumericUpDown
        Me.txtFirstPointNumber = New System.Windows.Forms.NumericUpDown
        Me.chkAddStepDimension = New System.Windows.Forms.CheckBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtInvalidPointSoundFile = New System.Windows.Forms.TextBox
        Me.chkAllowGreaterThan12 = New System.Windows.Forms.CheckBox
        Me.chkAllowDecimalFeet = New System.Windows.Forms.CheckBox
        Me.tpgSeries = New System.Windows.Forms.TabPage
        Me.grpStakes = New System.Windows.Forms.GroupBox
        Me.cboStakeColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboStakeLabelColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.txtSecondaryStake2 = New System.Windows.Forms.TextBox
        Me.txtSecondaryStake1 = New System.Windows.Forms.TextBox
        Me.txtPrimaryStake2 = New System.Windows.Forms.TextBox
        Me.txtPrimaryStake1 = New System.Windows.Forms.TextBox
        Me.tpgDrafting = New System.Windows.Forms.TabPage
        Me.tbrDataPointSize = New System.Windows.Forms.TrackBar
        Me.picDataPointSize = New System.Windows.Forms.PictureBox
        Me.tbrSnapBoxSize = New System.Windows.Forms.TrackBar
        Me.tbrDragSensitive = New System.Windows.Forms.TrackBar
        Me.chkAllowPointDragged = New System.Windows.Forms.CheckBox
        Me.tbrSelectionSensitive = New System.Windows.Forms.TrackBar
        Me.picSnapBoxSize = New System.Windows.Forms.PictureBox
        Me.tbrSnapSensitive = New System.Windows.Forms.TrackBar
        Me.tpgDealers = New System.Windows.Forms.TabPage
        Me.dgvCustomers = New System.Windows.Forms.DataGridView
        Me.CustomersBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.tpgRegistration = New System.Windows.Forms.TabPage
        Me.grpActiveDocumentInfo = New System.Windows.Forms.GroupBox
        Me.lblCreatedOn = New System.Windows.Forms.Label
        Me.lblLastSavedBy = New System.Windows.Forms.Label
        Me.lblCreatedBy = New System.Windows.Forms.Label
        Me.lblComputer = New System.Windows.Forms.Label
        Me.lblDomain = New System.Windows.Forms.Label
        Me.lblFilePath = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.lblExpiredDate = New System.Windows.Forms.Label
        Me.lblRegisteredName = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        lblDataPointsLabelColor = New System.Windows.Forms.Label
        lblDataPointsSeriesColor = New System.Windows.Forms.Label
        lblDataPointsPrefix = New System.Windows.Forms.Label
        lblHopperBreakLabelColor = New System.Windows.Forms.Label
        lblHopperBreakSeriesColor = New System.Windows.Forms.Label
        lblHopperBreakPoint2 = New System.Windows.Forms.Label
        lblHopperBreakPoint1 = New System.Windows.Forms.Label
        lblShallowBreakLabelColor = New System.Windows.Forms.Label
        lblShallowBreakSeriesColor = New System.Windows.Forms.Label
        lblShallowBreakPoint2 = New System.Windows.Forms.Label
        lblShallowBreakPoint1 = New System.Windows.Forms.Label
        lblPrimaryStake1 = New System.Windows.Forms.Label
        lblPrimaryStake2 = New System.Windows.Forms.Label
        lblSecondaryStake2 = New System.Windows.Forms.Label
        lblSecondaryStake1 = New System.Windows.Forms.Label
        lblStakeLabelColor = New System.Windows.Forms.Label
        lblStakeColor = New System.Windows.Forms.Label
        lblMeasureCompanyEmail = New System.Windows.Forms.Label
        lblMeasureCompanyPhone = New System.Windows.Forms.Label
        lblMeasureCompanyContact = New System.Windows.Forms.Label
        lblMeasureCompanyName = New System.Windows.Forms.Label
        lblInvalidPointSoundFile = New System.Windows.Forms.Label
        lblFirstPointNumber = New System.Windows.Forms.Label
        lblNumberOfRecentDocuments = New System.Windows.Forms.Label
        lblSnapSensitive = New System.Windows.Forms.Label
        lblSnapBoxSize = New System.Windows.Forms.Label
        lblDragSensitive = New System.Windows.Forms.Label
        lblSelectionSensitive = New System.Windows.Forms.Label
        lblDataPointSize = New System.Windows.Forms.Label
        lblExpiredOn = New System.Windows.Forms.Label
        lblRegisteredTo = New System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Label4 = New System.Windows.Forms.Label
        Label5 = New System.Windows.Forms.Label
        Label6 = New System.Windows.Forms.Label
        Label7 = New System.Windows.Forms.Label
        Label3 = New System.Windows.Forms.Label
        Me.grpMeasureCompany.SuspendLayout()
        Me.grpDataPoints.SuspendLayout()
        Me.grpHopperBreak.SuspendLayout()
        Me.grpShallowBreak.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tpgGeneral.SuspendLayout()
        CType(Me.txtNumberOfRecentDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstPointNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgSeries.SuspendLayout()
        Me.grpStakes.SuspendLayout()
        Me.tpgDrafting.SuspendLayout()
        CType(Me.tbrDataPointSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDataPointSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbrSnapBoxSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbrDragSensitive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbrSelectionSensitive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSnapBoxSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbrSnapSensitive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgDealers.SuspendLayout()
        CType(Me.dgvCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomersBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgRegistration.SuspendLayout()
        Me.grpActiveDocumentInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDataPointsLabelColor
        '
        lblDataPointsLabelColor.AutoSize = True
        lblDataPointsLabelColor.Location = New System.Drawing.Point(6, 82)
        lblDataPointsLabelColor.Name = "lblDataPointsLabelColor"
        lblDataPointsLabelColor.Size = New System.Drawing.Size(63, 13)
        lblDataPointsLabelColor.TabIndex = 4
        lblDataPointsLabelColor.Text = "Label Color:"
        '
        'lblDataPointsSeriesColor
        '
        lblDataPointsSeriesColor.AutoSize = True
        lblDataPointsSeriesColor.Location = New System.Drawing.Point(6, 55)
        lblDataPointsSeriesColor.Name = "lblDataPointsSeriesColor"
        lblDataPointsSeriesColor.Size = New System.Drawing.Size(66, 13)
        lblDataPointsSeriesColor.TabIndex = 2
        lblDataPointsSeriesColor.Text = "Series Color:"
        '
        'lblDataPointsPrefix
        '
        lblDataPointsPrefix.AutoSize = True
        lblDataPointsPrefix.Location = New System.Drawing.Point(6, 29)
        lblDataPointsPrefix.Name = "lblDataPointsPrefix"
        lblDataPointsPrefix.Size = New System.Drawing.Size(36, 13)
        lblDataPointsPrefix.TabIndex = 0
        lblDataPointsPrefix.Text = "Prefix:"
        '
        'lblHopperBreakLabelColor
        '
        lblHopperBreakLabelColor.AutoSize = True
        lblHopperBreakLabelColor.Location = New System.Drawing.Point(6, 82)
        lblHopperBreakLabelColor.Name = "lblHopperBreakLabelColor"
        lblHopperBreakLabelColor.Size = New System.Drawing.Size(63, 13)
        lblHopperBreakLabelColor.TabIndex = 6
        lblHopperBreakLabelColor.Text = "Label Color:"
        '
        'lblHopperBreakSeriesColor
        '
        lblHopperBreakSeriesColor.AutoSize = True
        lblHopperBreakSeriesColor.Location = New System.Drawing.Point(6, 55)
        lblHopperBreakSeriesColor.Name = "lblHopperBreakSeriesColor"
        lblHopperBreakSeriesColor.Size = New System.Drawing.Size(66, 13)
        lblHopperBreakSeriesColor.TabIndex = 4
        lblHopperBreakSeriesColor.Text = "Series Color:"
        '
        'lblHopperBreakPoint2
        '
        lblHopperBreakPoint2.AutoSize = True
        lblHopperBreakPoint2.Location = New System.Drawing.Point(121, 29)
        lblHopperBreakPoint2.Name = "lblHopperBreakPoint2"
        lblHopperBreakPoint2.Size = New System.Drawing.Size(47, 13)
        lblHopperBreakPoint2.TabIndex = 2
        lblHopperBreakPoint2.Text = "Point #2"
        '
        'lblHopperBreakPoint1
        '
        lblHopperBreakPoint1.AutoSize = True
        lblHopperBreakPoint1.Location = New System.Drawing.Point(6, 29)
        lblHopperBreakPoint1.Name = "lblHopperBreakPoint1"
        lblHopperBreakPoint1.Size = New System.Drawing.Size(47, 13)
        lblHopperBreakPoint1.TabIndex = 0
        lblHopperBreakPoint1.Text = "Point #1"
        '
        'lblShallowBreakLabelColor
        '
        lblShallowBreakLabelColor.AutoSize = True
        lblShallowBreakLabelColor.Location = New System.Drawing.Point(6, 82)
        lblShallowBreakLabelColor.Name = "lblShallowBreakLabelColor"
        lblShallowBreakLabelColor.Size = New System.Drawing.Size(63, 13)
        lblShallowBreakLabelColor.TabIndex = 6
        lblShallowBreakLabelColor.Text = "Label Color:"
        '
        'lblShallowBreakSeriesColor
        '
        lblShallowBreakSeriesColor.AutoSize = True
        lblShallowBreakSeriesColor.Location = New System.Drawing.Point(6, 55)
        lblShallowBreakSeriesColor.Name = "lblShallowBreakSeriesColor"
        lblShallowBreakSeriesColor.Size = New System.Drawing.Size(66, 13)
        lblShallowBreakSeriesColor.TabIndex = 4
        lblShallowBreakSeriesColor.Text = "Series Color:"
        '
        'lblShallowBreakPoint2
        '
        lblShallowBreakPoint2.AutoSize = True
        lblShallowBreakPoint2.Location = New System.Drawing.Point(121, 29)
        lblShallowBreakPoint2.Name = "lblShallowBreakPoint2"
        lblShallowBreakPoint2.Size = New System.Drawing.Size(47, 13)
        lblShallowBreakPoint2.TabIndex = 2
        lblShallowBreakPoint2.Text = "Point #2"
        '
        'lblShallowBreakPoint1
        '
        lblShallowBreakPoint1.AutoSize = True
        lblShallowBreakPoint1.Location = New System.Drawing.Point(6, 29)
        lblShallowBreakPoint1.Name = "lblShallowBreakPoint1"
        lblShallowBreakPoint1.Size = New System.Drawing.Size(47, 13)
        lblShallowBreakPoint1.TabIndex = 0
        lblShallowBreakPoint1.Text = "Point #1"
        '
        'lblPrimaryStake1
        '
        lblPrimaryStake1.AutoSize = True
        lblPrimaryStake1.Location = New System.Drawing.Point(6, 29)
        lblPrimaryStake1.Name = "lblPrimaryStake1"
        lblPrimaryStake1.Size = New System.Drawing.Size(75, 13)
        lblPrimaryStake1.TabIndex = 0
        lblPrimaryStake1.Text = "Primary Stake:"
        '
        'lblPrimaryStake2
        '
        lblPrimaryStake2.AutoSize = True
        lblPrimaryStake2.Location = New System.Drawing.Point(139, 29)
        lblPrimaryStake2.Name = "lblPrimaryStake2"
        lblPrimaryStake2.Size = New System.Drawing.Size(25, 13)
        lblPrimaryStake2.TabIndex = 2
        lblPrimaryStake2.Text = "and"
        '
        'lblSecondaryStake2
        '
        lblSecondaryStake2.AutoSize = True
        lblSecondaryStake2.Location = New System.Drawing.Point(139, 55)
        lblSecondaryStake2.Name = "lblSecondaryStake2"
        lblSecondaryStake2.Size = New System.Drawing.Size(25, 13)
        lblSecondaryStake2.TabIndex = 6
        lblSecondaryStake2.Text = "and"
        '
        'lblSecondaryStake1
        '
        lblSecondaryStake1.AutoSize = True
        lblSecondaryStake1.Location = New System.Drawing.Point(6, 55)
        lblSecondaryStake1.Name = "lblSecondaryStake1"
        lblSecondaryStake1.Size = New System.Drawing.Size(92, 13)
        lblSecondaryStake1.TabIndex = 4
        lblSecondaryStake1.Text = "Secondary Stake:"
        '
        'lblStakeLabelColor
        '
        lblStakeLabelColor.AutoSize = True
        lblStakeLabelColor.Location = New System.Drawing.Point(6, 109)
        lblStakeLabelColor.Name = "lblStakeLabelColor"
        lblStakeLabelColor.Size = New System.Drawing.Size(94, 13)
        lblStakeLabelColor.TabIndex = 10
        lblStakeLabelColor.Text = "Stake Label Color:"
        '
        'lblStakeColor
        '
        lblStakeColor.AutoSize = True
        lblStakeColor.Location = New System.Drawing.Point(6, 82)
        lblStakeColor.Name = "lblStakeColor"
        lblStakeColor.Size = New System.Drawing.Size(65, 13)
        lblStakeColor.TabIndex = 8
        lblStakeColor.Text = "Stake Color:"
        '
        'lblMeasureCompanyEmail
        '
        lblMeasureCompanyEmail.AutoSize = True
        lblMeasureCompanyEmail.Location = New System.Drawing.Point(6, 78)
        lblMeasureCompanyEmail.Name = "lblMeasureCompanyEmail"
        lblMeasureCompanyEmail.Size = New System.Drawing.Size(35, 13)
        lblMeasureCompanyEmail.TabIndex = 6
        lblMeasureCompanyEmail.Text = "Email:"
        '
        'lblMeasureCompanyPhone
        '
        lblMeasureCompanyPhone.AutoSize = True
        lblMeasureCompanyPhone.Location = New System.Drawing.Point(227, 52)
        lblMeasureCompanyPhone.Name = "lblMeasureCompanyPhone"
        lblMeasureCompanyPhone.Size = New System.Drawing.Size(41, 13)
        lblMeasureCompanyPhone.TabIndex = 4
        lblMeasureCompanyPhone.Text = "Phone:"
        '
        'lblMeasureCompanyContact
        '
        lblMeasureCompanyContact.AutoSize = True
        lblMeasureCompanyContact.Location = New System.Drawing.Point(6, 52)
        lblMeasureCompanyContact.Name = "lblMeasureCompanyContact"
        lblMeasureCompanyContact.Size = New System.Drawing.Size(47, 13)
        lblMeasureCompanyContact.TabIndex = 2
        lblMeasureCompanyContact.Text = "Contact:"
        '
        'lblMeasureCompanyName
        '
        lblMeasureCompanyName.AutoSize = True
        lblMeasureCompanyName.Location = New System.Drawing.Point(6, 26)
        lblMeasureCompanyName.Name = "lblMeasureCompanyName"
        lblMeasureCompanyName.Size = New System.Drawing.Size(38, 13)
        lblMeasureCompanyName.TabIndex = 0
        lblMeasureCompanyName.Text = "Name:"
        '
        'lblInvalidPointSoundFile
        '
        lblInvalidPointSoundFile.AutoSize = True
        lblInvalidPointSoundFile.Location = New System.Drawing.Point(18, 164)
        lblInvalidPointSoundFile.Name = "lblInvalidPointSoundFile"
        lblInvalidPointSoundFile.Size = New System.Drawing.Size(236, 13)
        lblInvalidPointSoundFile.TabIndex = 7
        lblInvalidPointSoundFile.Text = "Play this sound when the entered point is invalid:"
        '
        'lblFirstPointNumber
        '
        lblFirstPointNumber.AutoSize = True
        lblFirstPointNumber.Location = New System.Drawing.Point(18, 134)
        lblFirstPointNumber.Name = "lblFirstPointNumber"
        lblFirstPointNumber.Size = New System.Drawing.Size(177, 13)
        lblFirstPointNumber.TabIndex = 5
        lblFirstPointNumber.Text = "First point number in the main series:"
        '
        'lblNumberOfRecentDocuments
        '
        lblNumberOfRecentDocuments.AutoSize = True
        lblNumberOfRecentDocuments.Location = New System.Drawing.Point(18, 108)
        lblNumberOfRecentDocuments.Name = "lblNumberOfRecentDocuments"
        lblNumberOfRecentDocuments.Size = New System.Drawing.Size(147, 13)
        lblNumberOfRecentDocuments.TabIndex = 3
        lblNumberOfRecentDocuments.Text = "Number of recent documents:"
        '
        'lblSnapSensitive
        '
        lblSnapSensitive.AutoSize = True
        lblSnapSensitive.Location = New System.Drawing.Point(18, 90)
        lblSnapSensitive.Name = "lblSnapSensitive"
        lblSnapSensitive.Size = New System.Drawing.Size(81, 13)
        lblSnapSensitive.TabIndex = 2
        lblSnapSensitive.Text = "Snap Sensitive:"
        '
        'lblSnapBoxSize
        '
        lblSnapBoxSize.AutoSize = True
        lblSnapBoxSize.Location = New System.Drawing.Point(18, 147)
        lblSnapBoxSize.Name = "lblSnapBoxSize"
        lblSnapBoxSize.Size = New System.Drawing.Size(79, 13)
        lblSnapBoxSize.TabIndex = 4
        lblSnapBoxSize.Text = "Snap Box Size:"
        '
        'lblDragSensitive
        '
        lblDragSensitive.AutoSize = True
        lblDragSensitive.Location = New System.Drawing.Point(18, 261)
        lblDragSensitive.Name = "lblDragSensitive"
        lblDragSensitive.Size = New System.Drawing.Size(79, 13)
        lblDragSensitive.TabIndex = 8
        lblDragSensitive.Text = "Drag Sensitive:"
        '
        'lblSelectionSensitive
        '
        lblSelectionSensitive.AutoSize = True
        lblSelectionSensitive.Location = New System.Drawing.Point(18, 204)
        lblSelectionSensitive.Name = "lblSelectionSensitive"
        lblSelectionSensitive.Size = New System.Drawing.Size(100, 13)
        lblSelectionSensitive.TabIndex = 6
        lblSelectionSensitive.Text = "Selection Sensitive:"
        '
        'lblDataPointSize
        '
        lblDataPointSize.AutoSize = True
        lblDataPointSize.Location = New System.Drawing.Point(18, 33)
        lblDataPointSize.Name = "lblDataPointSize"
        lblDataPointSize.Size = New System.Drawing.Size(83, 13)
        lblDataPointSize.TabIndex = 0
        lblDataPointSize.Text = "Data Point Size:"
        '
        'lblExpiredOn
        '
        lblExpiredOn.AutoSize = True
        lblExpiredOn.Location = New System.Drawing.Point(18, 59)
        lblExpiredOn.Name = "lblExpiredOn"
        lblExpiredOn.Size = New System.Drawing.Size(60, 13)
        lblExpiredOn.TabIndex = 2
        lblExpiredOn.Text = "Expired on:"
        '
        'lblRegisteredTo
        '
        lblRegisteredTo.AutoSize = True
        lblRegisteredTo.Location = New System.Drawing.Point(18, 33)
        lblRegisteredTo.Name = "lblRegisteredTo"
        lblRegisteredTo.Size = New System.Drawing.Size(73, 13)
        lblRegisteredTo.TabIndex = 0
        lblRegisteredTo.Text = "Registered to:"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(20, 31)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(57, 13)
        Label1.TabIndex = 0
        Label1.Text = "File Name:"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(20, 58)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(51, 13)
        Label2.TabIndex = 2
        Label2.Text = "Location:"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(20, 112)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(46, 13)
        Label4.TabIndex = 6
        Label4.Text = "Domain:"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(20, 139)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(55, 13)
        Label5.TabIndex = 8
        Label5.Text = "Computer:"
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(20, 166)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(62, 13)
        Label6.TabIndex = 10
        Label6.Text = "Created By:"
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(20, 193)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(64, 13)
        Label7.TabIndex = 12
        Label7.Text = "Last Saved:"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(20, 85)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(64, 13)
        Label3.TabIndex = 4
        Label3.Text = "Created On:"
        '
        'lblDataPointsLayer
        '
        Me.lblDataPointsLayer.AutoSize = True
        Me.lblDataPointsLayer.Location = New System.Drawing.Point(6, 109)
        Me.lblDataPointsLayer.Name = "lblDataPointsLayer"
        Me.lblDataPointsLayer.Size = New System.Drawing.Size(36, 13)
        Me.lblDataPointsLayer.TabIndex = 6
        Me.lblDataPointsLayer.Text = "Layer:"
        '
        'grpMeasureCompany
        '
        Me.grpMeasureCompany.Controls.Add(Me.txtMeasureCompanyEmail)
        Me.grpMeasureCompany.Controls.Add(lblMeasureCompanyEmail)
        Me.grpMeasureCompany.Controls.Add(Me.txtMeasureCompanyPhone)
        Me.grpMeasureCompany.Controls.Add(lblMeasureCompanyPhone)
        Me.grpMeasureCompany.Controls.Add(Me.txtMeasureCompanyContact)
        Me.grpMeasureCompany.Controls.Add(lblMeasureCompanyContact)
        Me.grpMeasureCompany.Controls.Add(Me.txtMeasureCompanyName)
        Me.grpMeasureCompany.Controls.Add(lblMeasureCompanyName)
        Me.grpMeasureCompany.Location = New System.Drawing.Point(21, 211)
        Me.grpMeasureCompany.Name = "grpMeasureCompany"
        Me.grpMeasureCompany.Size = New System.Drawing.Size(426, 113)
        Me.grpMeasureCompany.TabIndex = 10
        Me.grpMeasureCompany.TabStop = False
        Me.grpMeasureCompany.Text = "Default Measuring Company"
        '
        'txtMeasureCompanyEmail
        '
        Me.txtMeasureCompanyEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtMeasureCompanyEmail.Location = New System.Drawing.Point(53, 75)
        Me.txtMeasureCompanyEmail.Name = "txtMeasureCompanyEmail"
        Me.txtMeasureCompanyEmail.Size = New System.Drawing.Size(367, 20)
        Me.txtMeasureCompanyEmail.TabIndex = 7
        '
        'txtMeasureCompanyPhone
        '
        Me.txtMeasureCompanyPhone.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMeasureCompanyPhone.Location = New System.Drawing.Point(274, 49)
        Me.txtMeasureCompanyPhone.Name = "txtMeasureCompanyPhone"
        Me.txtMeasureCompanyPhone.Size = New System.Drawing.Size(146, 20)
        Me.txtMeasureCompanyPhone.TabIndex = 5
        '
        'txtMeasureCompanyContact
        '
        Me.txtMeasureCompanyContact.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMeasureCompanyContact.Location = New System.Drawing.Point(53, 49)
        Me.txtMeasureCompanyContact.Name = "txtMeasureCompanyContact"
        Me.txtMeasureCompanyContact.Size = New System.Drawing.Size(157, 20)
        Me.txtMeasureCompanyContact.TabIndex = 3
        '
        'txtMeasureCompanyName
        '
        Me.txtMeasureCompanyName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMeasureCompanyName.Location = New System.Drawing.Point(53, 23)
        Me.txtMeasureCompanyName.Name = "txtMeasureCompanyName"
        Me.txtMeasureCompanyName.Size = New System.Drawing.Size(367, 20)
        Me.txtMeasureCompanyName.TabIndex = 1
        '
        'grpDataPoints
        '
        Me.grpDataPoints.Controls.Add(Me.cboDataPointsSeriesColor)
        Me.grpDataPoints.Controls.Add(Me.cboDataPointsLabelColor)
        Me.grpDataPoints.Controls.Add(Me.txtDataPointsLayer)
        Me.grpDataPoints.Controls.Add(Me.lblDataPointsLayer)
        Me.grpDataPoints.Controls.Add(lblDataPointsLabelColor)
        Me.grpDataPoints.Controls.Add(lblDataPointsSeriesColor)
        Me.grpDataPoints.Controls.Add(Me.txtDataPointPrefix)
        Me.grpDataPoints.Controls.Add(lblDataPointsPrefix)
        Me.grpDataPoints.Location = New System.Drawing.Point(238, 9)
        Me.grpDataPoints.Name = "grpDataPoints"
        Me.grpDataPoints.Size = New System.Drawing.Size(211, 136)
        Me.grpDataPoints.TabIndex = 1
        Me.grpDataPoints.TabStop = False
        Me.grpDataPoints.Text = "Data Points"
        '
        'cboDataPointsSeriesColor
        '
        Me.cboDataPointsSeriesColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboDataPointsSeriesColor.Location = New System.Drawing.Point(78, 52)
        Me.cboDataPointsSeriesColor.Name = "cboDataPointsSeriesColor"
        Me.cboDataPointsSeriesColor.Size = New System.Drawing.Size(31, 21)
        Me.cboDataPointsSeriesColor.TabIndex = 3
        Me.cboDataPointsSeriesColor.TabStop = False
        '
        'cboDataPointsLabelColor
        '
        Me.cboDataPointsLabelColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboDataPointsLabelColor.DisplayStyle = Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl.Styles.Text
        Me.cboDataPointsLabelColor.Location = New System.Drawing.Point(78, 79)
        Me.cboDataPointsLabelColor.Name = "cboDataPointsLabelColor"
        Me.cboDataPointsLabelColor.Size = New System.Drawing.Size(31, 21)
        Me.cboDataPointsLabelColor.TabIndex = 5
        Me.cboDataPointsLabelColor.TabStop = False
        '
        'txtDataPointsLayer
        '
        Me.txtDataPointsLayer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDataPointsLayer.Location = New System.Drawing.Point(78, 106)
        Me.txtDataPointsLayer.Name = "txtDataPointsLayer"
        Me.txtDataPointsLayer.Size = New System.Drawing.Size(121, 20)
        Me.txtDataPointsLayer.TabIndex = 7
        '
        'txtDataPointPrefix
        '
        Me.txtDataPointPrefix.Location = New System.Drawing.Point(78, 26)
        Me.txtDataPointPrefix.Name = "txtDataPointPrefix"
        Me.txtDataPointPrefix.Size = New System.Drawing.Size(25, 20)
        Me.txtDataPointPrefix.TabIndex = 1
        Me.txtDataPointPrefix.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpHopperBreak
        '
        Me.grpHopperBreak.Controls.Add(Me.cboHopperBreakSeriesColor)
        Me.grpHopperBreak.Controls.Add(Me.cboHopperBreakLabelColor)
        Me.grpHopperBreak.Controls.Add(lblHopperBreakLabelColor)
        Me.grpHopperBreak.Controls.Add(lblHopperBreakSeriesColor)
        Me.grpHopperBreak.Controls.Add(Me.txtHopperBreakPoint2)
        Me.grpHopperBreak.Controls.Add(lblHopperBreakPoint2)
        Me.grpHopperBreak.Controls.Add(Me.txtHopperBreakPoint1)
        Me.grpHopperBreak.Controls.Add(lblHopperBreakPoint1)
        Me.grpHopperBreak.Location = New System.Drawing.Point(238, 161)
        Me.grpHopperBreak.Name = "grpHopperBreak"
        Me.grpHopperBreak.Size = New System.Drawing.Size(211, 115)
        Me.grpHopperBreak.TabIndex = 3
        Me.grpHopperBreak.TabStop = False
        Me.grpHopperBreak.Text = "Hopper Break"
        '
        'cboHopperBreakSeriesColor
        '
        Me.cboHopperBreakSeriesColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboHopperBreakSeriesColor.Location = New System.Drawing.Point(78, 52)
        Me.cboHopperBreakSeriesColor.Name = "cboHopperBreakSeriesColor"
        Me.cboHopperBreakSeriesColor.Size = New System.Drawing.Size(31, 21)
        Me.cboHopperBreakSeriesColor.TabIndex = 5
        Me.cboHopperBreakSeriesColor.TabStop = False
        '
        'cboHopperBreakLabelColor
        '
        Me.cboHopperBreakLabelColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboHopperBreakLabelColor.DisplayStyle = Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl.Styles.Text
        Me.cboHopperBreakLabelColor.Location = New System.Drawing.Point(78, 79)
        Me.cboHopperBreakLabelColor.Name = "cboHopperBreakLabelColor"
        Me.cboHopperBreakLabelColor.Size = New System.Drawing.Size(31, 21)
        Me.cboHopperBreakLabelColor.TabIndex = 7
        Me.cboHopperBreakLabelColor.TabStop = False
        '
        'txtHopperBreakPoint2
        '
        Me.txtHopperBreakPoint2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHopperBreakPoint2.Location = New System.Drawing.Point(174, 26)
        Me.txtHopperBreakPoint2.MaxLength = 2
        Me.txtHopperBreakPoint2.Name = "txtHopperBreakPoint2"
        Me.txtHopperBreakPoint2.Size = New System.Drawing.Size(25, 20)
        Me.txtHopperBreakPoint2.TabIndex = 3
        Me.txtHopperBreakPoint2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHopperBreakPoint1
        '
        Me.txtHopperBreakPoint1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHopperBreakPoint1.Location = New System.Drawing.Point(78, 26)
        Me.txtHopperBreakPoint1.MaxLength = 2
        Me.txtHopperBreakPoint1.Name = "txtHopperBreakPoint1"
        Me.txtHopperBreakPoint1.Size = New System.Drawing.Size(25, 20)
        Me.txtHopperBreakPoint1.TabIndex = 1
        Me.txtHopperBreakPoint1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpShallowBreak
        '
        Me.grpShallowBreak.Controls.Add(Me.cboShallowBreakSeriesColor)
        Me.grpShallowBreak.Controls.Add(Me.cboShallowBreakLabelColor)
        Me.grpShallowBreak.Controls.Add(lblShallowBreakLabelColor)
        Me.grpShallowBreak.Controls.Add(lblShallowBreakSeriesColor)
        Me.grpShallowBreak.Controls.Add(Me.txtShallowBreakPoint2)
        Me.grpShallowBreak.Controls.Add(lblShallowBreakPoint2)
        Me.grpShallowBreak.Controls.Add(Me.txtShallowBreakPoint1)
        Me.grpShallowBreak.Controls.Add(lblShallowBreakPoint1)
        Me.grpShallowBreak.Location = New System.Drawing.Point(13, 161)
        Me.grpShallowBreak.Name = "grpShallowBreak"
        Me.grpShallowBreak.Size = New System.Drawing.Size(211, 115)
        Me.grpShallowBreak.TabIndex = 2
        Me.grpShallowBreak.TabStop = False
        Me.grpShallowBreak.Text = "Shallow Break"
        '
        'cboShallowBreakSeriesColor
        '
        Me.cboShallowBreakSeriesColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboShallowBreakSeriesColor.Location = New System.Drawing.Point(78, 52)
        Me.cboShallowBreakSeriesColor.Name = "cboShallowBreakSeriesColor"
        Me.cboShallowBreakSeriesColor.Size = New System.Drawing.Size(31, 21)
        Me.cboShallowBreakSeriesColor.TabIndex = 5
        Me.cboShallowBreakSeriesColor.TabStop = False
        '
        'cboShallowBreakLabelColor
        '
        Me.cboShallowBreakLabelColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboShallowBreakLabelColor.DisplayStyle = Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl.Styles.Text
        Me.cboShallowBreakLabelColor.Location = New System.Drawing.Point(78, 79)
        Me.cboShallowBreakLabelColor.Name = "cboShallowBreakLabelColor"
        Me.cboShallowBreakLabelColor.Size = New System.Drawing.Size(31, 21)
        Me.cboShallowBreakLabelColor.TabIndex = 7
        Me.cboShallowBreakLabelColor.TabStop = False
        '
        'txtShallowBreakPoint2
        '
        Me.txtShallowBreakPoint2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtShallowBreakPoint2.Location = New System.Drawing.Point(174, 26)
        Me.txtShallowBreakPoint2.MaxLength = 2
        Me.txtShallowBreakPoint2.Name = "txtShallowBreakPoint2"
        Me.txtShallowBreakPoint2.Size = New System.Drawing.Size(25, 20)
        Me.txtShallowBreakPoint2.TabIndex = 3
        Me.txtShallowBreakPoint2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtShallowBreakPoint1
        '
        Me.txtShallowBreakPoint1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtShallowBreakPoint1.Location = New System.Drawing.Point(78, 26)
        Me.txtShallowBreakPoint1.MaxLength = 2
        Me.txtShallowBreakPoint1.Name = "txtShallowBreakPoint1"
        Me.txtShallowBreakPoint1.Size = New System.Drawing.Size(25, 20)
        Me.txtShallowBreakPoint1.TabIndex = 1
        Me.txtShallowBreakPoint1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tpgGeneral)
        Me.TabControl.Controls.Add(Me.tpgSeries)
        Me.TabControl.Controls.Add(Me.tpgDrafting)
        Me.TabControl.Controls.Add(Me.tpgDealers)
        Me.TabControl.Controls.Add(Me.tpgRegistration)
        Me.TabControl.Location = New System.Drawing.Point(12, 11)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(472, 367)
        Me.TabControl.TabIndex = 0
        '
        'tpgGeneral
        '
        Me.tpgGeneral.Controls.Add(Me.txtNumberOfRecentDocuments)
        Me.tpgGeneral.Controls.Add(lblNumberOfRecentDocuments)
        Me.tpgGeneral.Controls.Add(Me.txtFirstPointNumber)
        Me.tpgGeneral.Controls.Add(lblFirstPointNumber)
        Me.tpgGeneral.Controls.Add(Me.grpMeasureCompany)
        Me.tpgGeneral.Controls.Add(Me.chkAddStepDimension)
        Me.tpgGeneral.Controls.Add(Me.btnBrowse)
        Me.tpgGeneral.Controls.Add(Me.txtInvalidPointSoundFile)
        Me.tpgGeneral.Controls.Add(lblInvalidPointSoundFile)
        Me.tpgGeneral.Controls.Add(Me.chkAllowGreaterThan12)
        Me.tpgGeneral.Controls.Add(Me.chkAllowDecimalFeet)
        Me.tpgGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpgGeneral.Name = "tpgGeneral"
        Me.tpgGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgGeneral.Size = New System.Drawing.Size(464, 341)
        Me.tpgGeneral.TabIndex = 0
        Me.tpgGeneral.Text = "General"
        Me.tpgGeneral.UseVisualStyleBackColor = True
        '
        'txtNumberOfRecentDocuments
        '
        Me.txtNumberOfRecentDocuments.Location = New System.Drawing.Point(201, 106)
        Me.txtNumberOfRecentDocuments.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtNumberOfRecentDocuments.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtNumberOfRecentDocuments.Name = "txtNumberOfRecentDocuments"
        Me.txtNumberOfRecentDocuments.Size = New System.Drawing.Size(39, 20)
        Me.txtNumberOfRecentDocuments.TabIndex = 4
        Me.txtNumberOfRecentDocuments.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNumberOfRecentDocuments.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtFirstPointNumber
        '
        Me.txtFirstPointNumber.Location = New System.Drawing.Point(201, 132)
        Me.txtFirstPointNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtFirstPointNumber.Name = "txtFirstPointNumber"
        Me.txtFirstPointNumber.Size = New System.Drawing.Size(39, 20)
        Me.txtFirstPointNumber.TabIndex = 6
        Me.txtFirstPointNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtFirstPointNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkAddStepDimension
        '
        Me.chkAddStepDimension.AutoSize = True
        Me.chkAddStepDimension.Location = New System.Drawing.Point(21, 74)
        Me.chkAddStepDimension.Name = "chkAddStepDimension"
        Me.chkAddStepDimension.Size = New System.Drawing.Size(329, 17)
        Me.chkAddStepDimension.TabIndex = 2
        Me.chkAddStepDimension.Text = "Add step dimension after converting existing points to step series"
        Me.chkAddStepDimension.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(372, 178)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 9
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtInvalidPointSoundFile
        '
        Me.txtInvalidPointSoundFile.Location = New System.Drawing.Point(21, 180)
        Me.txtInvalidPointSoundFile.Name = "txtInvalidPointSoundFile"
        Me.txtInvalidPointSoundFile.Size = New System.Drawing.Size(345, 20)
        Me.txtInvalidPointSoundFile.TabIndex = 8
        '
        'chkAllowGreaterThan12
        '
        Me.chkAllowGreaterThan12.AutoSize = True
        Me.chkAllowGreaterThan12.Location = New System.Drawing.Point(21, 47)
        Me.chkAllowGreaterThan12.Name = "chkAllowGreaterThan12"
        Me.chkAllowGreaterThan12.Size = New System.Drawing.Size(357, 17)
        Me.chkAllowGreaterThan12.TabIndex = 1
        Me.chkAllowGreaterThan12.Text = "Allow user to enter a value equal to or greater than 12 in inch collumns"
        Me.chkAllowGreaterThan12.UseVisualStyleBackColor = True
        '
        'chkAllowDecimalFeet
        '
        Me.chkAllowDecimalFeet.AutoSize = True
        Me.chkAllowDecimalFeet.Location = New System.Drawing.Point(21, 24)
        Me.chkAllowDecimalFeet.Name = "chkAllowDecimalFeet"
        Me.chkAllowDecimalFeet.Size = New System.Drawing.Size(252, 17)
        Me.chkAllowDecimalFeet.TabIndex = 0
        Me.chkAllowDecimalFeet.Text = "Allow user to enter decimal number in ft columns"
        Me.chkAllowDecimalFeet.UseVisualStyleBackColor = True
        '
        'tpgSeries
        '
        Me.tpgSeries.Controls.Add(Me.grpStakes)
        Me.tpgSeries.Controls.Add(Me.grpDataPoints)
        Me.tpgSeries.Controls.Add(Me.grpHopperBreak)
        Me.tpgSeries.Controls.Add(Me.grpShallowBreak)
        Me.tpgSeries.Location = New System.Drawing.Point(4, 22)
        Me.tpgSeries.Name = "tpgSeries"
        Me.tpgSeries.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgSeries.Size = New System.Drawing.Size(464, 341)
        Me.tpgSeries.TabIndex = 1
        Me.tpgSeries.Text = "Stake & Series"
        Me.tpgSeries.UseVisualStyleBackColor = True
        '
        'grpStakes
        '
        Me.grpStakes.Controls.Add(Me.cboStakeColor)
        Me.grpStakes.Controls.Add(Me.cboStakeLabelColor)
        Me.grpStakes.Controls.Add(lblStakeLabelColor)
        Me.grpStakes.Controls.Add(lblStakeColor)
        Me.grpStakes.Controls.Add(lblSecondaryStake2)
        Me.grpStakes.Controls.Add(Me.txtSecondaryStake2)
        Me.grpStakes.Controls.Add(Me.txtSecondaryStake1)
        Me.grpStakes.Controls.Add(lblSecondaryStake1)
        Me.grpStakes.Controls.Add(lblPrimaryStake2)
        Me.grpStakes.Controls.Add(Me.txtPrimaryStake2)
        Me.grpStakes.Controls.Add(Me.txtPrimaryStake1)
        Me.grpStakes.Controls.Add(lblPrimaryStake1)
        Me.grpStakes.Location = New System.Drawing.Point(13, 9)
        Me.grpStakes.Name = "grpStakes"
        Me.grpStakes.Size = New System.Drawing.Size(211, 136)
        Me.grpStakes.TabIndex = 0
        Me.grpStakes.TabStop = False
        Me.grpStakes.Text = "Stakes"
        '
        'cboStakeColor
        '
        Me.cboStakeColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboStakeColor.Location = New System.Drawing.Point(108, 79)
        Me.cboStakeColor.Name = "cboStakeColor"
        Me.cboStakeColor.Size = New System.Drawing.Size(31, 21)
        Me.cboStakeColor.TabIndex = 9
        Me.cboStakeColor.TabStop = False
        '
        'cboStakeLabelColor
        '
        Me.cboStakeLabelColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboStakeLabelColor.DisplayStyle = Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl.Styles.Text
        Me.cboStakeLabelColor.Location = New System.Drawing.Point(108, 106)
        Me.cboStakeLabelColor.Name = "cboStakeLabelColor"
        Me.cboStakeLabelColor.Size = New System.Drawing.Size(31, 21)
        Me.cboStakeLabelColor.TabIndex = 11
        Me.cboStakeLabelColor.TabStop = False
        '
        'txtSecondaryStake2
        '
        Me.txtSecondaryStake2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSecondaryStake2.Location = New System.Drawing.Point(170, 52)
        Me.txtSecondaryStake2.MaxLength = 2
        Me.txtSecondaryStake2.Name = "txtSecondaryStake2"
        Me.txtSecondaryStake2.Size = New System.Drawing.Size(25, 20)
        Me.txtSecondaryStake2.TabIndex = 7
        Me.txtSecondaryStake2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSecondaryStake1
        '
        Me.txtSecondaryStake1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSecondaryStake1.Location = New System.Drawing.Point(108, 52)
        Me.txtSecondaryStake1.MaxLength = 2
        Me.txtSecondaryStake1.Name = "txtSecondaryStake1"
        Me.txtSecondaryStake1.Size = New System.Drawing.Size(25, 20)
        Me.txtSecondaryStake1.TabIndex = 5
        Me.txtSecondaryStake1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrimaryStake2
        '
        Me.txtPrimaryStake2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrimaryStake2.Location = New System.Drawing.Point(170, 26)
        Me.txtPrimaryStake2.MaxLength = 2
        Me.txtPrimaryStake2.Name = "txtPrimaryStake2"
        Me.txtPrimaryStake2.Size = New System.Drawing.Size(25, 20)
        Me.txtPrimaryStake2.TabIndex = 3
        Me.txtPrimaryStake2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrimaryStake1
        '
        Me.txtPrimaryStake1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrimaryStake1.Location = New System.Drawing.Point(108, 26)
        Me.txtPrimaryStake1.MaxLength = 2
        Me.txtPrimaryStake1.Name = "txtPrimaryStake1"
        Me.txtPrimaryStake1.Size = New System.Drawing.Size(25, 20)
        Me.txtPrimaryStake1.TabIndex = 1
        Me.txtPrimaryStake1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tpgDrafting
        '
        Me.tpgDrafting.Controls.Add(Me.tbrDataPointSize)
        Me.tpgDrafting.Controls.Add(Me.picDataPointSize)
        Me.tpgDrafting.Controls.Add(lblDataPointSize)
        Me.tpgDrafting.Controls.Add(Me.tbrSnapBoxSize)
        Me.tpgDrafting.Controls.Add(Me.tbrDragSensitive)
        Me.tpgDrafting.Controls.Add(lblSelectionSensitive)
        Me.tpgDrafting.Controls.Add(Me.chkAllowPointDragged)
        Me.tpgDrafting.Controls.Add(Me.tbrSelectionSensitive)
        Me.tpgDrafting.Controls.Add(lblDragSensitive)
        Me.tpgDrafting.Controls.Add(Me.picSnapBoxSize)
        Me.tpgDrafting.Controls.Add(lblSnapBoxSize)
        Me.tpgDrafting.Controls.Add(Me.tbrSnapSensitive)
        Me.tpgDrafting.Controls.Add(lblSnapSensitive)
        Me.tpgDrafting.Location = New System.Drawing.Point(4, 22)
        Me.tpgDrafting.Name = "tpgDrafting"
        Me.tpgDrafting.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgDrafting.Size = New System.Drawing.Size(464, 341)
        Me.tpgDrafting.TabIndex = 2
        Me.tpgDrafting.Text = "Drafting"
        Me.tpgDrafting.UseVisualStyleBackColor = True
        '
        'tbrDataPointSize
        '
        Me.tbrDataPointSize.LargeChange = 2
        Me.tbrDataPointSize.Location = New System.Drawing.Point(121, 23)
        Me.tbrDataPointSize.Maximum = 14
        Me.tbrDataPointSize.Minimum = 2
        Me.tbrDataPointSize.Name = "tbrDataPointSize"
        Me.tbrDataPointSize.Size = New System.Drawing.Size(186, 45)
        Me.tbrDataPointSize.TabIndex = 1
        Me.tbrDataPointSize.Value = 2
        '
        'picDataPointSize
        '
        Me.picDataPointSize.BackColor = System.Drawing.Color.Black
        Me.picDataPointSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picDataPointSize.Location = New System.Drawing.Point(313, 23)
        Me.picDataPointSize.Name = "picDataPointSize"
        Me.picDataPointSize.Size = New System.Drawing.Size(45, 45)
        Me.picDataPointSize.TabIndex = 11
        Me.picDataPointSize.TabStop = False
        '
        'tbrSnapBoxSize
        '
        Me.tbrSnapBoxSize.LargeChange = 2
        Me.tbrSnapBoxSize.Location = New System.Drawing.Point(121, 137)
        Me.tbrSnapBoxSize.Maximum = 20
        Me.tbrSnapBoxSize.Minimum = 4
        Me.tbrSnapBoxSize.Name = "tbrSnapBoxSize"
        Me.tbrSnapBoxSize.Size = New System.Drawing.Size(186, 45)
        Me.tbrSnapBoxSize.TabIndex = 5
        Me.tbrSnapBoxSize.Value = 4
        '
        'tbrDragSensitive
        '
        Me.tbrDragSensitive.LargeChange = 2
        Me.tbrDragSensitive.Location = New System.Drawing.Point(121, 251)
        Me.tbrDragSensitive.Minimum = 2
        Me.tbrDragSensitive.Name = "tbrDragSensitive"
        Me.tbrDragSensitive.Size = New System.Drawing.Size(186, 45)
        Me.tbrDragSensitive.TabIndex = 9
        Me.tbrDragSensitive.Value = 2
        '
        'chkAllowPointDragged
        '
        Me.chkAllowPointDragged.AutoSize = True
        Me.chkAllowPointDragged.Location = New System.Drawing.Point(121, 302)
        Me.chkAllowPointDragged.Name = "chkAllowPointDragged"
        Me.chkAllowPointDragged.Size = New System.Drawing.Size(151, 17)
        Me.chkAllowPointDragged.TabIndex = 10
        Me.chkAllowPointDragged.Text = "Allow points to be dragged"
        Me.chkAllowPointDragged.UseVisualStyleBackColor = True
        '
        'tbrSelectionSensitive
        '
        Me.tbrSelectionSensitive.LargeChange = 2
        Me.tbrSelectionSensitive.Location = New System.Drawing.Point(121, 194)
        Me.tbrSelectionSensitive.Minimum = 2
        Me.tbrSelectionSensitive.Name = "tbrSelectionSensitive"
        Me.tbrSelectionSensitive.Size = New System.Drawing.Size(186, 45)
        Me.tbrSelectionSensitive.TabIndex = 7
        Me.tbrSelectionSensitive.Value = 2
        '
        'picSnapBoxSize
        '
        Me.picSnapBoxSize.BackColor = System.Drawing.Color.Black
        Me.picSnapBoxSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSnapBoxSize.Location = New System.Drawing.Point(313, 137)
        Me.picSnapBoxSize.Name = "picSnapBoxSize"
        Me.picSnapBoxSize.Size = New System.Drawing.Size(45, 45)
        Me.picSnapBoxSize.TabIndex = 3
        Me.picSnapBoxSize.TabStop = False
        '
        'tbrSnapSensitive
        '
        Me.tbrSnapSensitive.LargeChange = 3
        Me.tbrSnapSensitive.Location = New System.Drawing.Point(121, 80)
        Me.tbrSnapSensitive.Maximum = 22
        Me.tbrSnapSensitive.Minimum = 1
        Me.tbrSnapSensitive.Name = "tbrSnapSensitive"
        Me.tbrSnapSensitive.Size = New System.Drawing.Size(186, 45)
        Me.tbrSnapSensitive.TabIndex = 3
        Me.tbrSnapSensitive.Value = 1
        '
        'tpgDealers
        '
        Me.tpgDealers.Controls.Add(Me.dgvCustomers)
        Me.tpgDealers.Location = New System.Drawing.Point(4, 22)
        Me.tpgDealers.Name = "tpgDealers"
        Me.tpgDealers.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgDealers.Size = New System.Drawing.Size(464, 341)
        Me.tpgDealers.TabIndex = 4
        Me.tpgDealers.Text = "Dealers"
        Me.tpgDealers.UseVisualStyleBackColor = True
        '
        'dgvCustomers
        '
        Me.dgvCustomers.AutoGenerateColumns = False
        Me.dgvCustomers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCustomers.DataSource = Me.CustomersBindingSource
        Me.dgvCustomers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCustomers.Location = New System.Drawing.Point(3, 3)
        Me.dgvCustomers.Name = "dgvCustomers"
        Me.dgvCustomers.Size = New System.Drawing.Size(458, 335)
        Me.dgvCustomers.TabIndex = 0
        '
        'tpgRegistration
        '
        Me.tpgRegistration.Controls.Add(Me.grpActiveDocumentInfo)
        Me.tpgRegistration.Controls.Add(Me.lblExpiredDate)
        Me.tpgRegistration.Controls.Add(lblExpiredOn)
        Me.tpgRegistration.Controls.Add(Me.lblRegisteredName)
        Me.tpgRegistration.Controls.Add(lblRegisteredTo)
        Me.tpgRegistration.Location = New System.Drawing.Point(4, 22)
        Me.tpgRegistration.Name = "tpgRegistration"
        Me.tpgRegistration.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgRegistration.Size = New System.Drawing.Size(464, 341)
        Me.tpgRegistration.TabIndex = 3
        Me.tpgRegistration.Text = "Registration"
        Me.tpgRegistration.UseVisualStyleBackColor = True
        '
        'grpActiveDocumentInfo
        '
        Me.grpActiveDocumentInfo.Controls.Add(Me.lblCreatedOn)
        Me.grpActiveDocumentInfo.Controls.Add(Label3)
        Me.grpActiveDocumentInfo.Controls.Add(Me.lblLastSavedBy)
        Me.grpActiveDocumentInfo.Controls.Add(Label7)
        Me.grpActiveDocumentInfo.Controls.Add(Me.lblCreatedBy)
        Me.grpActiveDocumentInfo.Controls.Add(Label6)
        Me.grpActiveDocumentInfo.Controls.Add(Me.lblComputer)
        Me.grpActiveDocumentInfo.Controls.Add(Label5)
        Me.grpActiveDocumentInfo.Controls.Add(Me.lblDomain)
        Me.grpActiveDocumentInfo.Controls.Add(Label4)
        Me.grpActiveDocumentInfo.Controls.Add(Me.lblFilePath)
        Me.grpActiveDocumentInfo.Controls.Add(Label2)
        Me.grpActiveDocumentInfo.Controls.Add(Me.lblFileName)
        Me.grpActiveDocumentInfo.Controls.Add(Label1)
        Me.grpActiveDocumentInfo.Location = New System.Drawing.Point(21, 98)
        Me.grpActiveDocumentInfo.Name = "grpActiveDocumentInfo"
        Me.grpActiveDocumentInfo.Size = New System.Drawing.Size(425, 224)
        Me.grpActiveDocumentInfo.TabIndex = 4
        Me.grpActiveDocumentInfo.TabStop = False
        Me.grpActiveDocumentInfo.Text = "Active Document Information"
        Me.grpActiveDocumentInfo.Visible = False
        '
        'lblCreatedOn
        '
        Me.lblCreatedOn.AutoSize = True
        Me.lblCreatedOn.Location = New System.Drawing.Point(90, 85)
        Me.lblCreatedOn.Name = "lblCreatedOn"
        Me.lblCreatedOn.Size = New System.Drawing.Size(61, 13)
        Me.lblCreatedOn.TabIndex = 5
        Me.lblCreatedOn.Text = "Created On"
        '
        'lblLastSavedBy
        '
        Me.lblLastSavedBy.AutoSize = True
        Me.lblLastSavedBy.Location = New System.Drawing.Point(90, 193)
        Me.lblLastSavedBy.Name = "lblLastSavedBy"
        Me.lblLastSavedBy.Size = New System.Drawing.Size(76, 13)
        Me.lblLastSavedBy.TabIndex = 13
        Me.lblLastSavedBy.Text = "Last Saved By"
        '
        'lblCreatedBy
        '
        Me.lblCreatedBy.AutoSize = True
        Me.lblCreatedBy.Location = New System.Drawing.Point(90, 166)
        Me.lblCreatedBy.Name = "lblCreatedBy"
        Me.lblCreatedBy.Size = New System.Drawing.Size(59, 13)
        Me.lblCreatedBy.TabIndex = 11
        Me.lblCreatedBy.Text = "Created By"
        '
        'lblComputer
        '
        Me.lblComputer.AutoSize = True
        Me.lblComputer.Location = New System.Drawing.Point(90, 139)
        Me.lblComputer.Name = "lblComputer"
        Me.lblComputer.Size = New System.Drawing.Size(52, 13)
        Me.lblComputer.TabIndex = 9
        Me.lblComputer.Text = "Computer"
        '
        'lblDomain
        '
        Me.lblDomain.AutoSize = True
        Me.lblDomain.Location = New System.Drawing.Point(90, 112)
        Me.lblDomain.Name = "lblDomain"
        Me.lblDomain.Size = New System.Drawing.Size(43, 13)
        Me.lblDomain.TabIndex = 7
        Me.lblDomain.Text = "Domain"
        '
        'lblFilePath
        '
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(90, 58)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(48, 13)
        Me.lblFilePath.TabIndex = 3
        Me.lblFilePath.Text = "Location"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(90, 31)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(54, 13)
        Me.lblFileName.TabIndex = 1
        Me.lblFileName.Text = "File Name"
        '
        'lblExpiredDate
        '
        Me.lblExpiredDate.AutoSize = True
        Me.lblExpiredDate.Location = New System.Drawing.Point(97, 59)
        Me.lblExpiredDate.Name = "lblExpiredDate"
        Me.lblExpiredDate.Size = New System.Drawing.Size(30, 13)
        Me.lblExpiredDate.TabIndex = 3
        Me.lblExpiredDate.Text = "Date"
        '
        'lblRegisteredName
        '
        Me.lblRegisteredName.AutoSize = True
        Me.lblRegisteredName.Location = New System.Drawing.Point(97, 33)
        Me.lblRegisteredName.Name = "lblRegisteredName"
        Me.lblRegisteredName.Size = New System.Drawing.Size(35, 13)
        Me.lblRegisteredName.TabIndex = 1
        Me.lblRegisteredName.Text = "Name"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(329, 386)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(410, 386)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmPreferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(497, 419)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreferences"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.grpMeasureCompany.ResumeLayout(False)
        Me.grpMeasureCompany.PerformLayout()
        Me.grpDataPoints.ResumeLayout(False)
        Me.grpDataPoints.PerformLayout()
        Me.grpHopperBreak.ResumeLayout(False)
        Me.grpHopperBreak.PerformLayout()
        Me.grpShallowBreak.ResumeLayout(False)
        Me.grpShallowBreak.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.tpgGeneral.ResumeLayout(False)
        Me.tpgGeneral.PerformLayout()
        CType(Me.txtNumberOfRecentDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstPointNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgSeries.ResumeLayout(False)
        Me.grpStakes.ResumeLayout(False)
        Me.grpStakes.PerformLayout()
        Me.tpgDrafting.ResumeLayout(False)
        Me.tpgDrafting.PerformLayout()
        CType(Me.tbrDataPointSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDataPointSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbrSnapBoxSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbrDragSensitive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbrSelectionSensitive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSnapBoxSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbrSnapSensitive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgDealers.ResumeLayout(False)
        CType(Me.dgvCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomersBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgRegistration.ResumeLayout(False)
        Me.tpgRegistration.PerformLayout()
        Me.grpActiveDocumentInfo.ResumeLayout(False)
        Me.grpActiveDocumentInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents TabControl As System.Windows.Forms.TabControl
    Private WithEvents tpgGeneral As System.Windows.Forms.TabPage
    Private WithEvents tpgSeries As System.Windows.Forms.TabPage
    Private WithEvents txtDataPointsLayer As System.Windows.Forms.TextBox
    Private WithEvents txtDataPointPrefix As System.Windows.Forms.TextBox
    Private WithEvents txtHopperBreakPoint2 As System.Windows.Forms.TextBox
    Private WithEvents txtHopperBreakPoint1 As System.Windows.Forms.TextBox
    Private WithEvents txtShallowBreakPoint2 As System.Windows.Forms.TextBox
    Private WithEvents txtShallowBreakPoint1 As System.Windows.Forms.TextBox
    Private WithEvents grpDataPoints As System.Windows.Forms.GroupBox
    Private WithEvents grpHopperBreak As System.Windows.Forms.GroupBox
    Private WithEvents grpShallowBreak As System.Windows.Forms.GroupBox
    Private WithEvents grpStakes As System.Windows.Forms.GroupBox
    Private WithEvents txtPrimaryStake1 As System.Windows.Forms.TextBox
    Private WithEvents txtSecondaryStake2 As System.Windows.Forms.TextBox
    Private WithEvents txtSecondaryStake1 As System.Windows.Forms.TextBox
    Private WithEvents txtPrimaryStake2 As System.Windows.Forms.TextBox
    Private WithEvents cboDataPointsSeriesColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboDataPointsLabelColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboHopperBreakSeriesColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboHopperBreakLabelColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboShallowBreakSeriesColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboShallowBreakLabelColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents cboStakeColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboStakeLabelColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents txtMeasureCompanyEmail As System.Windows.Forms.TextBox
    Private WithEvents txtMeasureCompanyPhone As System.Windows.Forms.TextBox
    Private WithEvents txtMeasureCompanyContact As System.Windows.Forms.TextBox
    Private WithEvents txtMeasureCompanyName As System.Windows.Forms.TextBox
    Private WithEvents chkAddStepDimension As System.Windows.Forms.CheckBox
    Private WithEvents btnBrowse As System.Windows.Forms.Button
    Private WithEvents txtInvalidPointSoundFile As System.Windows.Forms.TextBox
    Private WithEvents chkAllowGreaterThan12 As System.Windows.Forms.CheckBox
    Private WithEvents chkAllowDecimalFeet As System.Windows.Forms.CheckBox
    Private WithEvents txtFirstPointNumber As System.Windows.Forms.NumericUpDown
    Private WithEvents txtNumberOfRecentDocuments As System.Windows.Forms.NumericUpDown
    Private WithEvents tpgDrafting As System.Windows.Forms.TabPage
    Private WithEvents tbrSnapSensitive As System.Windows.Forms.TrackBar
    Private WithEvents chkAllowPointDragged As System.Windows.Forms.CheckBox
    Private WithEvents tbrSelectionSensitive As System.Windows.Forms.TrackBar
    Private WithEvents picSnapBoxSize As System.Windows.Forms.PictureBox
    Private WithEvents tbrDataPointSize As System.Windows.Forms.TrackBar
    Private WithEvents picDataPointSize As System.Windows.Forms.PictureBox
    Private WithEvents tbrSnapBoxSize As System.Windows.Forms.TrackBar
    Private WithEvents tbrDragSensitive As System.Windows.Forms.TrackBar
    Private WithEvents tpgRegistration As System.Windows.Forms.TabPage
    Private WithEvents lblExpiredDate As System.Windows.Forms.Label
    Private WithEvents lblRegisteredName As System.Windows.Forms.Label
    Private WithEvents grpActiveDocumentInfo As System.Windows.Forms.GroupBox
    Private WithEvents lblComputer As System.Windows.Forms.Label
    Private WithEvents lblDomain As System.Windows.Forms.Label
    Private WithEvents lblFilePath As System.Windows.Forms.Label
    Private WithEvents lblFileName As System.Windows.Forms.Label
    Private WithEvents lblCreatedOn As System.Windows.Forms.Label
    Private WithEvents lblLastSavedBy As System.Windows.Forms.Label
    Private WithEvents lblCreatedBy As System.Windows.Forms.Label
    Private WithEvents lblDataPointsLayer As System.Windows.Forms.Label
    Private WithEvents tpgDealers As System.Windows.Forms.TabPage
    Private WithEvents dgvCustomers As System.Windows.Forms.DataGridView
    Private WithEvents CustomersBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents grpMeasureCompany As System.Windows.Forms.GroupBox

End Class
