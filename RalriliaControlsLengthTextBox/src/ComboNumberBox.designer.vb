<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComboNumberBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtFtPart = New Ralrilia.Controls.LengthTextBox.NumberBox
        Me.txtInPart = New Ralrilia.Controls.LengthTextBox.NumberBox
        Me.lblFtPart = New System.Windows.Forms.Label
        Me.lblInPart = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtFtPart
        '
        Me.txtFtPart.Location = New System.Drawing.Point(0, 0)
        Me.txtFtPart.Maximum = 9999
        Me.txtFtPart.Name = "txtFtPart"
        Me.txtFtPart.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.RaiseOutOfRangeEvent
        Me.txtFtPart.Size = New System.Drawing.Size(25, 20)
        Me.txtFtPart.Style = Ralrilia.Controls.LengthTextBox.NumberBox.TextBoxStyle.Feet
        Me.txtFtPart.TabIndex = 0
        Me.txtFtPart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInPart
        '
        Me.txtInPart.Location = New System.Drawing.Point(38, 0)
        Me.txtInPart.Name = "txtInPart"
        Me.txtInPart.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.RaiseOutOfRangeEvent
        Me.txtInPart.Size = New System.Drawing.Size(34, 20)
        Me.txtInPart.TabIndex = 2
        Me.txtInPart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFtPart
        '
        Me.lblFtPart.Location = New System.Drawing.Point(25, 3)
        Me.lblFtPart.Name = "lblFtPart"
        Me.lblFtPart.Size = New System.Drawing.Size(13, 13)
        Me.lblFtPart.TabIndex = 1
        Me.lblFtPart.Text = "ft"
        '
        'lblInPart
        '
        Me.lblInPart.Location = New System.Drawing.Point(74, 3)
        Me.lblInPart.Name = "lblInPart"
        Me.lblInPart.Size = New System.Drawing.Size(15, 13)
        Me.lblInPart.TabIndex = 3
        Me.lblInPart.Text = "in"
        '
        'ComboNumberBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblFtPart)
        Me.Controls.Add(Me.lblInPart)
        Me.Controls.Add(Me.txtInPart)
        Me.Controls.Add(Me.txtFtPart)
        Me.Name = "ComboNumberBox"
        Me.Size = New System.Drawing.Size(87, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblFtPart As System.Windows.Forms.Label
    Private WithEvents lblInPart As System.Windows.Forms.Label
    Private WithEvents txtFtPart As NumberBox
    Private WithEvents txtInPart As NumberBox

End Class
