<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewLabel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoomAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFeetInches = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewInchesOnly = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewMetric = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewPlotInformation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsExportAutoCAD = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsFlipHand = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsFlipEnds = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsRotateCCW = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsRotateCW = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsClearDimensions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsClearAllObjects = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsStrapCalculator = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsPreferrence = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.btnNewPlot = New System.Windows.Forms.ToolStripButton
        Me.btnOpenPlot = New System.Windows.Forms.ToolStripButton
        Me.btnSavePlot = New System.Windows.Forms.ToolStripButton
        Me.btnPlotInformation = New System.Windows.Forms.ToolStripButton
        Me.btnPrint = New System.Windows.Forms.ToolStripButton
        Me.btnPrintPreview = New System.Windows.Forms.ToolStripButton
        Me.btnExportAutoCad = New System.Windows.Forms.ToolStripButton
        Me.btnLabel = New System.Windows.Forms.ToolStripButton
        Me.btnFlipHand = New System.Windows.Forms.ToolStripButton
        Me.btnFlipEnds = New System.Windows.Forms.ToolStripButton
        Me.btnRotateCCW = New System.Windows.Forms.ToolStripButton
        Me.btnRotateCW = New System.Windows.Forms.ToolStripButton
        Me.btnAbout = New System.Windows.Forms.ToolStripButton
        Me.btnPreferences = New System.Windows.Forms.ToolStripButton
        Me.btnZoomAll = New System.Windows.Forms.ToolStripButton
        Me.btnPickMode = New System.Windows.Forms.ToolStripButton
        Me.btnLinearDimension = New System.Windows.Forms.ToolStripButton
        Me.btnPerimeterDimension = New System.Windows.Forms.ToolStripButton
        Me.btnLine = New System.Windows.Forms.ToolStripButton
        Me.btnRectangle = New System.Windows.Forms.ToolStripButton
        Me.btnCircle = New System.Windows.Forms.ToolStripButton
        Me.btnLeader = New System.Windows.Forms.ToolStripButton
        Me.btnText = New System.Windows.Forms.ToolStripButton
        Me.btnGrid = New System.Windows.Forms.ToolStripButton
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.mnuInsert = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsertLinearDimension = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsertPerimeterDimension = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsertLine = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsertRectangle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsertCircle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsertQuickLeader = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsertText = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindows = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowsNewWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowsCascade = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowsTileVertical = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowsTileHorizontal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowsCloseAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWindowsSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator0 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuFileSeparator1 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuFileSeparator2 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuFileSeparator3 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuViewSeparator1 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuToolsSeparator3 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuViewSeparator2 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuInsertSeparator1 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuInsertSeparator2 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuToolsSeparator2 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Dim mnuToolsSeparator4 As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStrip.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripSeparator0
        '
        ToolStripSeparator0.Name = "ToolStripSeparator0"
        ToolStripSeparator0.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator2
        '
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'mnuFileSeparator1
        '
        mnuFileSeparator1.Name = "mnuFileSeparator1"
        mnuFileSeparator1.Size = New System.Drawing.Size(146, 6)
        '
        'mnuFileSeparator2
        '
        mnuFileSeparator2.Name = "mnuFileSeparator2"
        mnuFileSeparator2.Size = New System.Drawing.Size(146, 6)
        '
        'mnuFileSeparator3
        '
        mnuFileSeparator3.Name = "mnuFileSeparator3"
        mnuFileSeparator3.Size = New System.Drawing.Size(146, 6)
        '
        'mnuViewSeparator1
        '
        mnuViewSeparator1.Name = "mnuViewSeparator1"
        mnuViewSeparator1.Size = New System.Drawing.Size(195, 6)
        '
        'mnuToolsSeparator1
        '
        Me.mnuToolsSeparator1.Name = "mnuToolsSeparator1"
        Me.mnuToolsSeparator1.Size = New System.Drawing.Size(178, 6)
        '
        'mnuToolsSeparator3
        '
        mnuToolsSeparator3.Name = "mnuToolsSeparator3"
        mnuToolsSeparator3.Size = New System.Drawing.Size(178, 6)
        '
        'mnuViewSeparator2
        '
        mnuViewSeparator2.Name = "mnuViewSeparator2"
        mnuViewSeparator2.Size = New System.Drawing.Size(195, 6)
        '
        'ToolStripSeparator3
        '
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator4
        '
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New System.Drawing.Size(6, 38)
        '
        'ToolStripSeparator5
        '
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New System.Drawing.Size(6, 36)
        '
        'ToolStripSeparator6
        '
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New System.Drawing.Size(6, 36)
        '
        'ToolStripSeparator7
        '
        ToolStripSeparator7.Name = "ToolStripSeparator7"
        ToolStripSeparator7.Size = New System.Drawing.Size(6, 36)
        '
        'mnuInsertSeparator1
        '
        mnuInsertSeparator1.Name = "mnuInsertSeparator1"
        mnuInsertSeparator1.Size = New System.Drawing.Size(182, 6)
        '
        'mnuInsertSeparator2
        '
        mnuInsertSeparator2.Name = "mnuInsertSeparator2"
        mnuInsertSeparator2.Size = New System.Drawing.Size(182, 6)
        '
        'mnuToolsSeparator2
        '
        mnuToolsSeparator2.Name = "mnuToolsSeparator2"
        mnuToolsSeparator2.Size = New System.Drawing.Size(178, 6)
        '
        'mnuToolsSeparator4
        '
        mnuToolsSeparator4.Name = "mnuToolsSeparator4"
        mnuToolsSeparator4.Size = New System.Drawing.Size(178, 6)
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFileOpen, mnuFileSeparator1, Me.mnuFileSave, Me.mnuFileSaveAs, mnuFileSeparator2, Me.mnuFilePrint, Me.mnuFilePrintPreview, mnuFileSeparator3, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Image = CType(resources.GetObject("mnuFileNew.Image"), System.Drawing.Image)
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFileNew.Size = New System.Drawing.Size(149, 22)
        Me.mnuFileNew.Text = "&New"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Image = CType(resources.GetObject("mnuFileOpen.Image"), System.Drawing.Image)
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(149, 22)
        Me.mnuFileOpen.Text = "&Open"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Enabled = False
        Me.mnuFileSave.Image = CType(resources.GetObject("mnuFileSave.Image"), System.Drawing.Image)
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSave.Size = New System.Drawing.Size(149, 22)
        Me.mnuFileSave.Text = "&Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Enabled = False
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Size = New System.Drawing.Size(149, 22)
        Me.mnuFileSaveAs.Text = "Save &As"
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Enabled = False
        Me.mnuFilePrint.Image = CType(resources.GetObject("mnuFilePrint.Image"), System.Drawing.Image)
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuFilePrint.Size = New System.Drawing.Size(149, 22)
        Me.mnuFilePrint.Text = "&Print..."
        '
        'mnuFilePrintPreview
        '
        Me.mnuFilePrintPreview.Enabled = False
        Me.mnuFilePrintPreview.Image = My.Resources.Resources.PrintPreview
        Me.mnuFilePrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuFilePrintPreview.Name = "mnuFilePrintPreview"
        Me.mnuFilePrintPreview.Size = New System.Drawing.Size(149, 22)
        Me.mnuFilePrintPreview.Text = "Print Preview"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(149, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewLabel, Me.mnuViewGrid, Me.mnuViewZoomAll, mnuViewSeparator1, Me.mnuViewFeetInches, Me.mnuViewInchesOnly, Me.mnuViewMetric, mnuViewSeparator2, Me.mnuViewPlotInformation})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuViewLabel
        '
        Me.mnuViewLabel.CheckOnClick = True
        Me.mnuViewLabel.Enabled = False
        Me.mnuViewLabel.Image = My.Resources.Resources.A_B
        Me.mnuViewLabel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuViewLabel.Name = "mnuViewLabel"
        Me.mnuViewLabel.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuViewLabel.Size = New System.Drawing.Size(198, 22)
        Me.mnuViewLabel.Text = "&Label"
        '
        'mnuViewGrid
        '
        Me.mnuViewGrid.Enabled = False
        Me.mnuViewGrid.Image = My.Resources.Resources.Grid
        Me.mnuViewGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuViewGrid.Name = "mnuViewGrid"
        Me.mnuViewGrid.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuViewGrid.Size = New System.Drawing.Size(198, 22)
        Me.mnuViewGrid.Text = "Grid"
        '
        'mnuViewZoomAll
        '
        Me.mnuViewZoomAll.Enabled = False
        Me.mnuViewZoomAll.Image = My.Resources.Resources.ZoomExtents
        Me.mnuViewZoomAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuViewZoomAll.Name = "mnuViewZoomAll"
        Me.mnuViewZoomAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuViewZoomAll.Size = New System.Drawing.Size(198, 22)
        Me.mnuViewZoomAll.Text = "Zoom All"
        '
        'mnuViewFeetInches
        '
        Me.mnuViewFeetInches.Enabled = False
        Me.mnuViewFeetInches.Name = "mnuViewFeetInches"
        Me.mnuViewFeetInches.Size = New System.Drawing.Size(198, 22)
        Me.mnuViewFeetInches.Text = "&Feet && Inches"
        '
        'mnuViewInchesOnly
        '
        Me.mnuViewInchesOnly.Enabled = False
        Me.mnuViewInchesOnly.Name = "mnuViewInchesOnly"
        Me.mnuViewInchesOnly.Size = New System.Drawing.Size(198, 22)
        Me.mnuViewInchesOnly.Text = "Inches &Only"
        '
        'mnuViewMetric
        '
        Me.mnuViewMetric.Enabled = False
        Me.mnuViewMetric.Name = "mnuViewMetric"
        Me.mnuViewMetric.Size = New System.Drawing.Size(198, 22)
        Me.mnuViewMetric.Text = "&Metric (cm)"
        '
        'mnuViewPlotInformation
        '
        Me.mnuViewPlotInformation.Enabled = False
        Me.mnuViewPlotInformation.Name = "mnuViewPlotInformation"
        Me.mnuViewPlotInformation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuViewPlotInformation.Size = New System.Drawing.Size(198, 22)
        Me.mnuViewPlotInformation.Text = "Plot &Information"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsExportAutoCAD, Me.mnuToolsSeparator1, Me.mnuToolsFlipHand, Me.mnuToolsFlipEnds, Me.mnuToolsRotateCCW, Me.mnuToolsRotateCW, mnuToolsSeparator2, Me.mnuToolsClearDimensions, Me.mnuToolsClearAllObjects, mnuToolsSeparator3, Me.mnuToolsStrapCalculator, mnuToolsSeparator4, Me.mnuToolsPreferrence})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsExportAutoCAD
        '
        Me.mnuToolsExportAutoCAD.Enabled = False
        Me.mnuToolsExportAutoCAD.Image = My.Resources.Resources.Export
        Me.mnuToolsExportAutoCAD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolsExportAutoCAD.Name = "mnuToolsExportAutoCAD"
        Me.mnuToolsExportAutoCAD.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsExportAutoCAD.Text = "&AutoCAD 2009"
        '
        'mnuToolsFlipHand
        '
        Me.mnuToolsFlipHand.Enabled = False
        Me.mnuToolsFlipHand.Image = My.Resources.Resources.MirrorX
        Me.mnuToolsFlipHand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolsFlipHand.Name = "mnuToolsFlipHand"
        Me.mnuToolsFlipHand.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuToolsFlipHand.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsFlipHand.Text = "Flip &Hand"
        '
        'mnuToolsFlipEnds
        '
        Me.mnuToolsFlipEnds.Enabled = False
        Me.mnuToolsFlipEnds.Image = My.Resources.Resources.MirrorY
        Me.mnuToolsFlipEnds.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolsFlipEnds.Name = "mnuToolsFlipEnds"
        Me.mnuToolsFlipEnds.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuToolsFlipEnds.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsFlipEnds.Text = "&Flip Ends"
        '
        'mnuToolsRotateCCW
        '
        Me.mnuToolsRotateCCW.Enabled = False
        Me.mnuToolsRotateCCW.Image = My.Resources.Resources.Rotate_CCW2
        Me.mnuToolsRotateCCW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolsRotateCCW.Name = "mnuToolsRotateCCW"
        Me.mnuToolsRotateCCW.ShortcutKeyDisplayString = ""
        Me.mnuToolsRotateCCW.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuToolsRotateCCW.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsRotateCCW.Text = "Rotate CCW"
        '
        'mnuToolsRotateCW
        '
        Me.mnuToolsRotateCW.Enabled = False
        Me.mnuToolsRotateCW.Image = My.Resources.Resources.Rotate_CW2
        Me.mnuToolsRotateCW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolsRotateCW.Name = "mnuToolsRotateCW"
        Me.mnuToolsRotateCW.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuToolsRotateCW.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsRotateCW.Text = "Rotate CW"
        '
        'mnuToolsClearDimensions
        '
        Me.mnuToolsClearDimensions.Enabled = False
        Me.mnuToolsClearDimensions.Name = "mnuToolsClearDimensions"
        Me.mnuToolsClearDimensions.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsClearDimensions.Text = "Clear Dimensions"
        '
        'mnuToolsClearAllObjects
        '
        Me.mnuToolsClearAllObjects.Enabled = False
        Me.mnuToolsClearAllObjects.Name = "mnuToolsClearAllObjects"
        Me.mnuToolsClearAllObjects.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsClearAllObjects.Text = "Clear All Objects"
        '
        'mnuToolsStrapCalculator
        '
        Me.mnuToolsStrapCalculator.Name = "mnuToolsStrapCalculator"
        Me.mnuToolsStrapCalculator.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuToolsStrapCalculator.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsStrapCalculator.Text = "Strap Calculator"
        '
        'mnuToolsPreferrence
        '
        Me.mnuToolsPreferrence.Image = My.Resources.Resources.Preferences
        Me.mnuToolsPreferrence.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuToolsPreferrence.Name = "mnuToolsPreferrence"
        Me.mnuToolsPreferrence.Size = New System.Drawing.Size(181, 22)
        Me.mnuToolsPreferrence.Text = "&Preferences..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewPlot, Me.btnOpenPlot, Me.btnSavePlot, Me.btnPlotInformation, ToolStripSeparator0, Me.btnPrint, Me.btnPrintPreview, Me.ToolStripSeparator1, Me.btnExportAutoCad, ToolStripSeparator2, Me.btnLabel, Me.btnFlipHand, Me.btnFlipEnds, Me.btnRotateCCW, Me.btnRotateCW, Me.btnAbout, Me.btnPreferences, ToolStripSeparator3, Me.btnZoomAll, Me.btnPickMode, ToolStripSeparator4, Me.btnLinearDimension, Me.btnPerimeterDimension, ToolStripSeparator5, Me.btnLine, Me.btnRectangle, Me.btnCircle, ToolStripSeparator6, Me.btnLeader, Me.btnText, ToolStripSeparator7, Me.btnGrid})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1016, 38)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'btnNewPlot
        '
        Me.btnNewPlot.Image = CType(resources.GetObject("btnNewPlot.Image"), System.Drawing.Image)
        Me.btnNewPlot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewPlot.Name = "btnNewPlot"
        Me.btnNewPlot.Size = New System.Drawing.Size(35, 35)
        Me.btnNewPlot.Text = "New"
        Me.btnNewPlot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnOpenPlot
        '
        Me.btnOpenPlot.Image = CType(resources.GetObject("btnOpenPlot.Image"), System.Drawing.Image)
        Me.btnOpenPlot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpenPlot.Name = "btnOpenPlot"
        Me.btnOpenPlot.Size = New System.Drawing.Size(40, 35)
        Me.btnOpenPlot.Text = "Open"
        Me.btnOpenPlot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnSavePlot
        '
        Me.btnSavePlot.Enabled = False
        Me.btnSavePlot.Image = CType(resources.GetObject("btnSavePlot.Image"), System.Drawing.Image)
        Me.btnSavePlot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSavePlot.Name = "btnSavePlot"
        Me.btnSavePlot.Size = New System.Drawing.Size(35, 35)
        Me.btnSavePlot.Text = "Save"
        Me.btnSavePlot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnPlotInformation
        '
        Me.btnPlotInformation.Enabled = False
        Me.btnPlotInformation.Image = My.Resources.Resources.Properties
        Me.btnPlotInformation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPlotInformation.Name = "btnPlotInformation"
        Me.btnPlotInformation.Size = New System.Drawing.Size(32, 35)
        Me.btnPlotInformation.Text = "Info"
        Me.btnPlotInformation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPlotInformation.ToolTipText = "Drawing/Quote/Order information"
        '
        'btnPrint
        '
        Me.btnPrint.Enabled = False
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(36, 35)
        Me.btnPrint.Text = "Print"
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Enabled = False
        Me.btnPrintPreview.Image = My.Resources.Resources.PrintPreview
        Me.btnPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(52, 35)
        Me.btnPrintPreview.Text = "Preview"
        Me.btnPrintPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPrintPreview.ToolTipText = "Print Preview"
        '
        'btnExportAutoCad
        '
        Me.btnExportAutoCad.Enabled = False
        Me.btnExportAutoCad.Image = My.Resources.Resources.Export
        Me.btnExportAutoCad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExportAutoCad.Name = "btnExportAutoCad"
        Me.btnExportAutoCad.Size = New System.Drawing.Size(61, 35)
        Me.btnExportAutoCad.Text = "AutoCAD"
        Me.btnExportAutoCad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExportAutoCad.ToolTipText = "Export to AutoCAD 2009"
        '
        'btnLabel
        '
        Me.btnLabel.CheckOnClick = True
        Me.btnLabel.Enabled = False
        Me.btnLabel.Image = My.Resources.Resources.A_B
        Me.btnLabel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLabel.Name = "btnLabel"
        Me.btnLabel.Size = New System.Drawing.Size(39, 35)
        Me.btnLabel.Text = "Label"
        Me.btnLabel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLabel.ToolTipText = "Turn point numbers on/off"
        '
        'btnFlipHand
        '
        Me.btnFlipHand.Enabled = False
        Me.btnFlipHand.Image = My.Resources.Resources.MirrorX
        Me.btnFlipHand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFlipHand.Name = "btnFlipHand"
        Me.btnFlipHand.Size = New System.Drawing.Size(62, 35)
        Me.btnFlipHand.Text = "Flip Hand"
        Me.btnFlipHand.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnFlipEnds
        '
        Me.btnFlipEnds.Enabled = False
        Me.btnFlipEnds.Image = My.Resources.Resources.MirrorY
        Me.btnFlipEnds.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFlipEnds.Name = "btnFlipEnds"
        Me.btnFlipEnds.Size = New System.Drawing.Size(58, 35)
        Me.btnFlipEnds.Text = "Flip Ends"
        Me.btnFlipEnds.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnRotateCCW
        '
        Me.btnRotateCCW.Enabled = False
        Me.btnRotateCCW.Image = CType(resources.GetObject("btnRotateCCW.Image"), System.Drawing.Image)
        Me.btnRotateCCW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRotateCCW.Name = "btnRotateCCW"
        Me.btnRotateCCW.Size = New System.Drawing.Size(75, 35)
        Me.btnRotateCCW.Tag = 1.0!
        Me.btnRotateCCW.Text = "Rotate CCW"
        Me.btnRotateCCW.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnRotateCW
        '
        Me.btnRotateCW.Enabled = False
        Me.btnRotateCW.Image = CType(resources.GetObject("btnRotateCW.Image"), System.Drawing.Image)
        Me.btnRotateCW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRotateCW.Name = "btnRotateCW"
        Me.btnRotateCW.Size = New System.Drawing.Size(67, 35)
        Me.btnRotateCW.Tag = -1.0!
        Me.btnRotateCW.Text = "Rotate CW"
        Me.btnRotateCW.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnAbout
        '
        Me.btnAbout.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnAbout.Image = My.Resources.Resources.ABVerifier
        Me.btnAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(44, 35)
        Me.btnAbout.Text = "About"
        Me.btnAbout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAbout.ToolTipText = "Display Application Information"
        '
        'btnPreferences
        '
        Me.btnPreferences.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnPreferences.Image = My.Resources.Resources.Preferences
        Me.btnPreferences.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPreferences.Name = "btnPreferences"
        Me.btnPreferences.Size = New System.Drawing.Size(72, 35)
        Me.btnPreferences.Text = "Preferences"
        Me.btnPreferences.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnZoomAll
        '
        Me.btnZoomAll.Enabled = False
        Me.btnZoomAll.Image = My.Resources.Resources.ZoomExtents
        Me.btnZoomAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnZoomAll.Name = "btnZoomAll"
        Me.btnZoomAll.Size = New System.Drawing.Size(60, 35)
        Me.btnZoomAll.Tag = -1.0!
        Me.btnZoomAll.Text = "Zoom All"
        Me.btnZoomAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnPickMode
        '
        Me.btnPickMode.Checked = True
        Me.btnPickMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnPickMode.Enabled = False
        Me.btnPickMode.Image = My.Resources.Resources.ZoomExtents
        Me.btnPickMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPickMode.Name = "btnPickMode"
        Me.btnPickMode.Size = New System.Drawing.Size(67, 35)
        Me.btnPickMode.Tag = -1.0!
        Me.btnPickMode.Text = "Pick Mode"
        Me.btnPickMode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnLinearDimension
        '
        Me.btnLinearDimension.Enabled = False
        Me.btnLinearDimension.Image = My.Resources.Resources.Distance
        Me.btnLinearDimension.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLinearDimension.Name = "btnLinearDimension"
        Me.btnLinearDimension.Size = New System.Drawing.Size(68, 35)
        Me.btnLinearDimension.Text = "Dimension"
        Me.btnLinearDimension.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLinearDimension.ToolTipText = "Draw linear dimension between points"
        '
        'btnPerimeterDimension
        '
        Me.btnPerimeterDimension.Enabled = False
        Me.btnPerimeterDimension.Image = My.Resources.Resources.PerimeterDim
        Me.btnPerimeterDimension.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPerimeterDimension.Name = "btnPerimeterDimension"
        Me.btnPerimeterDimension.Size = New System.Drawing.Size(62, 35)
        Me.btnPerimeterDimension.Text = "Perimeter"
        Me.btnPerimeterDimension.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPerimeterDimension.ToolTipText = "Create perimeter dimension between points"
        '
        'btnLine
        '
        Me.btnLine.Enabled = False
        Me.btnLine.Image = My.Resources.Resources.Line
        Me.btnLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLine.Name = "btnLine"
        Me.btnLine.Size = New System.Drawing.Size(33, 35)
        Me.btnLine.Text = "Line"
        Me.btnLine.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLine.ToolTipText = "Draw a line from two points"
        '
        'btnRectangle
        '
        Me.btnRectangle.Enabled = False
        Me.btnRectangle.Image = My.Resources.Resources.Rectangle
        Me.btnRectangle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRectangle.Name = "btnRectangle"
        Me.btnRectangle.Size = New System.Drawing.Size(63, 35)
        Me.btnRectangle.Text = "Rectangle"
        Me.btnRectangle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnRectangle.ToolTipText = "Draw rectangle given two corners"
        '
        'btnCircle
        '
        Me.btnCircle.Enabled = False
        Me.btnCircle.Image = My.Resources.Resources.Circle
        Me.btnCircle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCircle.Name = "btnCircle"
        Me.btnCircle.Size = New System.Drawing.Size(41, 35)
        Me.btnCircle.Text = "Circle"
        Me.btnCircle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCircle.ToolTipText = "Draw circle with center point and radius point"
        '
        'btnLeader
        '
        Me.btnLeader.Enabled = False
        Me.btnLeader.Image = My.Resources.Resources.Leader
        Me.btnLeader.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLeader.Name = "btnLeader"
        Me.btnLeader.Size = New System.Drawing.Size(46, 35)
        Me.btnLeader.Text = "Leader"
        Me.btnLeader.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLeader.ToolTipText = "Draw a quick leader with multiline text entity"
        '
        'btnText
        '
        Me.btnText.Enabled = False
        Me.btnText.Image = My.Resources.Resources.TextA
        Me.btnText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(33, 35)
        Me.btnText.Text = "Text"
        Me.btnText.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnText.ToolTipText = "Insert a multiline text entity"
        '
        'btnGrid
        '
        Me.btnGrid.Enabled = False
        Me.btnGrid.Image = My.Resources.Resources.Grid
        Me.btnGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGrid.Name = "btnGrid"
        Me.btnGrid.Size = New System.Drawing.Size(33, 35)
        Me.btnGrid.Text = "Grid"
        Me.btnGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnGrid.ToolTipText = "Turn the grid line on and off"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuInsert, Me.mnuTools, Me.mnuWindows})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip.TabIndex = 7
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuInsert
        '
        Me.mnuInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInsertLinearDimension, Me.mnuInsertPerimeterDimension, mnuInsertSeparator1, Me.mnuInsertLine, Me.mnuInsertRectangle, Me.mnuInsertCircle, mnuInsertSeparator2, Me.mnuInsertQuickLeader, Me.mnuInsertText})
        Me.mnuInsert.Name = "mnuInsert"
        Me.mnuInsert.Size = New System.Drawing.Size(48, 20)
        Me.mnuInsert.Text = "Insert"
        '
        'mnuInsertLinearDimension
        '
        Me.mnuInsertLinearDimension.Enabled = False
        Me.mnuInsertLinearDimension.Image = My.Resources.Resources.Distance
        Me.mnuInsertLinearDimension.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuInsertLinearDimension.Name = "mnuInsertLinearDimension"
        Me.mnuInsertLinearDimension.Size = New System.Drawing.Size(185, 22)
        Me.mnuInsertLinearDimension.Text = "Linear Dimension"
        '
        'mnuInsertPerimeterDimension
        '
        Me.mnuInsertPerimeterDimension.Enabled = False
        Me.mnuInsertPerimeterDimension.Image = My.Resources.Resources.PerimeterDim
        Me.mnuInsertPerimeterDimension.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuInsertPerimeterDimension.Name = "mnuInsertPerimeterDimension"
        Me.mnuInsertPerimeterDimension.Size = New System.Drawing.Size(185, 22)
        Me.mnuInsertPerimeterDimension.Text = "Perimeter Dimension"
        '
        'mnuInsertLine
        '
        Me.mnuInsertLine.Enabled = False
        Me.mnuInsertLine.Image = My.Resources.Resources.Line
        Me.mnuInsertLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuInsertLine.Name = "mnuInsertLine"
        Me.mnuInsertLine.Size = New System.Drawing.Size(185, 22)
        Me.mnuInsertLine.Text = "Line"
        '
        'mnuInsertRectangle
        '
        Me.mnuInsertRectangle.Enabled = False
        Me.mnuInsertRectangle.Image = My.Resources.Resources.Rectangle
        Me.mnuInsertRectangle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuInsertRectangle.Name = "mnuInsertRectangle"
        Me.mnuInsertRectangle.Size = New System.Drawing.Size(185, 22)
        Me.mnuInsertRectangle.Text = "Rectangle"
        '
        'mnuInsertCircle
        '
        Me.mnuInsertCircle.Enabled = False
        Me.mnuInsertCircle.Image = My.Resources.Resources.Circle
        Me.mnuInsertCircle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuInsertCircle.Name = "mnuInsertCircle"
        Me.mnuInsertCircle.Size = New System.Drawing.Size(185, 22)
        Me.mnuInsertCircle.Text = "Circle"
        '
        'mnuInsertQuickLeader
        '
        Me.mnuInsertQuickLeader.Enabled = False
        Me.mnuInsertQuickLeader.Image = My.Resources.Resources.Leader
        Me.mnuInsertQuickLeader.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuInsertQuickLeader.Name = "mnuInsertQuickLeader"
        Me.mnuInsertQuickLeader.Size = New System.Drawing.Size(185, 22)
        Me.mnuInsertQuickLeader.Text = "Quick Leader"
        '
        'mnuInsertText
        '
        Me.mnuInsertText.Enabled = False
        Me.mnuInsertText.Image = My.Resources.Resources.TextA
        Me.mnuInsertText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuInsertText.Name = "mnuInsertText"
        Me.mnuInsertText.Size = New System.Drawing.Size(185, 22)
        Me.mnuInsertText.Text = "Text"
        '
        'mnuWindows
        '
        Me.mnuWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowsNewWindow, Me.mnuWindowsCascade, Me.mnuWindowsTileVertical, Me.mnuWindowsTileHorizontal, Me.mnuWindowsCloseAll, Me.mnuWindowsSeparator})
        Me.mnuWindows.Name = "mnuWindows"
        Me.mnuWindows.Size = New System.Drawing.Size(68, 20)
        Me.mnuWindows.Text = "&Windows"
        '
        'mnuWindowsNewWindow
        '
        Me.mnuWindowsNewWindow.Name = "mnuWindowsNewWindow"
        Me.mnuWindowsNewWindow.Size = New System.Drawing.Size(151, 22)
        Me.mnuWindowsNewWindow.Text = "&New Window"
        '
        'mnuWindowsCascade
        '
        Me.mnuWindowsCascade.Name = "mnuWindowsCascade"
        Me.mnuWindowsCascade.Size = New System.Drawing.Size(151, 22)
        Me.mnuWindowsCascade.Text = "&Cascade"
        '
        'mnuWindowsTileVertical
        '
        Me.mnuWindowsTileVertical.Name = "mnuWindowsTileVertical"
        Me.mnuWindowsTileVertical.Size = New System.Drawing.Size(151, 22)
        Me.mnuWindowsTileVertical.Text = "Tile &Vertical"
        '
        'mnuWindowsTileHorizontal
        '
        Me.mnuWindowsTileHorizontal.Name = "mnuWindowsTileHorizontal"
        Me.mnuWindowsTileHorizontal.Size = New System.Drawing.Size(151, 22)
        Me.mnuWindowsTileHorizontal.Text = "Tile &Horizontal"
        '
        'mnuWindowsCloseAll
        '
        Me.mnuWindowsCloseAll.Name = "mnuWindowsCloseAll"
        Me.mnuWindowsCloseAll.Size = New System.Drawing.Size(151, 22)
        Me.mnuWindowsCloseAll.Text = "C&lose All"
        '
        'mnuWindowsSeparator
        '
        Me.mnuWindowsSeparator.Name = "mnuWindowsSeparator"
        Me.mnuWindowsSeparator.Size = New System.Drawing.Size(148, 6)
        Me.mnuWindowsSeparator.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 662)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmMain"
        Me.Text = "Ralrilia Industries Ltd. - AB Verifier"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnNewPlot As System.Windows.Forms.ToolStripButton
    Private WithEvents btnOpenPlot As System.Windows.Forms.ToolStripButton
    Private WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Private WithEvents btnPrintPreview As System.Windows.Forms.ToolStripButton
    Private WithEvents btnExportAutoCad As System.Windows.Forms.ToolStripButton
    Private WithEvents btnLinearDimension As System.Windows.Forms.ToolStripButton
    Private WithEvents btnLabel As System.Windows.Forms.ToolStripButton
    Private WithEvents btnFlipHand As System.Windows.Forms.ToolStripButton
    Private WithEvents btnFlipEnds As System.Windows.Forms.ToolStripButton
    Private WithEvents btnRotateCCW As System.Windows.Forms.ToolStripButton
    Private WithEvents btnRotateCW As System.Windows.Forms.ToolStripButton
    Private WithEvents btnAbout As System.Windows.Forms.ToolStripButton
    Private WithEvents btnPreferences As System.Windows.Forms.ToolStripButton
    Private WithEvents btnZoomAll As System.Windows.Forms.ToolStripButton
    Private WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFilePrintPreview As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuViewLabel As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuViewPlotInformation As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsExportAutoCAD As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsFlipHand As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsFlipEnds As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsPreferrence As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindows As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindowsNewWindow As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindowsCascade As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindowsTileVertical As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindowsTileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindowsCloseAll As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents btnPlotInformation As System.Windows.Forms.ToolStripButton
    Private WithEvents mnuViewFeetInches As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuViewInchesOnly As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuViewMetric As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuWindowsSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents btnPickMode As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSavePlot As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents btnPerimeterDimension As System.Windows.Forms.ToolStripButton
    Private WithEvents btnText As System.Windows.Forms.ToolStripButton
    Private WithEvents btnLine As System.Windows.Forms.ToolStripButton
    Private WithEvents btnLeader As System.Windows.Forms.ToolStripButton
    Private WithEvents btnRectangle As System.Windows.Forms.ToolStripButton
    Private WithEvents btnCircle As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGrid As System.Windows.Forms.ToolStripButton
    Private WithEvents mnuViewGrid As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsert As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsertLinearDimension As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsertPerimeterDimension As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsertLine As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsertRectangle As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsertCircle As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsRotateCCW As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsRotateCW As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsertQuickLeader As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInsertText As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsClearDimensions As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolsClearAllObjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuViewZoomAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Private WithEvents mnuToolsStrapCalculator As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuToolsSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
