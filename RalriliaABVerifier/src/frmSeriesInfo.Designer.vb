<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeriesInfo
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
        Me.lblSeriesLayer = New System.Windows.Forms.Label
        Me.lblLabelColor = New System.Windows.Forms.Label
        Me.lblSeriesColor = New System.Windows.Forms.Label
        Me.lblBeginAt = New System.Windows.Forms.Label
        Me.lblPrefix = New System.Windows.Forms.Label
        Me.lblSeriesName = New System.Windows.Forms.Label
        Me.lblSeriesType = New System.Windows.Forms.Label
        Me.chkDrawLines = New System.Windows.Forms.CheckBox
        Me.cboLayers = New System.Windows.Forms.ComboBox
        Me.chkClosedSeries = New System.Windows.Forms.CheckBox
        Me.txtBeginAt = New System.Windows.Forms.NumericUpDown
        Me.txtPrefix = New System.Windows.Forms.TextBox
        Me.txtSeriesName = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cboSeriesColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboLabelColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboSeriesType = New System.Windows.Forms.ComboBox
        CType(Me.txtBeginAt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSeriesLayer
        '
        Me.lblSeriesLayer.AutoSize = True
        Me.lblSeriesLayer.Location = New System.Drawing.Point(13, 68)
        Me.lblSeriesLayer.Name = "lblSeriesLayer"
        Me.lblSeriesLayer.Size = New System.Drawing.Size(68, 13)
        Me.lblSeriesLayer.TabIndex = 4
        Me.lblSeriesLayer.Text = "Series Layer:"
        '
        'lblLabelColor
        '
        Me.lblLabelColor.AutoSize = True
        Me.lblLabelColor.Location = New System.Drawing.Point(13, 179)
        Me.lblLabelColor.Name = "lblLabelColor"
        Me.lblLabelColor.Size = New System.Drawing.Size(63, 13)
        Me.lblLabelColor.TabIndex = 12
        Me.lblLabelColor.Text = "Label Color:"
        '
        'lblSeriesColor
        '
        Me.lblSeriesColor.AutoSize = True
        Me.lblSeriesColor.Location = New System.Drawing.Point(13, 152)
        Me.lblSeriesColor.Name = "lblSeriesColor"
        Me.lblSeriesColor.Size = New System.Drawing.Size(66, 13)
        Me.lblSeriesColor.TabIndex = 10
        Me.lblSeriesColor.Text = "Series Color:"
        '
        'lblBeginAt
        '
        Me.lblBeginAt.AutoSize = True
        Me.lblBeginAt.Location = New System.Drawing.Point(13, 120)
        Me.lblBeginAt.Name = "lblBeginAt"
        Me.lblBeginAt.Size = New System.Drawing.Size(50, 13)
        Me.lblBeginAt.TabIndex = 8
        Me.lblBeginAt.Text = "Begin At:"
        '
        'lblPrefix
        '
        Me.lblPrefix.AutoSize = True
        Me.lblPrefix.Location = New System.Drawing.Point(13, 94)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(65, 13)
        Me.lblPrefix.TabIndex = 6
        Me.lblPrefix.Text = "Label Prefix:"
        '
        'lblSeriesName
        '
        Me.lblSeriesName.AutoSize = True
        Me.lblSeriesName.Location = New System.Drawing.Point(13, 15)
        Me.lblSeriesName.Name = "lblSeriesName"
        Me.lblSeriesName.Size = New System.Drawing.Size(70, 13)
        Me.lblSeriesName.TabIndex = 0
        Me.lblSeriesName.Text = "Series Name:"
        '
        'lblSeriesType
        '
        Me.lblSeriesType.AutoSize = True
        Me.lblSeriesType.Location = New System.Drawing.Point(13, 41)
        Me.lblSeriesType.Name = "lblSeriesType"
        Me.lblSeriesType.Size = New System.Drawing.Size(66, 13)
        Me.lblSeriesType.TabIndex = 2
        Me.lblSeriesType.Text = "Series Type:"
        '
        'chkDrawLines
        '
        Me.chkDrawLines.Location = New System.Drawing.Point(16, 210)
        Me.chkDrawLines.Name = "chkDrawLines"
        Me.chkDrawLines.Size = New System.Drawing.Size(150, 17)
        Me.chkDrawLines.TabIndex = 14
        Me.chkDrawLines.Text = "Connect points with lines"
        Me.chkDrawLines.UseVisualStyleBackColor = True
        '
        'cboLayers
        '
        Me.cboLayers.Location = New System.Drawing.Point(104, 65)
        Me.cboLayers.Name = "cboLayers"
        Me.cboLayers.Size = New System.Drawing.Size(125, 21)
        Me.cboLayers.TabIndex = 5
        '
        'chkClosedSeries
        '
        Me.chkClosedSeries.Enabled = False
        Me.chkClosedSeries.Location = New System.Drawing.Point(16, 233)
        Me.chkClosedSeries.Name = "chkClosedSeries"
        Me.chkClosedSeries.Size = New System.Drawing.Size(265, 17)
        Me.chkClosedSeries.TabIndex = 15
        Me.chkClosedSeries.Text = "Draw line between the last point to the first point"
        Me.chkClosedSeries.UseVisualStyleBackColor = True
        '
        'txtBeginAt
        '
        Me.txtBeginAt.Location = New System.Drawing.Point(104, 118)
        Me.txtBeginAt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtBeginAt.Name = "txtBeginAt"
        Me.txtBeginAt.Size = New System.Drawing.Size(54, 20)
        Me.txtBeginAt.TabIndex = 9
        Me.txtBeginAt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBeginAt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtPrefix
        '
        Me.txtPrefix.Location = New System.Drawing.Point(104, 92)
        Me.txtPrefix.MaxLength = 3
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(54, 20)
        Me.txtPrefix.TabIndex = 7
        '
        'txtSeriesName
        '
        Me.txtSeriesName.Location = New System.Drawing.Point(104, 12)
        Me.txtSeriesName.MaxLength = 30
        Me.txtSeriesName.Name = "txtSeriesName"
        Me.txtSeriesName.Size = New System.Drawing.Size(125, 20)
        Me.txtSeriesName.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(141, 278)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(214, 278)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Cancel"
        '
        'cboSeriesColor
        '
        Me.cboSeriesColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboSeriesColor.Location = New System.Drawing.Point(102, 147)
        Me.cboSeriesColor.Name = "cboSeriesColor"
        Me.cboSeriesColor.Size = New System.Drawing.Size(31, 21)
        Me.cboSeriesColor.TabIndex = 11
        '
        'cboLabelColor
        '
        Me.cboLabelColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboLabelColor.DisplayStyle = Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl.Styles.Text
        Me.cboLabelColor.Location = New System.Drawing.Point(102, 174)
        Me.cboLabelColor.Name = "cboLabelColor"
        Me.cboLabelColor.Size = New System.Drawing.Size(31, 21)
        Me.cboLabelColor.TabIndex = 13
        '
        'cboSeriesType
        '
        Me.cboSeriesType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeriesType.Location = New System.Drawing.Point(104, 38)
        Me.cboSeriesType.Name = "cboSeriesType"
        Me.cboSeriesType.Size = New System.Drawing.Size(125, 21)
        Me.cboSeriesType.TabIndex = 3
        '
        'frmSeriesInfo
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(310, 316)
        Me.Controls.Add(Me.cboSeriesType)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkDrawLines)
        Me.Controls.Add(Me.cboLayers)
        Me.Controls.Add(Me.chkClosedSeries)
        Me.Controls.Add(Me.txtBeginAt)
        Me.Controls.Add(Me.txtPrefix)
        Me.Controls.Add(Me.txtSeriesName)
        Me.Controls.Add(Me.cboSeriesColor)
        Me.Controls.Add(Me.cboLabelColor)
        Me.Controls.Add(Me.lblSeriesType)
        Me.Controls.Add(Me.lblSeriesLayer)
        Me.Controls.Add(Me.lblLabelColor)
        Me.Controls.Add(Me.lblSeriesColor)
        Me.Controls.Add(Me.lblBeginAt)
        Me.Controls.Add(Me.lblPrefix)
        Me.Controls.Add(Me.lblSeriesName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSeriesInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Series Information"
        CType(Me.txtBeginAt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents chkDrawLines As System.Windows.Forms.CheckBox
    Private WithEvents cboLayers As System.Windows.Forms.ComboBox
    Private WithEvents chkClosedSeries As System.Windows.Forms.CheckBox
    Private WithEvents txtBeginAt As System.Windows.Forms.NumericUpDown
    Private WithEvents txtPrefix As System.Windows.Forms.TextBox
    Private WithEvents txtSeriesName As System.Windows.Forms.TextBox
    Private WithEvents cboSeriesColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboLabelColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents cboSeriesType As System.Windows.Forms.ComboBox
    Private WithEvents lblSeriesLayer As System.Windows.Forms.Label
    Private WithEvents lblLabelColor As System.Windows.Forms.Label
    Private WithEvents lblSeriesColor As System.Windows.Forms.Label
    Private WithEvents lblBeginAt As System.Windows.Forms.Label
    Private WithEvents lblPrefix As System.Windows.Forms.Label
    Private WithEvents lblSeriesName As System.Windows.Forms.Label
    Private WithEvents lblSeriesType As System.Windows.Forms.Label
End Class
