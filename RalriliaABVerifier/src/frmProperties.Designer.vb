<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperties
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
        Me.lblTextColor = New System.Windows.Forms.Label
        Me.lblBackgroundColor = New System.Windows.Forms.Label
        Me.lblBorderColor = New System.Windows.Forms.Label
        Me.cboTextFont = New System.Windows.Forms.ComboBox
        Me.cboTextSize = New System.Windows.Forms.ComboBox
        Me.txtContent = New System.Windows.Forms.TextBox
        Me.btnAccept = New System.Windows.Forms.Button
        Me.BigButtonImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkDefault = New System.Windows.Forms.CheckBox
        Me.chkBold = New System.Windows.Forms.CheckBox
        Me.SmallButtonImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.chkItalic = New System.Windows.Forms.CheckBox
        Me.chkUnderline = New System.Windows.Forms.CheckBox
        Me.pnlSample = New System.Windows.Forms.Panel
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tpgText = New System.Windows.Forms.TabPage
        Me.cboTextColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboBackgroundColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.cboBorderColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.tpgGrid = New System.Windows.Forms.TabPage
        Me.btnGrid3x3 = New System.Windows.Forms.Button
        Me.btnGrid5x5 = New System.Windows.Forms.Button
        Me.txtFirstSpaceY = New Ralrilia.Controls.LengthTextBox.ArchitecturalBox
        Me.lblFirstSpaceY = New System.Windows.Forms.Label
        Me.txtFirstSpaceX = New Ralrilia.Controls.LengthTextBox.ArchitecturalBox
        Me.lblFirstSpaceX = New System.Windows.Forms.Label
        Me.txtSpaceY = New Ralrilia.Controls.LengthTextBox.ArchitecturalBox
        Me.lblGridSize2 = New System.Windows.Forms.Label
        Me.txtSpaceX = New Ralrilia.Controls.LengthTextBox.ArchitecturalBox
        Me.lblGridSize1 = New System.Windows.Forms.Label
        Me.tpgLine = New System.Windows.Forms.TabPage
        Me.lstDashStyle = New System.Windows.Forms.ListBox
        Me.lblLineColor = New System.Windows.Forms.Label
        Me.cboLineColor = New Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
        Me.lblDashStyle = New System.Windows.Forms.Label
        Me.lblThickness = New System.Windows.Forms.Label
        Me.lstThickness = New System.Windows.Forms.ListBox
        Me.tpgArrow = New System.Windows.Forms.TabPage
        Me.lstEndArrow = New System.Windows.Forms.ListBox
        Me.lblEndArrow = New System.Windows.Forms.Label
        Me.lstStartArrow = New System.Windows.Forms.ListBox
        Me.lblStartArrow = New System.Windows.Forms.Label
        Me.lblArrowSize = New System.Windows.Forms.Label
        Me.txtArrowSize = New System.Windows.Forms.NumericUpDown
        Me.TabControl.SuspendLayout()
        Me.tpgText.SuspendLayout()
        Me.tpgGrid.SuspendLayout()
        Me.tpgLine.SuspendLayout()
        Me.tpgArrow.SuspendLayout()
        CType(Me.txtArrowSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTextColor
        '
        Me.lblTextColor.AutoSize = True
        Me.lblTextColor.Location = New System.Drawing.Point(223, 47)
        Me.lblTextColor.Name = "lblTextColor"
        Me.lblTextColor.Size = New System.Drawing.Size(58, 13)
        Me.lblTextColor.TabIndex = 10
        Me.lblTextColor.Text = "Text Color:"
        '
        'lblBackgroundColor
        '
        Me.lblBackgroundColor.AutoSize = True
        Me.lblBackgroundColor.Location = New System.Drawing.Point(103, 46)
        Me.lblBackgroundColor.Name = "lblBackgroundColor"
        Me.lblBackgroundColor.Size = New System.Drawing.Size(68, 13)
        Me.lblBackgroundColor.TabIndex = 8
        Me.lblBackgroundColor.Text = "Background:"
        '
        'lblBorderColor
        '
        Me.lblBorderColor.AutoSize = True
        Me.lblBorderColor.Location = New System.Drawing.Point(6, 46)
        Me.lblBorderColor.Name = "lblBorderColor"
        Me.lblBorderColor.Size = New System.Drawing.Size(41, 13)
        Me.lblBorderColor.TabIndex = 6
        Me.lblBorderColor.Text = "Border:"
        '
        'cboTextFont
        '
        Me.cboTextFont.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cboTextFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextFont.Location = New System.Drawing.Point(9, 15)
        Me.cboTextFont.Name = "cboTextFont"
        Me.cboTextFont.Size = New System.Drawing.Size(153, 21)
        Me.cboTextFont.TabIndex = 1
        Me.cboTextFont.TabStop = False
        '
        'cboTextSize
        '
        Me.cboTextSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextSize.Location = New System.Drawing.Point(168, 15)
        Me.cboTextSize.Name = "cboTextSize"
        Me.cboTextSize.Size = New System.Drawing.Size(49, 21)
        Me.cboTextSize.TabIndex = 2
        Me.cboTextSize.TabStop = False
        '
        'txtContent
        '
        Me.txtContent.AcceptsReturn = True
        Me.txtContent.Location = New System.Drawing.Point(6, 72)
        Me.txtContent.Multiline = True
        Me.txtContent.Name = "txtContent"
        Me.txtContent.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtContent.Size = New System.Drawing.Size(328, 86)
        Me.txtContent.TabIndex = 0
        '
        'btnAccept
        '
        Me.btnAccept.ImageList = Me.BigButtonImageList
        Me.btnAccept.Location = New System.Drawing.Point(374, 34)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(87, 66)
        Me.btnAccept.TabIndex = 1
        Me.btnAccept.Text = "Accept"
        Me.btnAccept.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'BigButtonImageList
        '
        Me.BigButtonImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.BigButtonImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.BigButtonImageList.TransparentColor = System.Drawing.Color.Magenta
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageList = Me.BigButtonImageList
        Me.btnCancel.Location = New System.Drawing.Point(374, 106)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 66)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.Location = New System.Drawing.Point(22, 266)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(173, 17)
        Me.chkDefault.TabIndex = 3
        Me.chkDefault.Text = "Make current properties default"
        Me.chkDefault.UseVisualStyleBackColor = True
        '
        'chkBold
        '
        Me.chkBold.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkBold.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.chkBold.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkBold.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBold.ImageList = Me.SmallButtonImageList
        Me.chkBold.Location = New System.Drawing.Point(223, 12)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Size = New System.Drawing.Size(25, 25)
        Me.chkBold.TabIndex = 3
        Me.chkBold.TabStop = False
        Me.chkBold.UseVisualStyleBackColor = True
        '
        'SmallButtonImageList
        '
        Me.SmallButtonImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.SmallButtonImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.SmallButtonImageList.TransparentColor = System.Drawing.Color.Magenta
        '
        'chkItalic
        '
        Me.chkItalic.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkItalic.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.chkItalic.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkItalic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkItalic.ImageList = Me.SmallButtonImageList
        Me.chkItalic.Location = New System.Drawing.Point(254, 12)
        Me.chkItalic.Name = "chkItalic"
        Me.chkItalic.Size = New System.Drawing.Size(25, 25)
        Me.chkItalic.TabIndex = 4
        Me.chkItalic.TabStop = False
        Me.chkItalic.UseVisualStyleBackColor = True
        '
        'chkUnderline
        '
        Me.chkUnderline.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkUnderline.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.chkUnderline.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkUnderline.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUnderline.ImageList = Me.SmallButtonImageList
        Me.chkUnderline.Location = New System.Drawing.Point(285, 12)
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.Size = New System.Drawing.Size(25, 25)
        Me.chkUnderline.TabIndex = 5
        Me.chkUnderline.TabStop = False
        Me.chkUnderline.UseVisualStyleBackColor = True
        '
        'pnlSample
        '
        Me.pnlSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSample.Location = New System.Drawing.Point(6, 164)
        Me.pnlSample.Name = "pnlSample"
        Me.pnlSample.Size = New System.Drawing.Size(328, 49)
        Me.pnlSample.TabIndex = 12
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tpgText)
        Me.TabControl.Controls.Add(Me.tpgGrid)
        Me.TabControl.Controls.Add(Me.tpgLine)
        Me.TabControl.Controls.Add(Me.tpgArrow)
        Me.TabControl.Location = New System.Drawing.Point(12, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(348, 245)
        Me.TabControl.TabIndex = 0
        '
        'tpgText
        '
        Me.tpgText.Controls.Add(Me.lblBorderColor)
        Me.tpgText.Controls.Add(Me.pnlSample)
        Me.tpgText.Controls.Add(Me.lblBackgroundColor)
        Me.tpgText.Controls.Add(Me.chkUnderline)
        Me.tpgText.Controls.Add(Me.lblTextColor)
        Me.tpgText.Controls.Add(Me.chkItalic)
        Me.tpgText.Controls.Add(Me.txtContent)
        Me.tpgText.Controls.Add(Me.cboTextColor)
        Me.tpgText.Controls.Add(Me.chkBold)
        Me.tpgText.Controls.Add(Me.cboBackgroundColor)
        Me.tpgText.Controls.Add(Me.cboBorderColor)
        Me.tpgText.Controls.Add(Me.cboTextFont)
        Me.tpgText.Controls.Add(Me.cboTextSize)
        Me.tpgText.Location = New System.Drawing.Point(4, 22)
        Me.tpgText.Name = "tpgText"
        Me.tpgText.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgText.Size = New System.Drawing.Size(340, 219)
        Me.tpgText.TabIndex = 0
        Me.tpgText.Text = "Text"
        Me.tpgText.UseVisualStyleBackColor = True
        '
        'cboTextColor
        '
        Me.cboTextColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboTextColor.DisplayStyle = Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl.Styles.Text
        Me.cboTextColor.Location = New System.Drawing.Point(283, 44)
        Me.cboTextColor.Name = "cboTextColor"
        Me.cboTextColor.Size = New System.Drawing.Size(31, 21)
        Me.cboTextColor.TabIndex = 11
        Me.cboTextColor.TabStop = False
        '
        'cboBackgroundColor
        '
        Me.cboBackgroundColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboBackgroundColor.Location = New System.Drawing.Point(173, 44)
        Me.cboBackgroundColor.Name = "cboBackgroundColor"
        Me.cboBackgroundColor.Size = New System.Drawing.Size(31, 21)
        Me.cboBackgroundColor.TabIndex = 9
        Me.cboBackgroundColor.TabStop = False
        '
        'cboBorderColor
        '
        Me.cboBorderColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboBorderColor.Location = New System.Drawing.Point(49, 43)
        Me.cboBorderColor.Name = "cboBorderColor"
        Me.cboBorderColor.Size = New System.Drawing.Size(31, 21)
        Me.cboBorderColor.TabIndex = 7
        Me.cboBorderColor.TabStop = False
        '
        'tpgGrid
        '
        Me.tpgGrid.Controls.Add(Me.btnGrid3x3)
        Me.tpgGrid.Controls.Add(Me.btnGrid5x5)
        Me.tpgGrid.Controls.Add(Me.txtFirstSpaceY)
        Me.tpgGrid.Controls.Add(Me.lblFirstSpaceY)
        Me.tpgGrid.Controls.Add(Me.txtFirstSpaceX)
        Me.tpgGrid.Controls.Add(Me.lblFirstSpaceX)
        Me.tpgGrid.Controls.Add(Me.txtSpaceY)
        Me.tpgGrid.Controls.Add(Me.lblGridSize2)
        Me.tpgGrid.Controls.Add(Me.txtSpaceX)
        Me.tpgGrid.Controls.Add(Me.lblGridSize1)
        Me.tpgGrid.Location = New System.Drawing.Point(4, 22)
        Me.tpgGrid.Name = "tpgGrid"
        Me.tpgGrid.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgGrid.Size = New System.Drawing.Size(340, 219)
        Me.tpgGrid.TabIndex = 3
        Me.tpgGrid.Text = "Grid"
        Me.tpgGrid.UseVisualStyleBackColor = True
        '
        'btnGrid3x3
        '
        Me.btnGrid3x3.Location = New System.Drawing.Point(280, 22)
        Me.btnGrid3x3.Name = "btnGrid3x3"
        Me.btnGrid3x3.Size = New System.Drawing.Size(46, 23)
        Me.btnGrid3x3.TabIndex = 5
        Me.btnGrid3x3.Tag = "36"
        Me.btnGrid3x3.Text = "3 x 3"
        Me.btnGrid3x3.UseVisualStyleBackColor = True
        '
        'btnGrid5x5
        '
        Me.btnGrid5x5.Location = New System.Drawing.Point(228, 22)
        Me.btnGrid5x5.Name = "btnGrid5x5"
        Me.btnGrid5x5.Size = New System.Drawing.Size(46, 23)
        Me.btnGrid5x5.TabIndex = 4
        Me.btnGrid5x5.Tag = "60"
        Me.btnGrid5x5.Text = "5 x 5"
        Me.btnGrid5x5.UseVisualStyleBackColor = True
        '
        'txtFirstSpaceY
        '
        Me.txtFirstSpaceY.AcceptsMaxValue = True
        Me.txtFirstSpaceY.Location = New System.Drawing.Point(154, 76)
        Me.txtFirstSpaceY.Maximum = 72
        Me.txtFirstSpaceY.Name = "txtFirstSpaceY"
        Me.txtFirstSpaceY.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue
        Me.txtFirstSpaceY.Precision = 2
        Me.txtFirstSpaceY.Size = New System.Drawing.Size(55, 20)
        Me.txtFirstSpaceY.TabIndex = 9
        Me.txtFirstSpaceY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFirstSpaceY
        '
        Me.lblFirstSpaceY.AutoSize = True
        Me.lblFirstSpaceY.Location = New System.Drawing.Point(5, 79)
        Me.lblFirstSpaceY.Name = "lblFirstSpaceY"
        Me.lblFirstSpaceY.Size = New System.Drawing.Size(143, 13)
        Me.lblFirstSpaceY.TabIndex = 8
        Me.lblFirstSpaceY.Text = "First horizontal web distance:"
        '
        'txtFirstSpaceX
        '
        Me.txtFirstSpaceX.AcceptsMaxValue = True
        Me.txtFirstSpaceX.Location = New System.Drawing.Point(155, 50)
        Me.txtFirstSpaceX.Maximum = 72
        Me.txtFirstSpaceX.Name = "txtFirstSpaceX"
        Me.txtFirstSpaceX.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue
        Me.txtFirstSpaceX.Precision = 2
        Me.txtFirstSpaceX.Size = New System.Drawing.Size(55, 20)
        Me.txtFirstSpaceX.TabIndex = 7
        Me.txtFirstSpaceX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFirstSpaceX
        '
        Me.lblFirstSpaceX.AutoSize = True
        Me.lblFirstSpaceX.Location = New System.Drawing.Point(6, 53)
        Me.lblFirstSpaceX.Name = "lblFirstSpaceX"
        Me.lblFirstSpaceX.Size = New System.Drawing.Size(132, 13)
        Me.lblFirstSpaceX.TabIndex = 6
        Me.lblFirstSpaceX.Text = "First vertical web distance:"
        '
        'txtSpaceY
        '
        Me.txtSpaceY.AcceptsMaxValue = True
        Me.txtSpaceY.Location = New System.Drawing.Point(154, 24)
        Me.txtSpaceY.Maximum = 72
        Me.txtSpaceY.Name = "txtSpaceY"
        Me.txtSpaceY.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue
        Me.txtSpaceY.Precision = 2
        Me.txtSpaceY.Size = New System.Drawing.Size(55, 20)
        Me.txtSpaceY.TabIndex = 3
        Me.txtSpaceY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblGridSize2
        '
        Me.lblGridSize2.AutoSize = True
        Me.lblGridSize2.Location = New System.Drawing.Point(136, 27)
        Me.lblGridSize2.Name = "lblGridSize2"
        Me.lblGridSize2.Size = New System.Drawing.Size(12, 13)
        Me.lblGridSize2.TabIndex = 2
        Me.lblGridSize2.Text = "x"
        '
        'txtSpaceX
        '
        Me.txtSpaceX.AcceptsMaxValue = True
        Me.txtSpaceX.Location = New System.Drawing.Point(75, 24)
        Me.txtSpaceX.Name = "txtSpaceX"
        Me.txtSpaceX.OutOfRangeBehavior = Ralrilia.Controls.LengthTextBox.OutOfRangeBehaviorType.SetToNearestValidValue
        Me.txtSpaceX.Precision = 2
        Me.txtSpaceX.Size = New System.Drawing.Size(55, 20)
        Me.txtSpaceX.TabIndex = 1
        Me.txtSpaceX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblGridSize1
        '
        Me.lblGridSize1.AutoSize = True
        Me.lblGridSize1.Location = New System.Drawing.Point(6, 27)
        Me.lblGridSize1.Name = "lblGridSize1"
        Me.lblGridSize1.Size = New System.Drawing.Size(50, 13)
        Me.lblGridSize1.TabIndex = 0
        Me.lblGridSize1.Text = "Grid size:"
        '
        'tpgLine
        '
        Me.tpgLine.Controls.Add(Me.lstDashStyle)
        Me.tpgLine.Controls.Add(Me.lblLineColor)
        Me.tpgLine.Controls.Add(Me.cboLineColor)
        Me.tpgLine.Controls.Add(Me.lblDashStyle)
        Me.tpgLine.Controls.Add(Me.lblThickness)
        Me.tpgLine.Controls.Add(Me.lstThickness)
        Me.tpgLine.Location = New System.Drawing.Point(4, 22)
        Me.tpgLine.Name = "tpgLine"
        Me.tpgLine.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgLine.Size = New System.Drawing.Size(340, 219)
        Me.tpgLine.TabIndex = 2
        Me.tpgLine.Text = "Line"
        Me.tpgLine.UseVisualStyleBackColor = True
        '
        'lstDashStyle
        '
        Me.lstDashStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstDashStyle.FormattingEnabled = True
        Me.lstDashStyle.Location = New System.Drawing.Point(170, 69)
        Me.lstDashStyle.Name = "lstDashStyle"
        Me.lstDashStyle.Size = New System.Drawing.Size(155, 134)
        Me.lstDashStyle.TabIndex = 5
        '
        'lblLineColor
        '
        Me.lblLineColor.AutoSize = True
        Me.lblLineColor.Location = New System.Drawing.Point(6, 27)
        Me.lblLineColor.Name = "lblLineColor"
        Me.lblLineColor.Size = New System.Drawing.Size(57, 13)
        Me.lblLineColor.TabIndex = 0
        Me.lblLineColor.Text = "Line Color:"
        '
        'cboLineColor
        '
        Me.cboLineColor.ColorPanelOffset = New System.Drawing.Size(0, 0)
        Me.cboLineColor.Location = New System.Drawing.Point(70, 24)
        Me.cboLineColor.Name = "cboLineColor"
        Me.cboLineColor.Size = New System.Drawing.Size(31, 21)
        Me.cboLineColor.TabIndex = 1
        Me.cboLineColor.TabStop = False
        '
        'lblDashStyle
        '
        Me.lblDashStyle.AutoSize = True
        Me.lblDashStyle.Location = New System.Drawing.Point(167, 53)
        Me.lblDashStyle.Name = "lblDashStyle"
        Me.lblDashStyle.Size = New System.Drawing.Size(61, 13)
        Me.lblDashStyle.TabIndex = 4
        Me.lblDashStyle.Text = "Dash Style:"
        '
        'lblThickness
        '
        Me.lblThickness.AutoSize = True
        Me.lblThickness.Location = New System.Drawing.Point(6, 53)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.Size = New System.Drawing.Size(59, 13)
        Me.lblThickness.TabIndex = 2
        Me.lblThickness.Text = "Thickness:"
        '
        'lstThickness
        '
        Me.lstThickness.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstThickness.FormattingEnabled = True
        Me.lstThickness.Location = New System.Drawing.Point(9, 69)
        Me.lstThickness.Name = "lstThickness"
        Me.lstThickness.Size = New System.Drawing.Size(155, 134)
        Me.lstThickness.TabIndex = 3
        '
        'tpgArrow
        '
        Me.tpgArrow.Controls.Add(Me.lstEndArrow)
        Me.tpgArrow.Controls.Add(Me.lblEndArrow)
        Me.tpgArrow.Controls.Add(Me.lstStartArrow)
        Me.tpgArrow.Controls.Add(Me.lblStartArrow)
        Me.tpgArrow.Controls.Add(Me.lblArrowSize)
        Me.tpgArrow.Controls.Add(Me.txtArrowSize)
        Me.tpgArrow.Location = New System.Drawing.Point(4, 22)
        Me.tpgArrow.Name = "tpgArrow"
        Me.tpgArrow.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgArrow.Size = New System.Drawing.Size(340, 219)
        Me.tpgArrow.TabIndex = 1
        Me.tpgArrow.Text = "Arrow"
        Me.tpgArrow.UseVisualStyleBackColor = True
        '
        'lstEndArrow
        '
        Me.lstEndArrow.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstEndArrow.FormattingEnabled = True
        Me.lstEndArrow.Location = New System.Drawing.Point(170, 69)
        Me.lstEndArrow.Name = "lstEndArrow"
        Me.lstEndArrow.Size = New System.Drawing.Size(155, 134)
        Me.lstEndArrow.TabIndex = 5
        '
        'lblEndArrow
        '
        Me.lblEndArrow.AutoSize = True
        Me.lblEndArrow.Location = New System.Drawing.Point(167, 53)
        Me.lblEndArrow.Name = "lblEndArrow"
        Me.lblEndArrow.Size = New System.Drawing.Size(59, 13)
        Me.lblEndArrow.TabIndex = 4
        Me.lblEndArrow.Text = "End Arrow:"
        '
        'lstStartArrow
        '
        Me.lstStartArrow.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lstStartArrow.FormattingEnabled = True
        Me.lstStartArrow.Location = New System.Drawing.Point(9, 69)
        Me.lstStartArrow.Name = "lstStartArrow"
        Me.lstStartArrow.Size = New System.Drawing.Size(155, 134)
        Me.lstStartArrow.TabIndex = 3
        '
        'lblStartArrow
        '
        Me.lblStartArrow.AutoSize = True
        Me.lblStartArrow.Location = New System.Drawing.Point(6, 53)
        Me.lblStartArrow.Name = "lblStartArrow"
        Me.lblStartArrow.Size = New System.Drawing.Size(62, 13)
        Me.lblStartArrow.TabIndex = 2
        Me.lblStartArrow.Text = "Start Arrow:"
        '
        'lblArrowSize
        '
        Me.lblArrowSize.AutoSize = True
        Me.lblArrowSize.Location = New System.Drawing.Point(6, 27)
        Me.lblArrowSize.Name = "lblArrowSize"
        Me.lblArrowSize.Size = New System.Drawing.Size(60, 13)
        Me.lblArrowSize.TabIndex = 0
        Me.lblArrowSize.Text = "Arrow Size:"
        '
        'txtArrowSize
        '
        Me.txtArrowSize.Location = New System.Drawing.Point(72, 25)
        Me.txtArrowSize.Name = "txtArrowSize"
        Me.txtArrowSize.Size = New System.Drawing.Size(47, 20)
        Me.txtArrowSize.TabIndex = 1
        '
        'frmProperties
        '
        Me.AcceptButton = Me.btnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(474, 293)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Properties"
        Me.TabControl.ResumeLayout(False)
        Me.tpgText.ResumeLayout(False)
        Me.tpgText.PerformLayout()
        Me.tpgGrid.ResumeLayout(False)
        Me.tpgGrid.PerformLayout()
        Me.tpgLine.ResumeLayout(False)
        Me.tpgLine.PerformLayout()
        Me.tpgArrow.ResumeLayout(False)
        Me.tpgArrow.PerformLayout()
        CType(Me.txtArrowSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cboBackgroundColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents cboTextColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents lblTextColor As System.Windows.Forms.Label
    Private WithEvents lblBackgroundColor As System.Windows.Forms.Label
    Private WithEvents cboBorderColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents lblBorderColor As System.Windows.Forms.Label
    Private WithEvents cboTextFont As System.Windows.Forms.ComboBox
    Private WithEvents cboTextSize As System.Windows.Forms.ComboBox
    Private WithEvents txtContent As System.Windows.Forms.TextBox
    Private WithEvents btnAccept As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents BigButtonImageList As System.Windows.Forms.ImageList
    Private WithEvents chkDefault As System.Windows.Forms.CheckBox
    Private WithEvents SmallButtonImageList As System.Windows.Forms.ImageList
    Private WithEvents chkBold As System.Windows.Forms.CheckBox
    Private WithEvents chkItalic As System.Windows.Forms.CheckBox
    Private WithEvents chkUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSample As System.Windows.Forms.Panel
    Private WithEvents TabControl As System.Windows.Forms.TabControl
    Private WithEvents tpgText As System.Windows.Forms.TabPage
    Private WithEvents tpgArrow As System.Windows.Forms.TabPage
    Private WithEvents lblLineColor As System.Windows.Forms.Label
    Private WithEvents cboLineColor As Ralrilia.Controls.ColorPickerCtrl.ColorPickerCtrl
    Private WithEvents lblArrowSize As System.Windows.Forms.Label
    Private WithEvents txtArrowSize As System.Windows.Forms.NumericUpDown
    Private WithEvents lblStartArrow As System.Windows.Forms.Label
    Private WithEvents lstStartArrow As System.Windows.Forms.ListBox
    Private WithEvents lstEndArrow As System.Windows.Forms.ListBox
    Private WithEvents lblEndArrow As System.Windows.Forms.Label
    Private WithEvents lstThickness As System.Windows.Forms.ListBox
    Private WithEvents lblThickness As System.Windows.Forms.Label
    Private WithEvents lstDashStyle As System.Windows.Forms.ListBox
    Private WithEvents lblDashStyle As System.Windows.Forms.Label
    Private WithEvents tpgLine As System.Windows.Forms.TabPage
    Private WithEvents tpgGrid As System.Windows.Forms.TabPage
    Private WithEvents lblGridSize1 As System.Windows.Forms.Label
    Private WithEvents txtSpaceX As Ralrilia.Controls.LengthTextBox.ArchitecturalBox
    Private WithEvents txtSpaceY As Ralrilia.Controls.LengthTextBox.ArchitecturalBox
    Private WithEvents lblGridSize2 As System.Windows.Forms.Label
    Private WithEvents txtFirstSpaceX As Ralrilia.Controls.LengthTextBox.ArchitecturalBox
    Private WithEvents lblFirstSpaceX As System.Windows.Forms.Label
    Private WithEvents txtFirstSpaceY As Ralrilia.Controls.LengthTextBox.ArchitecturalBox
    Private WithEvents lblFirstSpaceY As System.Windows.Forms.Label
    Private WithEvents btnGrid3x3 As System.Windows.Forms.Button
    Private WithEvents btnGrid5x5 As System.Windows.Forms.Button
End Class
