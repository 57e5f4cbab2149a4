<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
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
		Me.components = New System.ComponentModel.Container
		Dim lblStatus As System.Windows.Forms.Label
		Dim lblLocation As System.Windows.Forms.Label
		Dim lblComment As System.Windows.Forms.Label
		Dim lblPrint As System.Windows.Forms.Label
		Dim lblNumberOfCopies As System.Windows.Forms.Label
		Me.grpPrinters = New System.Windows.Forms.GroupBox
		Me.btnProperties = New System.Windows.Forms.Button
		Me.lblCommentValue = New System.Windows.Forms.Label
		Me.lblLocationValue = New System.Windows.Forms.Label
		Me.lblStatusValue = New System.Windows.Forms.Label
		Me.lstPrinters = New System.Windows.Forms.ListView
		Me.imlSmall = New System.Windows.Forms.ImageList(Me.components)
		Me.pnlPrintColor = New System.Windows.Forms.Panel
		Me.optPrintColor = New System.Windows.Forms.RadioButton
		Me.optPrintBW = New System.Windows.Forms.RadioButton
		Me.grpPrintWhat = New System.Windows.Forms.GroupBox
		Me.pnlPrintWhat = New System.Windows.Forms.Panel
		Me.chkPrintDrawingObjects = New System.Windows.Forms.CheckBox
		Me.chkPrintTitleBlock = New System.Windows.Forms.CheckBox
		Me.chkPrintGrid = New System.Windows.Forms.CheckBox
		Me.chkPrintText = New System.Windows.Forms.CheckBox
		Me.chkPrintDimensions = New System.Windows.Forms.CheckBox
		Me.optPrintPlotOnly = New System.Windows.Forms.RadioButton
		Me.optPrintDataOnly = New System.Windows.Forms.RadioButton
		Me.optPrintAll = New System.Windows.Forms.RadioButton
		Me.grpCopies = New System.Windows.Forms.GroupBox
		Me.picCollate = New System.Windows.Forms.PictureBox
		Me.chkCollate = New System.Windows.Forms.CheckBox
		Me.txtNumberOfCopies = New System.Windows.Forms.NumericUpDown
		Me.btnPrint = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnPreview = New System.Windows.Forms.Button
		Me.imlCollate = New System.Windows.Forms.ImageList(Me.components)
		Me.grpPrintArea = New System.Windows.Forms.GroupBox
		Me.btnPrintWindow = New System.Windows.Forms.Button
		Me.optPrintWindow = New System.Windows.Forms.RadioButton
		Me.optPrintExtents = New System.Windows.Forms.RadioButton
		Me.btnApply = New System.Windows.Forms.Button
		Me.cboLogo = New System.Windows.Forms.ComboBox
		lblStatus = New System.Windows.Forms.Label
		lblLocation = New System.Windows.Forms.Label
		lblComment = New System.Windows.Forms.Label
		lblPrint = New System.Windows.Forms.Label
		lblNumberOfCopies = New System.Windows.Forms.Label
		Me.grpPrinters.SuspendLayout()
		Me.pnlPrintColor.SuspendLayout()
		Me.grpPrintWhat.SuspendLayout()
		Me.pnlPrintWhat.SuspendLayout()
		Me.grpCopies.SuspendLayout()
		CType(Me.picCollate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtNumberOfCopies, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpPrintArea.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblStatus
		'
		lblStatus.AutoSize = True
		lblStatus.Location = New System.Drawing.Point(6, 117)
		lblStatus.Name = "lblStatus"
		lblStatus.Size = New System.Drawing.Size(40, 13)
		lblStatus.TabIndex = 1
		lblStatus.Text = "Status:"
		'
		'lblLocation
		'
		lblLocation.AutoSize = True
		lblLocation.Location = New System.Drawing.Point(6, 136)
		lblLocation.Name = "lblLocation"
		lblLocation.Size = New System.Drawing.Size(51, 13)
		lblLocation.TabIndex = 3
		lblLocation.Text = "Location:"
		'
		'lblComment
		'
		lblComment.AutoSize = True
		lblComment.Location = New System.Drawing.Point(6, 157)
		lblComment.Name = "lblComment"
		lblComment.Size = New System.Drawing.Size(54, 13)
		lblComment.TabIndex = 5
		lblComment.Text = "Comment:"
		'
		'lblPrint
		'
		lblPrint.AutoSize = True
		lblPrint.Location = New System.Drawing.Point(17, 3)
		lblPrint.Name = "lblPrint"
		lblPrint.Size = New System.Drawing.Size(31, 13)
		lblPrint.TabIndex = 0
		lblPrint.Text = "Print:"
		'
		'lblNumberOfCopies
		'
		lblNumberOfCopies.AutoSize = True
		lblNumberOfCopies.Location = New System.Drawing.Point(18, 27)
		lblNumberOfCopies.Name = "lblNumberOfCopies"
		lblNumberOfCopies.Size = New System.Drawing.Size(93, 13)
		lblNumberOfCopies.TabIndex = 0
		lblNumberOfCopies.Text = "Number of copies:"
		'
		'grpPrinters
		'
		Me.grpPrinters.Controls.Add(Me.btnProperties)
		Me.grpPrinters.Controls.Add(Me.lblCommentValue)
		Me.grpPrinters.Controls.Add(Me.lblLocationValue)
		Me.grpPrinters.Controls.Add(Me.lblStatusValue)
		Me.grpPrinters.Controls.Add(lblComment)
		Me.grpPrinters.Controls.Add(lblLocation)
		Me.grpPrinters.Controls.Add(lblStatus)
		Me.grpPrinters.Controls.Add(Me.lstPrinters)
		Me.grpPrinters.Location = New System.Drawing.Point(12, 12)
		Me.grpPrinters.Name = "grpPrinters"
		Me.grpPrinters.Size = New System.Drawing.Size(502, 181)
		Me.grpPrinters.TabIndex = 0
		Me.grpPrinters.TabStop = False
		Me.grpPrinters.Text = "Printer"
		'
		'btnProperties
		'
		Me.btnProperties.Location = New System.Drawing.Point(421, 115)
		Me.btnProperties.Name = "btnProperties"
		Me.btnProperties.Size = New System.Drawing.Size(75, 23)
		Me.btnProperties.TabIndex = 7
		Me.btnProperties.Text = "Properties"
		Me.btnProperties.UseVisualStyleBackColor = True
		'
		'lblCommentValue
		'
		Me.lblCommentValue.AutoSize = True
		Me.lblCommentValue.Location = New System.Drawing.Point(79, 157)
		Me.lblCommentValue.Name = "lblCommentValue"
		Me.lblCommentValue.Size = New System.Drawing.Size(51, 13)
		Me.lblCommentValue.TabIndex = 6
		Me.lblCommentValue.Text = "Comment"
		'
		'lblLocationValue
		'
		Me.lblLocationValue.AutoSize = True
		Me.lblLocationValue.Location = New System.Drawing.Point(79, 136)
		Me.lblLocationValue.Name = "lblLocationValue"
		Me.lblLocationValue.Size = New System.Drawing.Size(48, 13)
		Me.lblLocationValue.TabIndex = 4
		Me.lblLocationValue.Text = "Location"
		'
		'lblStatusValue
		'
		Me.lblStatusValue.AutoSize = True
		Me.lblStatusValue.Location = New System.Drawing.Point(79, 117)
		Me.lblStatusValue.Name = "lblStatusValue"
		Me.lblStatusValue.Size = New System.Drawing.Size(37, 13)
		Me.lblStatusValue.TabIndex = 2
		Me.lblStatusValue.Text = "Status"
		'
		'lstPrinters
		'
		Me.lstPrinters.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lstPrinters.HideSelection = False
		Me.lstPrinters.Location = New System.Drawing.Point(9, 19)
		Me.lstPrinters.MultiSelect = False
		Me.lstPrinters.Name = "lstPrinters"
		Me.lstPrinters.Size = New System.Drawing.Size(487, 90)
		Me.lstPrinters.SmallImageList = Me.imlSmall
		Me.lstPrinters.TabIndex = 0
		Me.lstPrinters.UseCompatibleStateImageBehavior = False
		Me.lstPrinters.View = System.Windows.Forms.View.List
		'
		'imlSmall
		'
		Me.imlSmall.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.imlSmall.ImageSize = New System.Drawing.Size(16, 16)
		Me.imlSmall.TransparentColor = System.Drawing.Color.Magenta
		'
		'pnlPrintColor
		'
		Me.pnlPrintColor.Controls.Add(Me.optPrintColor)
		Me.pnlPrintColor.Controls.Add(Me.optPrintBW)
		Me.pnlPrintColor.Location = New System.Drawing.Point(171, 14)
		Me.pnlPrintColor.Name = "pnlPrintColor"
		Me.pnlPrintColor.Size = New System.Drawing.Size(112, 72)
		Me.pnlPrintColor.TabIndex = 3
		'
		'optPrintColor
		'
		Me.optPrintColor.AutoSize = True
		Me.optPrintColor.Location = New System.Drawing.Point(7, 9)
		Me.optPrintColor.Name = "optPrintColor"
		Me.optPrintColor.Size = New System.Drawing.Size(88, 17)
		Me.optPrintColor.TabIndex = 0
		Me.optPrintColor.TabStop = True
		Me.optPrintColor.Text = "Print in colors"
		Me.optPrintColor.UseVisualStyleBackColor = True
		'
		'optPrintBW
		'
		Me.optPrintBW.AutoSize = True
		Me.optPrintBW.Location = New System.Drawing.Point(7, 32)
		Me.optPrintBW.Name = "optPrintBW"
		Me.optPrintBW.Size = New System.Drawing.Size(95, 17)
		Me.optPrintBW.TabIndex = 1
		Me.optPrintBW.TabStop = True
		Me.optPrintBW.Text = "Print B&&W only"
		Me.optPrintBW.UseVisualStyleBackColor = True
		'
		'grpPrintWhat
		'
		Me.grpPrintWhat.Controls.Add(Me.pnlPrintWhat)
		Me.grpPrintWhat.Controls.Add(Me.pnlPrintColor)
		Me.grpPrintWhat.Controls.Add(Me.optPrintPlotOnly)
		Me.grpPrintWhat.Controls.Add(Me.optPrintDataOnly)
		Me.grpPrintWhat.Controls.Add(Me.optPrintAll)
		Me.grpPrintWhat.Location = New System.Drawing.Point(12, 199)
		Me.grpPrintWhat.Name = "grpPrintWhat"
		Me.grpPrintWhat.Size = New System.Drawing.Size(289, 188)
		Me.grpPrintWhat.TabIndex = 1
		Me.grpPrintWhat.TabStop = False
		Me.grpPrintWhat.Text = "Print What"
		'
		'pnlPrintWhat
		'
		Me.pnlPrintWhat.Controls.Add(Me.cboLogo)
		Me.pnlPrintWhat.Controls.Add(Me.chkPrintDrawingObjects)
		Me.pnlPrintWhat.Controls.Add(Me.chkPrintTitleBlock)
		Me.pnlPrintWhat.Controls.Add(Me.chkPrintGrid)
		Me.pnlPrintWhat.Controls.Add(Me.chkPrintText)
		Me.pnlPrintWhat.Controls.Add(Me.chkPrintDimensions)
		Me.pnlPrintWhat.Controls.Add(lblPrint)
		Me.pnlPrintWhat.Location = New System.Drawing.Point(6, 102)
		Me.pnlPrintWhat.Name = "pnlPrintWhat"
		Me.pnlPrintWhat.Size = New System.Drawing.Size(277, 77)
		Me.pnlPrintWhat.TabIndex = 4
		'
		'chkPrintDrawingObjects
		'
		Me.chkPrintDrawingObjects.AutoSize = True
		Me.chkPrintDrawingObjects.Location = New System.Drawing.Point(54, 51)
		Me.chkPrintDrawingObjects.Name = "chkPrintDrawingObjects"
		Me.chkPrintDrawingObjects.Size = New System.Drawing.Size(104, 17)
		Me.chkPrintDrawingObjects.TabIndex = 5
		Me.chkPrintDrawingObjects.Text = "Drawing Objects"
		Me.chkPrintDrawingObjects.UseVisualStyleBackColor = True
		'
		'chkPrintTitleBlock
		'
		Me.chkPrintTitleBlock.AutoSize = True
		Me.chkPrintTitleBlock.Enabled = False
		Me.chkPrintTitleBlock.Location = New System.Drawing.Point(164, 28)
		Me.chkPrintTitleBlock.Name = "chkPrintTitleBlock"
		Me.chkPrintTitleBlock.Size = New System.Drawing.Size(76, 17)
		Me.chkPrintTitleBlock.TabIndex = 4
		Me.chkPrintTitleBlock.Text = "Title Block"
		Me.chkPrintTitleBlock.UseVisualStyleBackColor = True
		'
		'chkPrintGrid
		'
		Me.chkPrintGrid.AutoSize = True
		Me.chkPrintGrid.Location = New System.Drawing.Point(54, 28)
		Me.chkPrintGrid.Name = "chkPrintGrid"
		Me.chkPrintGrid.Size = New System.Drawing.Size(45, 17)
		Me.chkPrintGrid.TabIndex = 3
		Me.chkPrintGrid.Text = "Grid"
		Me.chkPrintGrid.UseVisualStyleBackColor = True
		'
		'chkPrintText
		'
		Me.chkPrintText.AutoSize = True
		Me.chkPrintText.Location = New System.Drawing.Point(164, 5)
		Me.chkPrintText.Name = "chkPrintText"
		Me.chkPrintText.Size = New System.Drawing.Size(109, 17)
		Me.chkPrintText.TabIndex = 2
		Me.chkPrintText.Text = "Text and Leaders"
		Me.chkPrintText.UseVisualStyleBackColor = True
		'
		'chkPrintDimensions
		'
		Me.chkPrintDimensions.AutoSize = True
		Me.chkPrintDimensions.Location = New System.Drawing.Point(54, 5)
		Me.chkPrintDimensions.Name = "chkPrintDimensions"
		Me.chkPrintDimensions.Size = New System.Drawing.Size(80, 17)
		Me.chkPrintDimensions.TabIndex = 1
		Me.chkPrintDimensions.Text = "Dimensions"
		Me.chkPrintDimensions.UseVisualStyleBackColor = True
		'
		'optPrintPlotOnly
		'
		Me.optPrintPlotOnly.AutoSize = True
		Me.optPrintPlotOnly.Location = New System.Drawing.Point(26, 69)
		Me.optPrintPlotOnly.Name = "optPrintPlotOnly"
		Me.optPrintPlotOnly.Size = New System.Drawing.Size(67, 17)
		Me.optPrintPlotOnly.TabIndex = 2
		Me.optPrintPlotOnly.Text = "Plot Only"
		Me.optPrintPlotOnly.UseVisualStyleBackColor = True
		'
		'optPrintDataOnly
		'
		Me.optPrintDataOnly.AutoSize = True
		Me.optPrintDataOnly.Location = New System.Drawing.Point(26, 46)
		Me.optPrintDataOnly.Name = "optPrintDataOnly"
		Me.optPrintDataOnly.Size = New System.Drawing.Size(102, 17)
		Me.optPrintDataOnly.TabIndex = 1
		Me.optPrintDataOnly.Text = "Data Table Only"
		Me.optPrintDataOnly.UseVisualStyleBackColor = True
		'
		'optPrintAll
		'
		Me.optPrintAll.AutoSize = True
		Me.optPrintAll.Location = New System.Drawing.Point(26, 23)
		Me.optPrintAll.Name = "optPrintAll"
		Me.optPrintAll.Size = New System.Drawing.Size(75, 17)
		Me.optPrintAll.TabIndex = 0
		Me.optPrintAll.Text = "Everything"
		Me.optPrintAll.UseVisualStyleBackColor = True
		'
		'grpCopies
		'
		Me.grpCopies.Controls.Add(Me.picCollate)
		Me.grpCopies.Controls.Add(Me.chkCollate)
		Me.grpCopies.Controls.Add(Me.txtNumberOfCopies)
		Me.grpCopies.Controls.Add(lblNumberOfCopies)
		Me.grpCopies.Location = New System.Drawing.Point(307, 279)
		Me.grpCopies.Name = "grpCopies"
		Me.grpCopies.Size = New System.Drawing.Size(201, 108)
		Me.grpCopies.TabIndex = 3
		Me.grpCopies.TabStop = False
		Me.grpCopies.Text = "Copies"
		'
		'picCollate
		'
		Me.picCollate.Location = New System.Drawing.Point(87, 57)
		Me.picCollate.Name = "picCollate"
		Me.picCollate.Size = New System.Drawing.Size(108, 45)
		Me.picCollate.TabIndex = 3
		Me.picCollate.TabStop = False
		'
		'chkCollate
		'
		Me.chkCollate.AutoSize = True
		Me.chkCollate.Enabled = False
		Me.chkCollate.Location = New System.Drawing.Point(21, 57)
		Me.chkCollate.Name = "chkCollate"
		Me.chkCollate.Size = New System.Drawing.Size(58, 17)
		Me.chkCollate.TabIndex = 2
		Me.chkCollate.Text = "Collate"
		Me.chkCollate.UseVisualStyleBackColor = True
		'
		'txtNumberOfCopies
		'
		Me.txtNumberOfCopies.Location = New System.Drawing.Point(126, 20)
		Me.txtNumberOfCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.txtNumberOfCopies.Name = "txtNumberOfCopies"
		Me.txtNumberOfCopies.Size = New System.Drawing.Size(46, 20)
		Me.txtNumberOfCopies.TabIndex = 1
		Me.txtNumberOfCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtNumberOfCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'btnPrint
		'
		Me.btnPrint.Location = New System.Drawing.Point(358, 397)
		Me.btnPrint.Name = "btnPrint"
		Me.btnPrint.Size = New System.Drawing.Size(75, 23)
		Me.btnPrint.TabIndex = 6
		Me.btnPrint.Text = "Print"
		Me.btnPrint.UseVisualStyleBackColor = True
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(439, 397)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 7
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'btnPreview
		'
		Me.btnPreview.Location = New System.Drawing.Point(12, 397)
		Me.btnPreview.Name = "btnPreview"
		Me.btnPreview.Size = New System.Drawing.Size(75, 23)
		Me.btnPreview.TabIndex = 4
		Me.btnPreview.Text = "Preview"
		Me.btnPreview.UseVisualStyleBackColor = True
		'
		'imlCollate
		'
		Me.imlCollate.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
		Me.imlCollate.ImageSize = New System.Drawing.Size(100, 50)
		Me.imlCollate.TransparentColor = System.Drawing.Color.Magenta
		'
		'grpPrintArea
		'
		Me.grpPrintArea.Controls.Add(Me.btnPrintWindow)
		Me.grpPrintArea.Controls.Add(Me.optPrintWindow)
		Me.grpPrintArea.Controls.Add(Me.optPrintExtents)
		Me.grpPrintArea.Location = New System.Drawing.Point(308, 200)
		Me.grpPrintArea.Name = "grpPrintArea"
		Me.grpPrintArea.Size = New System.Drawing.Size(200, 73)
		Me.grpPrintArea.TabIndex = 2
		Me.grpPrintArea.TabStop = False
		Me.grpPrintArea.Text = "Print Area"
		'
		'btnPrintWindow
		'
		Me.btnPrintWindow.Location = New System.Drawing.Point(101, 42)
		Me.btnPrintWindow.Name = "btnPrintWindow"
		Me.btnPrintWindow.Size = New System.Drawing.Size(75, 23)
		Me.btnPrintWindow.TabIndex = 2
		Me.btnPrintWindow.Text = "Window >>"
		Me.btnPrintWindow.UseVisualStyleBackColor = True
		'
		'optPrintWindow
		'
		Me.optPrintWindow.AutoSize = True
		Me.optPrintWindow.Location = New System.Drawing.Point(26, 45)
		Me.optPrintWindow.Name = "optPrintWindow"
		Me.optPrintWindow.Size = New System.Drawing.Size(69, 17)
		Me.optPrintWindow.TabIndex = 1
		Me.optPrintWindow.Text = "Selection"
		Me.optPrintWindow.UseVisualStyleBackColor = True
		'
		'optPrintExtents
		'
		Me.optPrintExtents.AutoSize = True
		Me.optPrintExtents.Location = New System.Drawing.Point(26, 23)
		Me.optPrintExtents.Name = "optPrintExtents"
		Me.optPrintExtents.Size = New System.Drawing.Size(60, 17)
		Me.optPrintExtents.TabIndex = 0
		Me.optPrintExtents.Text = "Extents"
		Me.optPrintExtents.UseVisualStyleBackColor = True
		'
		'btnApply
		'
		Me.btnApply.Enabled = False
		Me.btnApply.Location = New System.Drawing.Point(277, 397)
		Me.btnApply.Name = "btnApply"
		Me.btnApply.Size = New System.Drawing.Size(75, 23)
		Me.btnApply.TabIndex = 5
		Me.btnApply.Text = "Apply"
		Me.btnApply.UseVisualStyleBackColor = True
		'
		'cboLogo
		'
		Me.cboLogo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboLogo.FormattingEnabled = True
		Me.cboLogo.Location = New System.Drawing.Point(164, 49)
		Me.cboLogo.Name = "cboLogo"
		Me.cboLogo.Size = New System.Drawing.Size(109, 21)
		Me.cboLogo.TabIndex = 6
		'
		'frmPrint
		'
		Me.AcceptButton = Me.btnPrint
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(526, 432)
		Me.Controls.Add(Me.btnApply)
		Me.Controls.Add(Me.grpPrintArea)
		Me.Controls.Add(Me.btnPreview)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnPrint)
		Me.Controls.Add(Me.grpCopies)
		Me.Controls.Add(Me.grpPrintWhat)
		Me.Controls.Add(Me.grpPrinters)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmPrint"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Print"
		Me.grpPrinters.ResumeLayout(False)
		Me.grpPrinters.PerformLayout()
		Me.pnlPrintColor.ResumeLayout(False)
		Me.pnlPrintColor.PerformLayout()
		Me.grpPrintWhat.ResumeLayout(False)
		Me.grpPrintWhat.PerformLayout()
		Me.pnlPrintWhat.ResumeLayout(False)
		Me.pnlPrintWhat.PerformLayout()
		Me.grpCopies.ResumeLayout(False)
		Me.grpCopies.PerformLayout()
		CType(Me.picCollate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtNumberOfCopies, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpPrintArea.ResumeLayout(False)
		Me.grpPrintArea.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Private WithEvents grpPrinters As System.Windows.Forms.GroupBox
	Private WithEvents lblCommentValue As System.Windows.Forms.Label
	Private WithEvents lblLocationValue As System.Windows.Forms.Label
	Private WithEvents lblStatusValue As System.Windows.Forms.Label
	Private WithEvents lstPrinters As System.Windows.Forms.ListView
	Private WithEvents grpPrintWhat As System.Windows.Forms.GroupBox
	Private WithEvents pnlPrintWhat As System.Windows.Forms.Panel
	Private WithEvents chkPrintGrid As System.Windows.Forms.CheckBox
	Private WithEvents chkPrintText As System.Windows.Forms.CheckBox
	Private WithEvents chkPrintDimensions As System.Windows.Forms.CheckBox
	Private WithEvents optPrintPlotOnly As System.Windows.Forms.RadioButton
	Private WithEvents optPrintDataOnly As System.Windows.Forms.RadioButton
	Private WithEvents optPrintAll As System.Windows.Forms.RadioButton
	Private WithEvents chkPrintTitleBlock As System.Windows.Forms.CheckBox
	Private WithEvents grpCopies As System.Windows.Forms.GroupBox
	Private WithEvents chkCollate As System.Windows.Forms.CheckBox
	Private WithEvents txtNumberOfCopies As System.Windows.Forms.NumericUpDown
	Private WithEvents btnPrint As System.Windows.Forms.Button
	Private WithEvents btnCancel As System.Windows.Forms.Button
	Private WithEvents btnPreview As System.Windows.Forms.Button
	Private WithEvents picCollate As System.Windows.Forms.PictureBox
	Private WithEvents imlCollate As System.Windows.Forms.ImageList
	Private WithEvents chkPrintDrawingObjects As System.Windows.Forms.CheckBox
	Private WithEvents optPrintColor As System.Windows.Forms.RadioButton
	Private WithEvents optPrintBW As System.Windows.Forms.RadioButton
	Private WithEvents imlSmall As System.Windows.Forms.ImageList
	Private WithEvents pnlPrintColor As System.Windows.Forms.Panel
	Private WithEvents btnProperties As System.Windows.Forms.Button
	Private WithEvents grpPrintArea As System.Windows.Forms.GroupBox
	Private WithEvents btnPrintWindow As System.Windows.Forms.Button
	Private WithEvents optPrintWindow As System.Windows.Forms.RadioButton
	Private WithEvents optPrintExtents As System.Windows.Forms.RadioButton
	Private WithEvents btnApply As System.Windows.Forms.Button
	Private WithEvents cboLogo As System.Windows.Forms.ComboBox

End Class
