<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRotationSettings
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.sbarRotationSlider = New System.Windows.Forms.HScrollBar
        Me.txtRotation = New Ralrilia.Controls.LengthTextBox.NumberBox
        Me.lblRotationInterval = New System.Windows.Forms.Label
        Dim tlpButtons As New System.Windows.Forms.TableLayoutPanel
        tlpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpButtons
        '
        tlpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        tlpButtons.ColumnCount = 2
        tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpButtons.Controls.Add(Me.btnOK, 0, 0)
        tlpButtons.Controls.Add(Me.btnCancel, 1, 0)
        tlpButtons.Location = New System.Drawing.Point(158, 73)
        tlpButtons.Name = "tlpButtons"
        tlpButtons.RowCount = 1
        tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpButtons.Size = New System.Drawing.Size(146, 29)
        tlpButtons.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(76, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'sbarRotationSlider
        '
        Me.sbarRotationSlider.LargeChange = 1
        Me.sbarRotationSlider.Location = New System.Drawing.Point(18, 34)
        Me.sbarRotationSlider.Maximum = 90
        Me.sbarRotationSlider.Minimum = 1
        Me.sbarRotationSlider.Name = "sbarRotationSlider"
        Me.sbarRotationSlider.Size = New System.Drawing.Size(232, 18)
        Me.sbarRotationSlider.TabIndex = 3
        Me.sbarRotationSlider.Value = 1
        '
        'txtRotation
        '
        Me.txtRotation.AcceptsMaxValue = True
        Me.txtRotation.Location = New System.Drawing.Point(265, 33)
        Me.txtRotation.Maximum = 90
        Me.txtRotation.Minimum = 1
        Me.txtRotation.Name = "txtRotation"
        Me.txtRotation.Size = New System.Drawing.Size(36, 20)
        Me.txtRotation.TabIndex = 0
        Me.txtRotation.Text = "1"
        Me.txtRotation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtRotation.Value = 1
        '
        'lblRotationInterval
        '
        Me.lblRotationInterval.Location = New System.Drawing.Point(18, 17)
        Me.lblRotationInterval.Name = "lblRotationInterval"
        Me.lblRotationInterval.Size = New System.Drawing.Size(90, 13)
        Me.lblRotationInterval.TabIndex = 2
        Me.lblRotationInterval.Text = "Rotation Angle:"
        '
        'frmRotationSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(316, 114)
        Me.Controls.Add(Me.lblRotationInterval)
        Me.Controls.Add(Me.txtRotation)
        Me.Controls.Add(Me.sbarRotationSlider)
        Me.Controls.Add(tlpButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRotationSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rotation Settings"
        tlpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents sbarRotationSlider As System.Windows.Forms.HScrollBar
    Private WithEvents txtRotation As Ralrilia.Controls.LengthTextBox.NumberBox
    Private WithEvents lblRotationInterval As System.Windows.Forms.Label
End Class
