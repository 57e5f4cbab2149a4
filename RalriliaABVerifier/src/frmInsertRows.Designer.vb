<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertRows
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
        Me.optAfter = New System.Windows.Forms.RadioButton
        Me.optBefore = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNumberOfRows = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboPoints = New System.Windows.Forms.ComboBox
        Me.btnInsert = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Dim Panel1 As New System.Windows.Forms.Panel
        Panel1.SuspendLayout()
        CType(Me.txtNumberOfRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Panel1.AutoSize = True
        Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Panel1.Controls.Add(Me.optAfter)
        Panel1.Controls.Add(Me.optBefore)
        Panel1.Location = New System.Drawing.Point(154, 22)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(109, 23)
        Panel1.TabIndex = 3
        '
        'optAfter
        '
        Me.optAfter.AutoSize = True
        Me.optAfter.Location = New System.Drawing.Point(60, 3)
        Me.optAfter.Name = "optAfter"
        Me.optAfter.Size = New System.Drawing.Size(46, 17)
        Me.optAfter.TabIndex = 1
        Me.optAfter.Text = "after"
        Me.optAfter.UseVisualStyleBackColor = True
        '
        'optBefore
        '
        Me.optBefore.AutoSize = True
        Me.optBefore.Checked = True
        Me.optBefore.Location = New System.Drawing.Point(3, 3)
        Me.optBefore.Name = "optBefore"
        Me.optBefore.Size = New System.Drawing.Size(55, 17)
        Me.optBefore.TabIndex = 0
        Me.optBefore.TabStop = True
        Me.optBefore.Text = "before"
        Me.optBefore.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Insert:"
        '
        'txtNumberOfRows
        '
        Me.txtNumberOfRows.Location = New System.Drawing.Point(54, 25)
        Me.txtNumberOfRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtNumberOfRows.Name = "txtNumberOfRows"
        Me.txtNumberOfRows.Size = New System.Drawing.Size(52, 20)
        Me.txtNumberOfRows.TabIndex = 1
        Me.txtNumberOfRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNumberOfRows.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(112, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "row(s)"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(269, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "point #"
        '
        'cboPoints
        '
        Me.cboPoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPoints.Location = New System.Drawing.Point(315, 24)
        Me.cboPoints.Name = "cboPoints"
        Me.cboPoints.Size = New System.Drawing.Size(75, 21)
        Me.cboPoints.TabIndex = 5
        '
        'btnInsert
        '
        Me.btnInsert.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnInsert.Location = New System.Drawing.Point(234, 72)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(75, 23)
        Me.btnInsert.TabIndex = 6
        Me.btnInsert.Text = "Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(315, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmInsertRows
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(407, 108)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.cboPoints)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNumberOfRows)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInsertRows"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Insert Rows"
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(Me.txtNumberOfRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents btnInsert As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtNumberOfRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboPoints As System.Windows.Forms.ComboBox
    Friend WithEvents optAfter As System.Windows.Forms.RadioButton
    Friend WithEvents optBefore As System.Windows.Forms.RadioButton
End Class
