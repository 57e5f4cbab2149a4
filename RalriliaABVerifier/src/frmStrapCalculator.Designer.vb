<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStrapCalculator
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
        Dim lblMainStraps As System.Windows.Forms.Label
        Dim lblCutCorners As System.Windows.Forms.Label
        Dim lblCutOuts As System.Windows.Forms.Label
        Dim lblWaterFall As System.Windows.Forms.Label
        Dim lblSteps As System.Windows.Forms.Label
        Dim lblTotalStraps As System.Windows.Forms.Label
        Dim lblOther As System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.optFormFitPool = New System.Windows.Forms.RadioButton
        Me.optShapedPool = New System.Windows.Forms.RadioButton
        Me.lblWaterfallStraps = New System.Windows.Forms.Label
        Me.txtMainStraps = New System.Windows.Forms.TextBox
        Me.txtSteps = New System.Windows.Forms.NumericUpDown
        Me.txtCutCorners = New System.Windows.Forms.NumericUpDown
        Me.txtCutOuts = New System.Windows.Forms.NumericUpDown
        Me.txtWaterfall = New System.Windows.Forms.NumericUpDown
        Me.txtWaterfallStraps = New System.Windows.Forms.NumericUpDown
        Me.txtOther = New System.Windows.Forms.NumericUpDown
        Me.txtResult = New System.Windows.Forms.TextBox
        lblMainStraps = New System.Windows.Forms.Label
        lblCutCorners = New System.Windows.Forms.Label
        lblCutOuts = New System.Windows.Forms.Label
        lblWaterFall = New System.Windows.Forms.Label
        lblSteps = New System.Windows.Forms.Label
        lblTotalStraps = New System.Windows.Forms.Label
        lblOther = New System.Windows.Forms.Label
        CType(Me.txtSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCutCorners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCutOuts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWaterfall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWaterfallStraps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOther, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMainStraps
        '
        lblMainStraps.AutoSize = True
        lblMainStraps.Location = New System.Drawing.Point(18, 90)
        lblMainStraps.Name = "lblMainStraps"
        lblMainStraps.Size = New System.Drawing.Size(115, 13)
        lblMainStraps.TabIndex = 2
        lblMainStraps.Text = "Number of main straps:"
        '
        'lblCutCorners
        '
        lblCutCorners.AutoSize = True
        lblCutCorners.Location = New System.Drawing.Point(18, 141)
        lblCutCorners.Name = "lblCutCorners"
        lblCutCorners.Size = New System.Drawing.Size(115, 13)
        lblCutCorners.TabIndex = 6
        lblCutCorners.Text = "Number of cut corners:"
        '
        'lblCutOuts
        '
        lblCutOuts.AutoSize = True
        lblCutOuts.Location = New System.Drawing.Point(18, 167)
        lblCutOuts.Name = "lblCutOuts"
        lblCutOuts.Size = New System.Drawing.Size(238, 13)
        lblCutOuts.TabIndex = 8
        lblCutOuts.Text = "Number of small cuts out (slide legs; hand rails ...)"
        '
        'lblWaterFall
        '
        lblWaterFall.AutoSize = True
        lblWaterFall.Location = New System.Drawing.Point(18, 193)
        lblWaterFall.Name = "lblWaterFall"
        lblWaterFall.Size = New System.Drawing.Size(142, 13)
        lblWaterFall.TabIndex = 10
        lblWaterFall.Text = "Number of waterfall cut outs:"
        '
        'lblSteps
        '
        lblSteps.AutoSize = True
        lblSteps.Location = New System.Drawing.Point(18, 115)
        lblSteps.Name = "lblSteps"
        lblSteps.Size = New System.Drawing.Size(87, 13)
        lblSteps.TabIndex = 4
        lblSteps.Text = "Number of steps:"
        '
        'lblTotalStraps
        '
        lblTotalStraps.AutoSize = True
        lblTotalStraps.Location = New System.Drawing.Point(18, 293)
        lblTotalStraps.Name = "lblTotalStraps"
        lblTotalStraps.Size = New System.Drawing.Size(226, 13)
        lblTotalStraps.TabIndex = 16
        lblTotalStraps.Text = "Approximately total number of straps (anchors):"
        '
        'lblOther
        '
        lblOther.AutoSize = True
        lblOther.Location = New System.Drawing.Point(18, 245)
        lblOther.Name = "lblOther"
        lblOther.Size = New System.Drawing.Size(156, 13)
        lblOther.TabIndex = 14
        lblOther.Text = "Plus/Subtract number of straps:"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(249, 337)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 18
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'optFormFitPool
        '
        Me.optFormFitPool.AutoSize = True
        Me.optFormFitPool.Location = New System.Drawing.Point(18, 48)
        Me.optFormFitPool.Name = "optFormFitPool"
        Me.optFormFitPool.Size = New System.Drawing.Size(244, 17)
        Me.optFormFitPool.TabIndex = 1
        Me.optFormFitPool.TabStop = True
        Me.optFormFitPool.Text = "This is a form fit pool (kidney; lagoon; round ...)"
        Me.optFormFitPool.UseVisualStyleBackColor = True
        '
        'optShapedPool
        '
        Me.optShapedPool.AutoSize = True
        Me.optShapedPool.Checked = True
        Me.optShapedPool.Location = New System.Drawing.Point(18, 25)
        Me.optShapedPool.Name = "optShapedPool"
        Me.optShapedPool.Size = New System.Drawing.Size(278, 17)
        Me.optShapedPool.TabIndex = 0
        Me.optShapedPool.TabStop = True
        Me.optShapedPool.Text = "This is a shaped pool (rectangle; grecian; square L ...)"
        Me.optShapedPool.UseVisualStyleBackColor = True
        '
        'lblWaterfallStraps
        '
        Me.lblWaterfallStraps.AutoSize = True
        Me.lblWaterfallStraps.Enabled = False
        Me.lblWaterfallStraps.Location = New System.Drawing.Point(18, 219)
        Me.lblWaterfallStraps.Name = "lblWaterfallStraps"
        Me.lblWaterfallStraps.Size = New System.Drawing.Size(213, 13)
        Me.lblWaterfallStraps.TabIndex = 12
        Me.lblWaterfallStraps.Text = "Number of straps that fall into waterfall area:"
        '
        'txtMainStraps
        '
        Me.txtMainStraps.Location = New System.Drawing.Point(270, 87)
        Me.txtMainStraps.Name = "txtMainStraps"
        Me.txtMainStraps.ReadOnly = True
        Me.txtMainStraps.Size = New System.Drawing.Size(54, 20)
        Me.txtMainStraps.TabIndex = 3
        Me.txtMainStraps.TabStop = False
        Me.txtMainStraps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSteps
        '
        Me.txtSteps.Location = New System.Drawing.Point(270, 113)
        Me.txtSteps.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtSteps.Name = "txtSteps"
        Me.txtSteps.Size = New System.Drawing.Size(54, 20)
        Me.txtSteps.TabIndex = 5
        Me.txtSteps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCutCorners
        '
        Me.txtCutCorners.Location = New System.Drawing.Point(270, 139)
        Me.txtCutCorners.Name = "txtCutCorners"
        Me.txtCutCorners.Size = New System.Drawing.Size(54, 20)
        Me.txtCutCorners.TabIndex = 7
        Me.txtCutCorners.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCutOuts
        '
        Me.txtCutOuts.Location = New System.Drawing.Point(270, 165)
        Me.txtCutOuts.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtCutOuts.Name = "txtCutOuts"
        Me.txtCutOuts.Size = New System.Drawing.Size(54, 20)
        Me.txtCutOuts.TabIndex = 9
        Me.txtCutOuts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWaterfall
        '
        Me.txtWaterfall.Location = New System.Drawing.Point(270, 191)
        Me.txtWaterfall.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtWaterfall.Name = "txtWaterfall"
        Me.txtWaterfall.Size = New System.Drawing.Size(54, 20)
        Me.txtWaterfall.TabIndex = 11
        Me.txtWaterfall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWaterfallStraps
        '
        Me.txtWaterfallStraps.Enabled = False
        Me.txtWaterfallStraps.Location = New System.Drawing.Point(270, 217)
        Me.txtWaterfallStraps.Name = "txtWaterfallStraps"
        Me.txtWaterfallStraps.Size = New System.Drawing.Size(54, 20)
        Me.txtWaterfallStraps.TabIndex = 13
        Me.txtWaterfallStraps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOther
        '
        Me.txtOther.Location = New System.Drawing.Point(270, 243)
        Me.txtOther.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.txtOther.Name = "txtOther"
        Me.txtOther.Size = New System.Drawing.Size(54, 20)
        Me.txtOther.TabIndex = 15
        Me.txtOther.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtResult
        '
        Me.txtResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResult.Location = New System.Drawing.Point(270, 282)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ReadOnly = True
        Me.txtResult.Size = New System.Drawing.Size(54, 29)
        Me.txtResult.TabIndex = 17
        Me.txtResult.TabStop = False
        Me.txtResult.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmStrapCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(344, 372)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(lblOther)
        Me.Controls.Add(Me.txtOther)
        Me.Controls.Add(Me.txtWaterfallStraps)
        Me.Controls.Add(Me.txtWaterfall)
        Me.Controls.Add(Me.txtCutOuts)
        Me.Controls.Add(Me.txtCutCorners)
        Me.Controls.Add(Me.txtSteps)
        Me.Controls.Add(Me.txtMainStraps)
        Me.Controls.Add(lblTotalStraps)
        Me.Controls.Add(lblSteps)
        Me.Controls.Add(Me.lblWaterfallStraps)
        Me.Controls.Add(lblWaterFall)
        Me.Controls.Add(lblCutOuts)
        Me.Controls.Add(lblCutCorners)
        Me.Controls.Add(Me.optShapedPool)
        Me.Controls.Add(Me.optFormFitPool)
        Me.Controls.Add(lblMainStraps)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStrapCalculator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Strap Calculator"
        CType(Me.txtSteps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCutCorners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCutOuts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWaterfall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWaterfallStraps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOther, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnClose As System.Windows.Forms.Button
    Private WithEvents optFormFitPool As System.Windows.Forms.RadioButton
    Private WithEvents optShapedPool As System.Windows.Forms.RadioButton
    Private WithEvents lblWaterfallStraps As System.Windows.Forms.Label
    Private WithEvents txtMainStraps As System.Windows.Forms.TextBox
    Private WithEvents txtSteps As System.Windows.Forms.NumericUpDown
    Private WithEvents txtCutCorners As System.Windows.Forms.NumericUpDown
    Private WithEvents txtCutOuts As System.Windows.Forms.NumericUpDown
    Private WithEvents txtWaterfall As System.Windows.Forms.NumericUpDown
    Private WithEvents txtWaterfallStraps As System.Windows.Forms.NumericUpDown
    Private WithEvents txtOther As System.Windows.Forms.NumericUpDown
    Private WithEvents txtResult As System.Windows.Forms.TextBox
End Class
