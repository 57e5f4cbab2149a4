Partial NotInheritable Class frmABVerifier
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim lblPerimeter2Unit As System.Windows.Forms.Label
        Dim lblWidth2Unit As System.Windows.Forms.Label
        Dim lblLength2Unit As System.Windows.Forms.Label
        Dim lblJobName As System.Windows.Forms.Label
        Dim lblPerimeter As System.Windows.Forms.Label
        Dim lblWidth As System.Windows.Forms.Label
        Dim lblLength As System.Windows.Forms.Label
        Dim lblContact As System.Windows.Forms.Label
        Dim lblEmail As System.Windows.Forms.Label
        Dim lblFax As System.Windows.Forms.Label
        Dim lblPhone As System.Windows.Forms.Label
        Dim lblPostalCode As System.Windows.Forms.Label
        Dim lblProvince As System.Windows.Forms.Label
        Dim lblCity As System.Windows.Forms.Label
        Dim lblAddress As System.Windows.Forms.Label
        Dim lblCustomer As System.Windows.Forms.Label
        Dim lblABDistance2Unit As System.Windows.Forms.Label
        Dim lblYB2Unit As System.Windows.Forms.Label
        Dim lblYA2Unit As System.Windows.Forms.Label
        Dim lblXB2Unit As System.Windows.Forms.Label
        Dim lblXA2Unit As System.Windows.Forms.Label
        Dim lblXYDistance2Unit As System.Windows.Forms.Label
        Dim TabControlToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
        Dim TabControlToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
        Dim GridControlToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
        Dim GridControlToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
        Dim GridControlToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
        Dim lblPoolAddress As System.Windows.Forms.Label
        Dim lblMeasuredByContact As System.Windows.Forms.Label
        Dim lblMeasuredBy As System.Windows.Forms.Label
        Dim lblMeasureByPhone As System.Windows.Forms.Label
        Dim lblMeasuredByEmail As System.Windows.Forms.Label
        Dim pnlCustomer As System.Windows.Forms.Panel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmABVerifier))
        Me.lblABDistance = New System.Windows.Forms.Label()
        Me.lblYB = New System.Windows.Forms.Label()
        Me.lblYA = New System.Windows.Forms.Label()
        Me.lblXB = New System.Windows.Forms.Label()
        Me.lblXA = New System.Windows.Forms.Label()
        Me.lblXYDistance = New System.Windows.Forms.Label()
        Me.GraphControlToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.tabPlotInfo = New System.Windows.Forms.TabPage()
        Me.txtMeasuredByEmail = New System.Windows.Forms.TextBox()
        Me.txtCustomer = New System.Windows.Forms.TextBox()
        Me.txtMeasuredByPhone = New System.Windows.Forms.TextBox()
        Me.txtMeasuredBy = New System.Windows.Forms.TextBox()
        Me.txtMeasuredByContact = New System.Windows.Forms.TextBox()
        Me.txtPoolAddress = New System.Windows.Forms.TextBox()
        Me.splPlotInfo = New System.Windows.Forms.SplitContainer()
        Me.txtLength1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtWidth1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtPerimeter1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtPerimeter2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.txtWidth2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.txtLength2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lnkNotes = New System.Windows.Forms.Label()
        Me.txtContact = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtPostalCode = New System.Windows.Forms.TextBox()
        Me.txtProvince = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.cboCustomers = New System.Windows.Forms.ComboBox()
        Me.tabPrimaryPlot = New System.Windows.Forms.TabPage()
        Me.PrimarySeriesTabControl = New System.Windows.Forms.TabControl()
        Me.tabAddPrimarySeries = New System.Windows.Forms.TabPage()
        Me.splABDistance = New System.Windows.Forms.SplitContainer()
        Me.txtABDistance1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtABDistance2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.tabSecondaryPlot = New System.Windows.Forms.TabPage()
        Me.SecondarySeriesTabControl = New System.Windows.Forms.TabControl()
        Me.tabSecondaryRelationship = New System.Windows.Forms.TabPage()
        Me.splRelationship = New System.Windows.Forms.SplitContainer()
        Me.txtYB1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtXA1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtXB1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtYA1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtYB2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.txtYA2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.txtXB2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.txtXA2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.tabAddSecondarySeries = New System.Windows.Forms.TabPage()
        Me.splXYDistance = New System.Windows.Forms.SplitContainer()
        Me.txtXYDistance1 = New Ralrilia.Controls.LengthTextBox.ComboNumberBox()
        Me.txtXYDistance2 = New Ralrilia.Controls.LengthTextBox.NumberBox()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.PerimeterToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabControlContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TabControlSeriesNameTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.TabControlAddSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControlRemoveSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControlSwapABMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControlVisibleMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControlPropertiesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GridControlInsertRowsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlRemoveRowsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlCopyClipboardMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlCopyNewSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlMoveNewSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlConvertStepSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlSwapABMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridControlPropertiesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GraphControlCopyClipBoardMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlCopyNewSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlMoveNewSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlConvertStepSeriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlSwitchCoordinatesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlDeleteObjectsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GraphControlDrawingOrderMoveBackwardMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlDrawingOrderMoveForwardMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlDrawingOrderSendToBackMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphControlDrawingOrderBringToFrontMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FlashTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NotesToolTip = New System.Windows.Forms.ToolTip(Me.components)
        lblPerimeter2Unit = New System.Windows.Forms.Label()
        lblWidth2Unit = New System.Windows.Forms.Label()
        lblLength2Unit = New System.Windows.Forms.Label()
        lblJobName = New System.Windows.Forms.Label()
        lblPerimeter = New System.Windows.Forms.Label()
        lblWidth = New System.Windows.Forms.Label()
        lblLength = New System.Windows.Forms.Label()
        lblContact = New System.Windows.Forms.Label()
        lblEmail = New System.Windows.Forms.Label()
        lblFax = New System.Windows.Forms.Label()
        lblPhone = New System.Windows.Forms.Label()
        lblPostalCode = New System.Windows.Forms.Label()
        lblProvince = New System.Windows.Forms.Label()
        lblCity = New System.Windows.Forms.Label()
        lblAddress = New System.Windows.Forms.Label()
        lblCustomer = New System.Windows.Forms.Label()
        lblABDistance2Unit = New System.Windows.Forms.Label()
        lblYB2Unit = New System.Windows.Forms.Label()
        lblYA2Unit = New System.Windows.Forms.Label()
        lblXB2Unit = New System.Windows.Forms.Label()
        lblXA2Unit = New System.Windows.Forms.Label()
        lblXYDistance2Unit = New System.Windows.Forms.Label()
        TabControlToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        TabControlToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        GridControlToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        GridControlToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        GridControlToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        lblPoolAddress = New System.Windows.Forms.Label()
        lblMeasuredByContact = New System.Windows.Forms.Label()
        lblMeasuredBy = New System.Windows.Forms.Label()
        lblMeasureByPhone = New System.Windows.Forms.Label()
        lblMeasuredByEmail = New System.Windows.Forms.Label()
        pnlCustomer = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.tabPlotInfo.SuspendLayout()
        Me.splPlotInfo.Panel1.SuspendLayout()
        Me.splPlotInfo.Panel2.SuspendLayout()
        Me.splPlotInfo.SuspendLayout()
        Me.tabPrimaryPlot.SuspendLayout()
        Me.PrimarySeriesTabControl.SuspendLayout()
        Me.splABDistance.Panel1.SuspendLayout()
        Me.splABDistance.Panel2.SuspendLayout()
        Me.splABDistance.SuspendLayout()
        Me.tabSecondaryPlot.SuspendLayout()
        Me.SecondarySeriesTabControl.SuspendLayout()
        Me.tabSecondaryRelationship.SuspendLayout()
        Me.splRelationship.Panel1.SuspendLayout()
        Me.splRelationship.Panel2.SuspendLayout()
        Me.splRelationship.SuspendLayout()
        Me.splXYDistance.Panel1.SuspendLayout()
        Me.splXYDistance.Panel2.SuspendLayout()
        Me.splXYDistance.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlContextMenuStrip.SuspendLayout()
        Me.GridControlContextMenuStrip.SuspendLayout()
        Me.GraphControlContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPerimeter2Unit
        '
        lblPerimeter2Unit.Location = New System.Drawing.Point(70, 58)
        lblPerimeter2Unit.Name = "lblPerimeter2Unit"
        lblPerimeter2Unit.Size = New System.Drawing.Size(21, 14)
        lblPerimeter2Unit.TabIndex = 5
        lblPerimeter2Unit.Text = "cm"
        '
        'lblWidth2Unit
        '
        lblWidth2Unit.Location = New System.Drawing.Point(70, 32)
        lblWidth2Unit.Name = "lblWidth2Unit"
        lblWidth2Unit.Size = New System.Drawing.Size(21, 14)
        lblWidth2Unit.TabIndex = 3
        lblWidth2Unit.Text = "cm"
        '
        'lblLength2Unit
        '
        lblLength2Unit.Location = New System.Drawing.Point(70, 6)
        lblLength2Unit.Name = "lblLength2Unit"
        lblLength2Unit.Size = New System.Drawing.Size(21, 14)
        lblLength2Unit.TabIndex = 1
        lblLength2Unit.Text = "cm"
        '
        'lblJobName
        '
        lblJobName.AutoSize = True
        lblJobName.Location = New System.Drawing.Point(6, 30)
        lblJobName.Name = "lblJobName"
        lblJobName.Size = New System.Drawing.Size(58, 13)
        lblJobName.TabIndex = 0
        lblJobName.Text = "Job Name:"
        '
        'lblPerimeter
        '
        lblPerimeter.AutoSize = True
        lblPerimeter.Location = New System.Drawing.Point(6, 426)
        lblPerimeter.Name = "lblPerimeter"
        lblPerimeter.Size = New System.Drawing.Size(54, 13)
        lblPerimeter.TabIndex = 33
        lblPerimeter.Text = "Perimeter:"
        '
        'lblWidth
        '
        lblWidth.AutoSize = True
        lblWidth.Location = New System.Drawing.Point(6, 400)
        lblWidth.Name = "lblWidth"
        lblWidth.Size = New System.Drawing.Size(38, 13)
        lblWidth.TabIndex = 32
        lblWidth.Text = "Width:"
        '
        'lblLength
        '
        lblLength.AutoSize = True
        lblLength.Location = New System.Drawing.Point(6, 374)
        lblLength.Name = "lblLength"
        lblLength.Size = New System.Drawing.Size(43, 13)
        lblLength.TabIndex = 31
        lblLength.Text = "Length:"
        '
        'lblContact
        '
        lblContact.AutoSize = True
        lblContact.Location = New System.Drawing.Point(6, 118)
        lblContact.Name = "lblContact"
        lblContact.Size = New System.Drawing.Size(47, 13)
        lblContact.TabIndex = 7
        lblContact.Text = "Contact:"
        '
        'lblEmail
        '
        lblEmail.AutoSize = True
        lblEmail.Location = New System.Drawing.Point(6, 248)
        lblEmail.Name = "lblEmail"
        lblEmail.Size = New System.Drawing.Size(35, 13)
        lblEmail.TabIndex = 21
        lblEmail.Text = "Email:"
        '
        'lblFax
        '
        lblFax.AutoSize = True
        lblFax.Location = New System.Drawing.Point(194, 222)
        lblFax.Name = "lblFax"
        lblFax.Size = New System.Drawing.Size(27, 13)
        lblFax.TabIndex = 19
        lblFax.Text = "Fax:"
        '
        'lblPhone
        '
        lblPhone.AutoSize = True
        lblPhone.Location = New System.Drawing.Point(6, 222)
        lblPhone.Name = "lblPhone"
        lblPhone.Size = New System.Drawing.Size(41, 13)
        lblPhone.TabIndex = 17
        lblPhone.Text = "Phone:"
        '
        'lblPostalCode
        '
        lblPostalCode.AutoSize = True
        lblPostalCode.Location = New System.Drawing.Point(194, 196)
        lblPostalCode.Name = "lblPostalCode"
        lblPostalCode.Size = New System.Drawing.Size(67, 13)
        lblPostalCode.TabIndex = 15
        lblPostalCode.Text = "Postal Code:"
        '
        'lblProvince
        '
        lblProvince.AutoSize = True
        lblProvince.Location = New System.Drawing.Point(6, 196)
        lblProvince.Name = "lblProvince"
        lblProvince.Size = New System.Drawing.Size(52, 13)
        lblProvince.TabIndex = 13
        lblProvince.Text = "Province:"
        '
        'lblCity
        '
        lblCity.AutoSize = True
        lblCity.Location = New System.Drawing.Point(6, 170)
        lblCity.Name = "lblCity"
        lblCity.Size = New System.Drawing.Size(27, 13)
        lblCity.TabIndex = 11
        lblCity.Text = "City:"
        '
        'lblAddress
        '
        lblAddress.AutoSize = True
        lblAddress.Location = New System.Drawing.Point(6, 144)
        lblAddress.Name = "lblAddress"
        lblAddress.Size = New System.Drawing.Size(48, 13)
        lblAddress.TabIndex = 9
        lblAddress.Text = "Address:"
        '
        'lblCustomer
        '
        lblCustomer.AutoSize = True
        lblCustomer.Location = New System.Drawing.Point(6, 92)
        lblCustomer.Name = "lblCustomer"
        lblCustomer.Size = New System.Drawing.Size(41, 13)
        lblCustomer.TabIndex = 4
        lblCustomer.Text = "Dealer:"
        '
        'lblABDistance2Unit
        '
        lblABDistance2Unit.Location = New System.Drawing.Point(70, 8)
        lblABDistance2Unit.Name = "lblABDistance2Unit"
        lblABDistance2Unit.Size = New System.Drawing.Size(21, 14)
        lblABDistance2Unit.TabIndex = 1
        lblABDistance2Unit.Text = "cm"
        '
        'lblYB2Unit
        '
        lblYB2Unit.AutoSize = True
        lblYB2Unit.Location = New System.Drawing.Point(70, 84)
        lblYB2Unit.Name = "lblYB2Unit"
        lblYB2Unit.Size = New System.Drawing.Size(21, 13)
        lblYB2Unit.TabIndex = 7
        lblYB2Unit.Text = "cm"
        '
        'lblYA2Unit
        '
        lblYA2Unit.AutoSize = True
        lblYA2Unit.Location = New System.Drawing.Point(70, 58)
        lblYA2Unit.Name = "lblYA2Unit"
        lblYA2Unit.Size = New System.Drawing.Size(21, 13)
        lblYA2Unit.TabIndex = 5
        lblYA2Unit.Text = "cm"
        '
        'lblXB2Unit
        '
        lblXB2Unit.AutoSize = True
        lblXB2Unit.Location = New System.Drawing.Point(70, 32)
        lblXB2Unit.Name = "lblXB2Unit"
        lblXB2Unit.Size = New System.Drawing.Size(21, 13)
        lblXB2Unit.TabIndex = 3
        lblXB2Unit.Text = "cm"
        '
        'lblXA2Unit
        '
        lblXA2Unit.AutoSize = True
        lblXA2Unit.Location = New System.Drawing.Point(70, 6)
        lblXA2Unit.Name = "lblXA2Unit"
        lblXA2Unit.Size = New System.Drawing.Size(21, 13)
        lblXA2Unit.TabIndex = 1
        lblXA2Unit.Text = "cm"
        '
        'lblXYDistance2Unit
        '
        lblXYDistance2Unit.AutoSize = True
        lblXYDistance2Unit.Location = New System.Drawing.Point(72, 8)
        lblXYDistance2Unit.Name = "lblXYDistance2Unit"
        lblXYDistance2Unit.Size = New System.Drawing.Size(21, 13)
        lblXYDistance2Unit.TabIndex = 1
        lblXYDistance2Unit.Text = "cm"
        '
        'TabControlToolStripSeparator1
        '
        TabControlToolStripSeparator1.Name = "TabControlToolStripSeparator1"
        TabControlToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'TabControlToolStripSeparator2
        '
        TabControlToolStripSeparator2.Name = "TabControlToolStripSeparator2"
        TabControlToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
        '
        'GridControlToolStripSeparator1
        '
        GridControlToolStripSeparator1.Name = "GridControlToolStripSeparator1"
        GridControlToolStripSeparator1.Size = New System.Drawing.Size(161, 6)
        '
        'GridControlToolStripSeparator2
        '
        GridControlToolStripSeparator2.Name = "GridControlToolStripSeparator2"
        GridControlToolStripSeparator2.Size = New System.Drawing.Size(161, 6)
        '
        'GridControlToolStripSeparator3
        '
        GridControlToolStripSeparator3.Name = "GridControlToolStripSeparator3"
        GridControlToolStripSeparator3.Size = New System.Drawing.Size(161, 6)
        '
        'lblPoolAddress
        '
        lblPoolAddress.AutoSize = True
        lblPoolAddress.Location = New System.Drawing.Point(6, 56)
        lblPoolAddress.Name = "lblPoolAddress"
        lblPoolAddress.Size = New System.Drawing.Size(72, 13)
        lblPoolAddress.TabIndex = 2
        lblPoolAddress.Text = "Pool Address:"
        '
        'lblMeasuredByContact
        '
        lblMeasuredByContact.AutoSize = True
        lblMeasuredByContact.Location = New System.Drawing.Point(6, 308)
        lblMeasuredByContact.Name = "lblMeasuredByContact"
        lblMeasuredByContact.Size = New System.Drawing.Size(47, 13)
        lblMeasuredByContact.TabIndex = 25
        lblMeasuredByContact.Text = "Contact:"
        '
        'lblMeasuredBy
        '
        lblMeasuredBy.AutoSize = True
        lblMeasuredBy.Location = New System.Drawing.Point(6, 283)
        lblMeasuredBy.Name = "lblMeasuredBy"
        lblMeasuredBy.Size = New System.Drawing.Size(72, 13)
        lblMeasuredBy.TabIndex = 23
        lblMeasuredBy.Text = "Measured By:"
        '
        'lblMeasureByPhone
        '
        lblMeasureByPhone.AutoSize = True
        lblMeasureByPhone.Location = New System.Drawing.Point(194, 308)
        lblMeasureByPhone.Name = "lblMeasureByPhone"
        lblMeasureByPhone.Size = New System.Drawing.Size(41, 13)
        lblMeasureByPhone.TabIndex = 27
        lblMeasureByPhone.Text = "Phone:"
        '
        'lblMeasuredByEmail
        '
        lblMeasuredByEmail.AutoSize = True
        lblMeasuredByEmail.Location = New System.Drawing.Point(6, 334)
        lblMeasuredByEmail.Name = "lblMeasuredByEmail"
        lblMeasuredByEmail.Size = New System.Drawing.Size(35, 13)
        lblMeasuredByEmail.TabIndex = 29
        lblMeasuredByEmail.Text = "Email:"
        '
        'pnlCustomer
        '
        pnlCustomer.Location = New System.Drawing.Point(84, 89)
        pnlCustomer.Name = "pnlCustomer"
        pnlCustomer.Size = New System.Drawing.Size(245, 22)
        pnlCustomer.TabIndex = 37
        '
        'lblABDistance
        '
        Me.lblABDistance.AutoSize = True
        Me.lblABDistance.Location = New System.Drawing.Point(6, 30)
        Me.lblABDistance.Name = "lblABDistance"
        Me.lblABDistance.Size = New System.Drawing.Size(69, 13)
        Me.lblABDistance.TabIndex = 0
        Me.lblABDistance.Text = "AB Distance:"
        '
        'lblYB
        '
        Me.lblYB.AutoSize = True
        Me.lblYB.Location = New System.Drawing.Point(13, 108)
        Me.lblYB.Name = "lblYB"
        Me.lblYB.Size = New System.Drawing.Size(39, 13)
        Me.lblYB.TabIndex = 3
        Me.lblYB.Text = "Y to B:"
        '
        'lblYA
        '
        Me.lblYA.AutoSize = True
        Me.lblYA.Location = New System.Drawing.Point(13, 82)
        Me.lblYA.Name = "lblYA"
        Me.lblYA.Size = New System.Drawing.Size(39, 13)
        Me.lblYA.TabIndex = 2
        Me.lblYA.Text = "Y to A:"
        '
        'lblXB
        '
        Me.lblXB.AutoSize = True
        Me.lblXB.Location = New System.Drawing.Point(13, 56)
        Me.lblXB.Name = "lblXB"
        Me.lblXB.Size = New System.Drawing.Size(39, 13)
        Me.lblXB.TabIndex = 1
        Me.lblXB.Text = "X to B:"
        '
        'lblXA
        '
        Me.lblXA.AutoSize = True
        Me.lblXA.Location = New System.Drawing.Point(13, 30)
        Me.lblXA.Name = "lblXA"
        Me.lblXA.Size = New System.Drawing.Size(39, 13)
        Me.lblXA.TabIndex = 0
        Me.lblXA.Text = "X to A:"
        '
        'lblXYDistance
        '
        Me.lblXYDistance.AutoSize = True
        Me.lblXYDistance.Location = New System.Drawing.Point(6, 30)
        Me.lblXYDistance.Name = "lblXYDistance"
        Me.lblXYDistance.Size = New System.Drawing.Size(69, 13)
        Me.lblXYDistance.TabIndex = 0
        Me.lblXYDistance.Text = "XY Distance:"
        '
        'GraphControlToolStripSeparator1
        '
        Me.GraphControlToolStripSeparator1.Name = "GraphControlToolStripSeparator1"
        Me.GraphControlToolStripSeparator1.Size = New System.Drawing.Size(169, 6)
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 355.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Controls.Add(Me.MainTabControl, 0, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(919, 595)
        Me.TableLayoutPanel.TabIndex = 0
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.tabPlotInfo)
        Me.MainTabControl.Controls.Add(Me.tabPrimaryPlot)
        Me.MainTabControl.Controls.Add(Me.tabSecondaryPlot)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(3, 3)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(349, 589)
        Me.MainTabControl.TabIndex = 0
        '
        'tabPlotInfo
        '
        Me.tabPlotInfo.Controls.Add(Me.txtMeasuredByEmail)
        Me.tabPlotInfo.Controls.Add(Me.txtCustomer)
        Me.tabPlotInfo.Controls.Add(lblMeasuredByEmail)
        Me.tabPlotInfo.Controls.Add(Me.txtMeasuredByPhone)
        Me.tabPlotInfo.Controls.Add(lblMeasureByPhone)
        Me.tabPlotInfo.Controls.Add(Me.txtMeasuredBy)
        Me.tabPlotInfo.Controls.Add(lblMeasuredBy)
        Me.tabPlotInfo.Controls.Add(Me.txtMeasuredByContact)
        Me.tabPlotInfo.Controls.Add(lblMeasuredByContact)
        Me.tabPlotInfo.Controls.Add(Me.txtPoolAddress)
        Me.tabPlotInfo.Controls.Add(lblPoolAddress)
        Me.tabPlotInfo.Controls.Add(Me.splPlotInfo)
        Me.tabPlotInfo.Controls.Add(Me.txtJobName)
        Me.tabPlotInfo.Controls.Add(lblJobName)
        Me.tabPlotInfo.Controls.Add(Me.txtNotes)
        Me.tabPlotInfo.Controls.Add(Me.lnkNotes)
        Me.tabPlotInfo.Controls.Add(lblPerimeter)
        Me.tabPlotInfo.Controls.Add(lblWidth)
        Me.tabPlotInfo.Controls.Add(lblLength)
        Me.tabPlotInfo.Controls.Add(Me.txtContact)
        Me.tabPlotInfo.Controls.Add(lblContact)
        Me.tabPlotInfo.Controls.Add(Me.txtEmail)
        Me.tabPlotInfo.Controls.Add(lblEmail)
        Me.tabPlotInfo.Controls.Add(Me.txtFax)
        Me.tabPlotInfo.Controls.Add(lblFax)
        Me.tabPlotInfo.Controls.Add(Me.txtPhone)
        Me.tabPlotInfo.Controls.Add(lblPhone)
        Me.tabPlotInfo.Controls.Add(Me.txtPostalCode)
        Me.tabPlotInfo.Controls.Add(lblPostalCode)
        Me.tabPlotInfo.Controls.Add(Me.txtProvince)
        Me.tabPlotInfo.Controls.Add(lblProvince)
        Me.tabPlotInfo.Controls.Add(Me.txtCity)
        Me.tabPlotInfo.Controls.Add(lblCity)
        Me.tabPlotInfo.Controls.Add(Me.txtAddress)
        Me.tabPlotInfo.Controls.Add(lblAddress)
        Me.tabPlotInfo.Controls.Add(lblCustomer)
        Me.tabPlotInfo.Controls.Add(pnlCustomer)
        Me.tabPlotInfo.Controls.Add(Me.cboCustomers)
        Me.tabPlotInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabPlotInfo.Name = "tabPlotInfo"
        Me.tabPlotInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPlotInfo.Size = New System.Drawing.Size(341, 563)
        Me.tabPlotInfo.TabIndex = 0
        Me.tabPlotInfo.Text = "Plot Info"
        Me.tabPlotInfo.UseVisualStyleBackColor = True
        '
        'txtMeasuredByEmail
        '
        Me.txtMeasuredByEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtMeasuredByEmail.Location = New System.Drawing.Point(84, 331)
        Me.txtMeasuredByEmail.Name = "txtMeasuredByEmail"
        Me.txtMeasuredByEmail.Size = New System.Drawing.Size(248, 20)
        Me.txtMeasuredByEmail.TabIndex = 30
        '
        'txtCustomer
        '
        Me.txtCustomer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCustomer.Location = New System.Drawing.Point(84, 89)
        Me.txtCustomer.MaxLength = 100
        Me.txtCustomer.Name = "txtCustomer"
        Me.txtCustomer.Size = New System.Drawing.Size(245, 20)
        Me.txtCustomer.TabIndex = 5
        '
        'txtMeasuredByPhone
        '
        Me.txtMeasuredByPhone.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtMeasuredByPhone.Location = New System.Drawing.Point(241, 305)
        Me.txtMeasuredByPhone.Name = "txtMeasuredByPhone"
        Me.txtMeasuredByPhone.Size = New System.Drawing.Size(91, 20)
        Me.txtMeasuredByPhone.TabIndex = 28
        '
        'txtMeasuredBy
        '
        Me.txtMeasuredBy.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMeasuredBy.Location = New System.Drawing.Point(84, 280)
        Me.txtMeasuredBy.Name = "txtMeasuredBy"
        Me.txtMeasuredBy.Size = New System.Drawing.Size(248, 20)
        Me.txtMeasuredBy.TabIndex = 24
        '
        'txtMeasuredByContact
        '
        Me.txtMeasuredByContact.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMeasuredByContact.Location = New System.Drawing.Point(84, 305)
        Me.txtMeasuredByContact.Name = "txtMeasuredByContact"
        Me.txtMeasuredByContact.Size = New System.Drawing.Size(104, 20)
        Me.txtMeasuredByContact.TabIndex = 26
        '
        'txtPoolAddress
        '
        Me.txtPoolAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPoolAddress.Location = New System.Drawing.Point(84, 53)
        Me.txtPoolAddress.Name = "txtPoolAddress"
        Me.txtPoolAddress.Size = New System.Drawing.Size(245, 20)
        Me.txtPoolAddress.TabIndex = 3
        '
        'splPlotInfo
        '
        Me.splPlotInfo.Location = New System.Drawing.Point(76, 368)
        Me.splPlotInfo.Name = "splPlotInfo"
        '
        'splPlotInfo.Panel1
        '
        Me.splPlotInfo.Panel1.Controls.Add(Me.txtLength1)
        Me.splPlotInfo.Panel1.Controls.Add(Me.txtWidth1)
        Me.splPlotInfo.Panel1.Controls.Add(Me.txtPerimeter1)
        '
        'splPlotInfo.Panel2
        '
        Me.splPlotInfo.Panel2.Controls.Add(lblPerimeter2Unit)
        Me.splPlotInfo.Panel2.Controls.Add(Me.txtPerimeter2)
        Me.splPlotInfo.Panel2.Controls.Add(lblWidth2Unit)
        Me.splPlotInfo.Panel2.Controls.Add(Me.txtWidth2)
        Me.splPlotInfo.Panel2.Controls.Add(lblLength2Unit)
        Me.splPlotInfo.Panel2.Controls.Add(Me.txtLength2)
        Me.splPlotInfo.Size = New System.Drawing.Size(200, 82)
        Me.splPlotInfo.SplitterDistance = 100
        Me.splPlotInfo.TabIndex = 34
        Me.splPlotInfo.TabStop = False
        '
        'txtLength1
        '
        Me.txtLength1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtLength1.Location = New System.Drawing.Point(8, 3)
        Me.txtLength1.Name = "txtLength1"
        Me.txtLength1.Size = New System.Drawing.Size(89, 20)
        Me.txtLength1.TabIndex = 0
        Me.txtLength1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtWidth1
        '
        Me.txtWidth1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtWidth1.Location = New System.Drawing.Point(8, 29)
        Me.txtWidth1.Name = "txtWidth1"
        Me.txtWidth1.Size = New System.Drawing.Size(89, 20)
        Me.txtWidth1.TabIndex = 1
        Me.txtWidth1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtPerimeter1
        '
        Me.txtPerimeter1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtPerimeter1.Location = New System.Drawing.Point(8, 55)
        Me.txtPerimeter1.Name = "txtPerimeter1"
        Me.txtPerimeter1.Size = New System.Drawing.Size(89, 20)
        Me.txtPerimeter1.TabIndex = 2
        Me.txtPerimeter1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtPerimeter2
        '
        Me.txtPerimeter2.Location = New System.Drawing.Point(8, 55)
        Me.txtPerimeter2.Maximum = 100000.0R
        Me.txtPerimeter2.Name = "txtPerimeter2"
        Me.txtPerimeter2.Size = New System.Drawing.Size(56, 20)
        Me.txtPerimeter2.TabIndex = 4
        Me.txtPerimeter2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWidth2
        '
        Me.txtWidth2.Location = New System.Drawing.Point(8, 29)
        Me.txtWidth2.Maximum = 100000.0R
        Me.txtWidth2.Name = "txtWidth2"
        Me.txtWidth2.Size = New System.Drawing.Size(56, 20)
        Me.txtWidth2.TabIndex = 2
        Me.txtWidth2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLength2
        '
        Me.txtLength2.Location = New System.Drawing.Point(8, 3)
        Me.txtLength2.Maximum = 100000.0R
        Me.txtLength2.Name = "txtLength2"
        Me.txtLength2.Size = New System.Drawing.Size(56, 20)
        Me.txtLength2.TabIndex = 0
        Me.txtLength2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtJobName
        '
        Me.txtJobName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtJobName.Location = New System.Drawing.Point(84, 27)
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(245, 20)
        Me.txtJobName.TabIndex = 1
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Location = New System.Drawing.Point(6, 474)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(326, 83)
        Me.txtNotes.TabIndex = 36
        Me.NotesToolTip.SetToolTip(Me.txtNotes, "Double-click to activate the text editor")
        '
        'lnkNotes
        '
        Me.lnkNotes.AutoSize = True
        Me.lnkNotes.Location = New System.Drawing.Point(6, 458)
        Me.lnkNotes.Name = "lnkNotes"
        Me.lnkNotes.Size = New System.Drawing.Size(38, 13)
        Me.lnkNotes.TabIndex = 35
        Me.lnkNotes.Text = "Notes:"
        '
        'txtContact
        '
        Me.txtContact.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtContact.Location = New System.Drawing.Point(84, 115)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(245, 20)
        Me.txtContact.TabIndex = 8
        '
        'txtEmail
        '
        Me.txtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtEmail.Location = New System.Drawing.Point(84, 245)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(248, 20)
        Me.txtEmail.TabIndex = 22
        '
        'txtFax
        '
        Me.txtFax.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtFax.Location = New System.Drawing.Point(227, 220)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(105, 20)
        Me.txtFax.TabIndex = 20
        '
        'txtPhone
        '
        Me.txtPhone.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtPhone.Location = New System.Drawing.Point(84, 219)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(104, 20)
        Me.txtPhone.TabIndex = 18
        '
        'txtPostalCode
        '
        Me.txtPostalCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPostalCode.Location = New System.Drawing.Point(267, 194)
        Me.txtPostalCode.Name = "txtPostalCode"
        Me.txtPostalCode.Size = New System.Drawing.Size(65, 20)
        Me.txtPostalCode.TabIndex = 16
        '
        'txtProvince
        '
        Me.txtProvince.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProvince.Location = New System.Drawing.Point(84, 193)
        Me.txtProvince.Name = "txtProvince"
        Me.txtProvince.Size = New System.Drawing.Size(104, 20)
        Me.txtProvince.TabIndex = 14
        '
        'txtCity
        '
        Me.txtCity.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCity.Location = New System.Drawing.Point(84, 167)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(245, 20)
        Me.txtCity.TabIndex = 12
        '
        'txtAddress
        '
        Me.txtAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAddress.Location = New System.Drawing.Point(84, 141)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(245, 20)
        Me.txtAddress.TabIndex = 10
        '
        'cboCustomers
        '
        Me.cboCustomers.Location = New System.Drawing.Point(84, 89)
        Me.cboCustomers.MaxDropDownItems = 20
        Me.cboCustomers.MaxLength = 100
        Me.cboCustomers.Name = "cboCustomers"
        Me.cboCustomers.Size = New System.Drawing.Size(245, 21)
        Me.cboCustomers.TabIndex = 6
        Me.cboCustomers.TabStop = False
        Me.cboCustomers.Visible = False
        '
        'tabPrimaryPlot
        '
        Me.tabPrimaryPlot.Controls.Add(Me.PrimarySeriesTabControl)
        Me.tabPrimaryPlot.Controls.Add(Me.splABDistance)
        Me.tabPrimaryPlot.Controls.Add(Me.lblABDistance)
        Me.tabPrimaryPlot.Location = New System.Drawing.Point(4, 22)
        Me.tabPrimaryPlot.Name = "tabPrimaryPlot"
        Me.tabPrimaryPlot.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPrimaryPlot.Size = New System.Drawing.Size(341, 563)
        Me.tabPrimaryPlot.TabIndex = 1
        Me.tabPrimaryPlot.Text = "Primary Plot"
        Me.tabPrimaryPlot.UseVisualStyleBackColor = True
        '
        'PrimarySeriesTabControl
        '
        Me.PrimarySeriesTabControl.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.PrimarySeriesTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrimarySeriesTabControl.Controls.Add(Me.tabAddPrimarySeries)
        Me.PrimarySeriesTabControl.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.PrimarySeriesTabControl.Location = New System.Drawing.Point(9, 54)
        Me.PrimarySeriesTabControl.Multiline = True
        Me.PrimarySeriesTabControl.Name = "PrimarySeriesTabControl"
        Me.PrimarySeriesTabControl.SelectedIndex = 0
        Me.PrimarySeriesTabControl.Size = New System.Drawing.Size(326, 494)
        Me.PrimarySeriesTabControl.TabIndex = 2
        '
        'tabAddPrimarySeries
        '
        Me.tabAddPrimarySeries.Location = New System.Drawing.Point(23, 4)
        Me.tabAddPrimarySeries.Name = "tabAddPrimarySeries"
        Me.tabAddPrimarySeries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAddPrimarySeries.Size = New System.Drawing.Size(299, 486)
        Me.tabAddPrimarySeries.TabIndex = 2
        Me.tabAddPrimarySeries.UseVisualStyleBackColor = True
        '
        'splABDistance
        '
        Me.splABDistance.Location = New System.Drawing.Point(90, 22)
        Me.splABDistance.Name = "splABDistance"
        '
        'splABDistance.Panel1
        '
        Me.splABDistance.Panel1.Controls.Add(Me.txtABDistance1)
        '
        'splABDistance.Panel2
        '
        Me.splABDistance.Panel2.Controls.Add(lblABDistance2Unit)
        Me.splABDistance.Panel2.Controls.Add(Me.txtABDistance2)
        Me.splABDistance.Size = New System.Drawing.Size(200, 26)
        Me.splABDistance.SplitterDistance = 100
        Me.splABDistance.TabIndex = 1
        Me.splABDistance.TabStop = False
        '
        'txtABDistance1
        '
        Me.txtABDistance1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtABDistance1.Location = New System.Drawing.Point(8, 5)
        Me.txtABDistance1.Name = "txtABDistance1"
        Me.txtABDistance1.Size = New System.Drawing.Size(89, 20)
        Me.txtABDistance1.TabIndex = 0
        Me.txtABDistance1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtABDistance2
        '
        Me.txtABDistance2.Location = New System.Drawing.Point(8, 5)
        Me.txtABDistance2.Maximum = 100000.0R
        Me.txtABDistance2.Name = "txtABDistance2"
        Me.txtABDistance2.Size = New System.Drawing.Size(56, 20)
        Me.txtABDistance2.TabIndex = 0
        Me.txtABDistance2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tabSecondaryPlot
        '
        Me.tabSecondaryPlot.Controls.Add(Me.SecondarySeriesTabControl)
        Me.tabSecondaryPlot.Controls.Add(Me.splXYDistance)
        Me.tabSecondaryPlot.Controls.Add(Me.lblXYDistance)
        Me.tabSecondaryPlot.Location = New System.Drawing.Point(4, 22)
        Me.tabSecondaryPlot.Name = "tabSecondaryPlot"
        Me.tabSecondaryPlot.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSecondaryPlot.Size = New System.Drawing.Size(341, 563)
        Me.tabSecondaryPlot.TabIndex = 2
        Me.tabSecondaryPlot.Text = "Secondary Plot"
        Me.tabSecondaryPlot.UseVisualStyleBackColor = True
        '
        'SecondarySeriesTabControl
        '
        Me.SecondarySeriesTabControl.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.SecondarySeriesTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondarySeriesTabControl.Controls.Add(Me.tabSecondaryRelationship)
        Me.SecondarySeriesTabControl.Controls.Add(Me.tabAddSecondarySeries)
        Me.SecondarySeriesTabControl.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.SecondarySeriesTabControl.Location = New System.Drawing.Point(9, 54)
        Me.SecondarySeriesTabControl.Multiline = True
        Me.SecondarySeriesTabControl.Name = "SecondarySeriesTabControl"
        Me.SecondarySeriesTabControl.SelectedIndex = 0
        Me.SecondarySeriesTabControl.Size = New System.Drawing.Size(326, 494)
        Me.SecondarySeriesTabControl.TabIndex = 2
        '
        'tabSecondaryRelationship
        '
        Me.tabSecondaryRelationship.Controls.Add(Me.lblYB)
        Me.tabSecondaryRelationship.Controls.Add(Me.splRelationship)
        Me.tabSecondaryRelationship.Controls.Add(Me.lblYA)
        Me.tabSecondaryRelationship.Controls.Add(Me.lblXB)
        Me.tabSecondaryRelationship.Controls.Add(Me.lblXA)
        Me.tabSecondaryRelationship.Location = New System.Drawing.Point(23, 4)
        Me.tabSecondaryRelationship.Name = "tabSecondaryRelationship"
        Me.tabSecondaryRelationship.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSecondaryRelationship.Size = New System.Drawing.Size(299, 486)
        Me.tabSecondaryRelationship.TabIndex = 0
        Me.tabSecondaryRelationship.Text = "Relationship"
        Me.tabSecondaryRelationship.UseVisualStyleBackColor = True
        '
        'splRelationship
        '
        Me.splRelationship.Location = New System.Drawing.Point(58, 24)
        Me.splRelationship.Name = "splRelationship"
        '
        'splRelationship.Panel1
        '
        Me.splRelationship.Panel1.Controls.Add(Me.txtYB1)
        Me.splRelationship.Panel1.Controls.Add(Me.txtXA1)
        Me.splRelationship.Panel1.Controls.Add(Me.txtXB1)
        Me.splRelationship.Panel1.Controls.Add(Me.txtYA1)
        '
        'splRelationship.Panel2
        '
        Me.splRelationship.Panel2.Controls.Add(lblYB2Unit)
        Me.splRelationship.Panel2.Controls.Add(Me.txtYB2)
        Me.splRelationship.Panel2.Controls.Add(lblYA2Unit)
        Me.splRelationship.Panel2.Controls.Add(Me.txtYA2)
        Me.splRelationship.Panel2.Controls.Add(lblXB2Unit)
        Me.splRelationship.Panel2.Controls.Add(Me.txtXB2)
        Me.splRelationship.Panel2.Controls.Add(lblXA2Unit)
        Me.splRelationship.Panel2.Controls.Add(Me.txtXA2)
        Me.splRelationship.Size = New System.Drawing.Size(200, 117)
        Me.splRelationship.SplitterDistance = 100
        Me.splRelationship.TabIndex = 4
        Me.splRelationship.TabStop = False
        '
        'txtYB1
        '
        Me.txtYB1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtYB1.BackColor = System.Drawing.Color.Transparent
        Me.txtYB1.Enabled = False
        Me.txtYB1.Location = New System.Drawing.Point(8, 81)
        Me.txtYB1.Name = "txtYB1"
        Me.txtYB1.Size = New System.Drawing.Size(89, 20)
        Me.txtYB1.TabIndex = 3
        Me.txtYB1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtXA1
        '
        Me.txtXA1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtXA1.Location = New System.Drawing.Point(8, 3)
        Me.txtXA1.Name = "txtXA1"
        Me.txtXA1.Size = New System.Drawing.Size(89, 20)
        Me.txtXA1.TabIndex = 0
        Me.txtXA1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtXB1
        '
        Me.txtXB1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtXB1.Location = New System.Drawing.Point(8, 29)
        Me.txtXB1.Name = "txtXB1"
        Me.txtXB1.Size = New System.Drawing.Size(89, 20)
        Me.txtXB1.TabIndex = 1
        Me.txtXB1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtYA1
        '
        Me.txtYA1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtYA1.Location = New System.Drawing.Point(8, 55)
        Me.txtYA1.Name = "txtYA1"
        Me.txtYA1.Size = New System.Drawing.Size(89, 20)
        Me.txtYA1.TabIndex = 2
        Me.txtYA1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtYB2
        '
        Me.txtYB2.Enabled = False
        Me.txtYB2.Location = New System.Drawing.Point(8, 81)
        Me.txtYB2.Maximum = 100000.0R
        Me.txtYB2.Name = "txtYB2"
        Me.txtYB2.Size = New System.Drawing.Size(56, 20)
        Me.txtYB2.TabIndex = 6
        Me.txtYB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtYA2
        '
        Me.txtYA2.Location = New System.Drawing.Point(8, 55)
        Me.txtYA2.Maximum = 100000.0R
        Me.txtYA2.Name = "txtYA2"
        Me.txtYA2.Size = New System.Drawing.Size(56, 20)
        Me.txtYA2.TabIndex = 4
        Me.txtYA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtXB2
        '
        Me.txtXB2.Location = New System.Drawing.Point(8, 29)
        Me.txtXB2.Maximum = 100000.0R
        Me.txtXB2.Name = "txtXB2"
        Me.txtXB2.Size = New System.Drawing.Size(56, 20)
        Me.txtXB2.TabIndex = 2
        Me.txtXB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtXA2
        '
        Me.txtXA2.Location = New System.Drawing.Point(8, 3)
        Me.txtXA2.Maximum = 100000.0R
        Me.txtXA2.Name = "txtXA2"
        Me.txtXA2.Size = New System.Drawing.Size(56, 20)
        Me.txtXA2.TabIndex = 0
        Me.txtXA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tabAddSecondarySeries
        '
        Me.tabAddSecondarySeries.Location = New System.Drawing.Point(23, 4)
        Me.tabAddSecondarySeries.Name = "tabAddSecondarySeries"
        Me.tabAddSecondarySeries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAddSecondarySeries.Size = New System.Drawing.Size(299, 486)
        Me.tabAddSecondarySeries.TabIndex = 2
        Me.tabAddSecondarySeries.UseVisualStyleBackColor = True
        '
        'splXYDistance
        '
        Me.splXYDistance.Location = New System.Drawing.Point(90, 22)
        Me.splXYDistance.Name = "splXYDistance"
        '
        'splXYDistance.Panel1
        '
        Me.splXYDistance.Panel1.Controls.Add(Me.txtXYDistance1)
        '
        'splXYDistance.Panel2
        '
        Me.splXYDistance.Panel2.Controls.Add(lblXYDistance2Unit)
        Me.splXYDistance.Panel2.Controls.Add(Me.txtXYDistance2)
        Me.splXYDistance.Size = New System.Drawing.Size(200, 26)
        Me.splXYDistance.SplitterDistance = 100
        Me.splXYDistance.TabIndex = 1
        Me.splXYDistance.TabStop = False
        '
        'txtXYDistance1
        '
        Me.txtXYDistance1.ActiveBackColor = System.Drawing.Color.MistyRose
        Me.txtXYDistance1.Location = New System.Drawing.Point(8, 5)
        Me.txtXYDistance1.Name = "txtXYDistance1"
        Me.txtXYDistance1.Size = New System.Drawing.Size(89, 20)
        Me.txtXYDistance1.TabIndex = 0
        Me.txtXYDistance1.TextBoxBackColor = System.Drawing.Color.MistyRose
        Me.txtXYDistance1.TextBoxForeColor = System.Drawing.SystemColors.WindowText
        '
        'txtXYDistance2
        '
        Me.txtXYDistance2.Location = New System.Drawing.Point(8, 5)
        Me.txtXYDistance2.Maximum = 100000.0R
        Me.txtXYDistance2.Name = "txtXYDistance2"
        Me.txtXYDistance2.Size = New System.Drawing.Size(56, 20)
        Me.txtXYDistance2.TabIndex = 0
        Me.txtXYDistance2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PerimeterToolStripStatusLabel, Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 595)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(919, 26)
        Me.StatusStrip.TabIndex = 1
        '
        'PerimeterToolStripStatusLabel
        '
        Me.PerimeterToolStripStatusLabel.AutoSize = False
        Me.PerimeterToolStripStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.PerimeterToolStripStatusLabel.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.PerimeterToolStripStatusLabel.Name = "PerimeterToolStripStatusLabel"
        Me.PerimeterToolStripStatusLabel.Size = New System.Drawing.Size(350, 21)
        Me.PerimeterToolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.AutoSize = False
        Me.ToolStripStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel.ForeColor = System.Drawing.Color.Beige
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(554, 21)
        Me.ToolStripStatusLabel.Spring = True
        Me.ToolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControlContextMenuStrip
        '
        Me.TabControlContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TabControlSeriesNameTextBox, TabControlToolStripSeparator1, Me.TabControlAddSeriesMenuItem, Me.TabControlRemoveSeriesMenuItem, Me.TabControlSwapABMenuItem, Me.TabControlVisibleMenuItem, TabControlToolStripSeparator2, Me.TabControlPropertiesMenuItem})
        Me.TabControlContextMenuStrip.Name = "TabControlContextMenuStrip"
        Me.TabControlContextMenuStrip.Size = New System.Drawing.Size(161, 151)
        '
        'TabControlSeriesNameTextBox
        '
        Me.TabControlSeriesNameTextBox.Enabled = False
        Me.TabControlSeriesNameTextBox.Name = "TabControlSeriesNameTextBox"
        Me.TabControlSeriesNameTextBox.Size = New System.Drawing.Size(100, 23)
        Me.TabControlSeriesNameTextBox.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabControlAddSeriesMenuItem
        '
        Me.TabControlAddSeriesMenuItem.Image = My.Resources.Resources.AddTable
        Me.TabControlAddSeriesMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TabControlAddSeriesMenuItem.Name = "TabControlAddSeriesMenuItem"
        Me.TabControlAddSeriesMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.TabControlAddSeriesMenuItem.Text = "Add Series"
        '
        'TabControlRemoveSeriesMenuItem
        '
        Me.TabControlRemoveSeriesMenuItem.Name = "TabControlRemoveSeriesMenuItem"
        Me.TabControlRemoveSeriesMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.TabControlRemoveSeriesMenuItem.Text = "Remove Series"
        '
        'TabControlSwapABMenuItem
        '
        Me.TabControlSwapABMenuItem.Name = "TabControlSwapABMenuItem"
        Me.TabControlSwapABMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.TabControlSwapABMenuItem.Text = "Swap A && B"
        '
        'TabControlVisibleMenuItem
        '
        Me.TabControlVisibleMenuItem.Name = "TabControlVisibleMenuItem"
        Me.TabControlVisibleMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.TabControlVisibleMenuItem.Text = "Visible"
        '
        'TabControlPropertiesMenuItem
        '
        Me.TabControlPropertiesMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlPropertiesMenuItem.Name = "TabControlPropertiesMenuItem"
        Me.TabControlPropertiesMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.TabControlPropertiesMenuItem.Text = "Properties"
        '
        'GridControlContextMenuStrip
        '
        Me.GridControlContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GridControlInsertRowsMenuItem, Me.GridControlRemoveRowsMenuItem, GridControlToolStripSeparator1, Me.GridControlCopyClipboardMenuItem, Me.GridControlCopyNewSeriesMenuItem, Me.GridControlMoveNewSeriesMenuItem, Me.GridControlConvertStepSeriesMenuItem, GridControlToolStripSeparator2, Me.GridControlSwapABMenuItem, GridControlToolStripSeparator3, Me.GridControlPropertiesMenuItem})
        Me.GridControlContextMenuStrip.Name = "GridControlContextMenuStrip"
        Me.GridControlContextMenuStrip.ShowImageMargin = False
        Me.GridControlContextMenuStrip.Size = New System.Drawing.Size(165, 198)
        '
        'GridControlInsertRowsMenuItem
        '
        Me.GridControlInsertRowsMenuItem.Name = "GridControlInsertRowsMenuItem"
        Me.GridControlInsertRowsMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlInsertRowsMenuItem.Text = "Insert Rows"
        '
        'GridControlRemoveRowsMenuItem
        '
        Me.GridControlRemoveRowsMenuItem.Name = "GridControlRemoveRowsMenuItem"
        Me.GridControlRemoveRowsMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlRemoveRowsMenuItem.Text = "Remove Rows"
        '
        'GridControlCopyClipboardMenuItem
        '
        Me.GridControlCopyClipboardMenuItem.Name = "GridControlCopyClipboardMenuItem"
        Me.GridControlCopyClipboardMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlCopyClipboardMenuItem.Text = "Copy to Clipboard"
        '
        'GridControlCopyNewSeriesMenuItem
        '
        Me.GridControlCopyNewSeriesMenuItem.Name = "GridControlCopyNewSeriesMenuItem"
        Me.GridControlCopyNewSeriesMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlCopyNewSeriesMenuItem.Text = "Copy to New Series"
        '
        'GridControlMoveNewSeriesMenuItem
        '
        Me.GridControlMoveNewSeriesMenuItem.Name = "GridControlMoveNewSeriesMenuItem"
        Me.GridControlMoveNewSeriesMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlMoveNewSeriesMenuItem.Text = "Move to New Series"
        '
        'GridControlConvertStepSeriesMenuItem
        '
        Me.GridControlConvertStepSeriesMenuItem.Name = "GridControlConvertStepSeriesMenuItem"
        Me.GridControlConvertStepSeriesMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlConvertStepSeriesMenuItem.Text = "Convert to Step Series"
        '
        'GridControlSwapABMenuItem
        '
        Me.GridControlSwapABMenuItem.Name = "GridControlSwapABMenuItem"
        Me.GridControlSwapABMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlSwapABMenuItem.Text = "Swap A && B"
        '
        'GridControlPropertiesMenuItem
        '
        Me.GridControlPropertiesMenuItem.Name = "GridControlPropertiesMenuItem"
        Me.GridControlPropertiesMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GridControlPropertiesMenuItem.Text = "Properties"
        '
        'GraphControlContextMenuStrip
        '
        Me.GraphControlContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GraphControlCopyClipBoardMenuItem, Me.GraphControlCopyNewSeriesMenuItem, Me.GraphControlMoveNewSeriesMenuItem, Me.GraphControlConvertStepSeriesMenuItem, Me.GraphControlToolStripSeparator1, Me.GraphControlSwitchCoordinatesMenuItem, Me.GraphControlDeleteObjectsMenuItem, Me.GraphControlToolStripSeparator2, Me.GraphControlDrawingOrderMoveBackwardMenuItem, Me.GraphControlDrawingOrderMoveForwardMenuItem, Me.GraphControlDrawingOrderSendToBackMenuItem, Me.GraphControlDrawingOrderBringToFrontMenuItem})
        Me.GraphControlContextMenuStrip.Name = "GridControlContextMenuStrip"
        Me.GraphControlContextMenuStrip.ShowImageMargin = False
        Me.GraphControlContextMenuStrip.Size = New System.Drawing.Size(173, 236)
        '
        'GraphControlCopyClipBoardMenuItem
        '
        Me.GraphControlCopyClipBoardMenuItem.Name = "GraphControlCopyClipBoardMenuItem"
        Me.GraphControlCopyClipBoardMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlCopyClipBoardMenuItem.Text = "Copy to Clipboard"
        '
        'GraphControlCopyNewSeriesMenuItem
        '
        Me.GraphControlCopyNewSeriesMenuItem.Name = "GraphControlCopyNewSeriesMenuItem"
        Me.GraphControlCopyNewSeriesMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlCopyNewSeriesMenuItem.Text = "Copy to New Series"
        '
        'GraphControlMoveNewSeriesMenuItem
        '
        Me.GraphControlMoveNewSeriesMenuItem.Name = "GraphControlMoveNewSeriesMenuItem"
        Me.GraphControlMoveNewSeriesMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlMoveNewSeriesMenuItem.Text = "Move to New Series"
        '
        'GraphControlConvertStepSeriesMenuItem
        '
        Me.GraphControlConvertStepSeriesMenuItem.Name = "GraphControlConvertStepSeriesMenuItem"
        Me.GraphControlConvertStepSeriesMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlConvertStepSeriesMenuItem.Text = "Convert to Step Series"
        '
        'GraphControlSwitchCoordinatesMenuItem
        '
        Me.GraphControlSwitchCoordinatesMenuItem.Name = "GraphControlSwitchCoordinatesMenuItem"
        Me.GraphControlSwitchCoordinatesMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlSwitchCoordinatesMenuItem.Text = "Switch Coordinates"
        '
        'GraphControlDeleteObjectsMenuItem
        '
        Me.GraphControlDeleteObjectsMenuItem.Name = "GraphControlDeleteObjectsMenuItem"
        Me.GraphControlDeleteObjectsMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlDeleteObjectsMenuItem.Text = "Delete Selected Objects"
        '
        'GraphControlToolStripSeparator2
        '
        Me.GraphControlToolStripSeparator2.Name = "GraphControlToolStripSeparator2"
        Me.GraphControlToolStripSeparator2.Size = New System.Drawing.Size(169, 6)
        '
        'GraphControlDrawingOrderMoveBackwardMenuItem
        '
        Me.GraphControlDrawingOrderMoveBackwardMenuItem.Name = "GraphControlDrawingOrderMoveBackwardMenuItem"
        Me.GraphControlDrawingOrderMoveBackwardMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlDrawingOrderMoveBackwardMenuItem.Text = "Move Backward"
        '
        'GraphControlDrawingOrderMoveForwardMenuItem
        '
        Me.GraphControlDrawingOrderMoveForwardMenuItem.Name = "GraphControlDrawingOrderMoveForwardMenuItem"
        Me.GraphControlDrawingOrderMoveForwardMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlDrawingOrderMoveForwardMenuItem.Text = "Move Forward"
        '
        'GraphControlDrawingOrderSendToBackMenuItem
        '
        Me.GraphControlDrawingOrderSendToBackMenuItem.Name = "GraphControlDrawingOrderSendToBackMenuItem"
        Me.GraphControlDrawingOrderSendToBackMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlDrawingOrderSendToBackMenuItem.Text = "Send to Back"
        '
        'GraphControlDrawingOrderBringToFrontMenuItem
        '
        Me.GraphControlDrawingOrderBringToFrontMenuItem.Name = "GraphControlDrawingOrderBringToFrontMenuItem"
        Me.GraphControlDrawingOrderBringToFrontMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.GraphControlDrawingOrderBringToFrontMenuItem.Text = "Bring to Front"
        '
        'FlashTimer
        '
        Me.FlashTimer.Interval = 250
        '
        'NotesToolTip
        '
        Me.NotesToolTip.AutoPopDelay = 5000
        Me.NotesToolTip.InitialDelay = 100
        Me.NotesToolTip.ReshowDelay = 100
        Me.NotesToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotesToolTip.ToolTipTitle = "Tips & Tricks"
        '
        'frmABVerifier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(919, 621)
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmABVerifier"
        Me.Text = "AB Verifier"
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        Me.tabPlotInfo.ResumeLayout(False)
        Me.tabPlotInfo.PerformLayout()
        Me.splPlotInfo.Panel1.ResumeLayout(False)
        Me.splPlotInfo.Panel2.ResumeLayout(False)
        Me.splPlotInfo.Panel2.PerformLayout()
        Me.splPlotInfo.ResumeLayout(False)
        Me.tabPrimaryPlot.ResumeLayout(False)
        Me.tabPrimaryPlot.PerformLayout()
        Me.PrimarySeriesTabControl.ResumeLayout(False)
        Me.splABDistance.Panel1.ResumeLayout(False)
        Me.splABDistance.Panel2.ResumeLayout(False)
        Me.splABDistance.Panel2.PerformLayout()
        Me.splABDistance.ResumeLayout(False)
        Me.tabSecondaryPlot.ResumeLayout(False)
        Me.tabSecondaryPlot.PerformLayout()
        Me.SecondarySeriesTabControl.ResumeLayout(False)
        Me.tabSecondaryRelationship.ResumeLayout(False)
        Me.tabSecondaryRelationship.PerformLayout()
        Me.splRelationship.Panel1.ResumeLayout(False)
        Me.splRelationship.Panel2.ResumeLayout(False)
        Me.splRelationship.Panel2.PerformLayout()
        Me.splRelationship.ResumeLayout(False)
        Me.splXYDistance.Panel1.ResumeLayout(False)
        Me.splXYDistance.Panel2.ResumeLayout(False)
        Me.splXYDistance.Panel2.PerformLayout()
        Me.splXYDistance.ResumeLayout(False)
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlContextMenuStrip.ResumeLayout(False)
        Me.TabControlContextMenuStrip.PerformLayout()
        Me.GridControlContextMenuStrip.ResumeLayout(False)
        Me.GraphControlContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
