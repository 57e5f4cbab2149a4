' Declares the controls of a Windows Forms window: a tab page, four split containers, a table
' layout panel, a status strip with two labels, a binding source, three context menus with their
' items, and five text boxes. Every field is declared WithEvents, so this class's methods can
' receive the controls' events through Handles clauses. Being Private, the fields are reachable
' only from this class's own code. The class is Friend and NotInheritable, so it is visible only
' within its assembly and cannot be subclassed.
Partial Friend NotInheritable Class frmABVerifier
    Inherits System.Windows.Forms.Form

    Private WithEvents tabAddSecondarySeries As TabPage
    Private WithEvents splABDistance As SplitContainer
    Private WithEvents splXYDistance As SplitContainer
    Private WithEvents splPlotInfo As SplitContainer
    Private WithEvents splRelationship As SplitContainer
    Private WithEvents TableLayoutPanel As TableLayoutPanel
    Private WithEvents StatusStrip As StatusStrip
    Private WithEvents PerimeterToolStripStatusLabel As ToolStripStatusLabel
    Private WithEvents ToolStripStatusLabel As ToolStripStatusLabel
    Private WithEvents BindingSource As BindingSource
    ''' <summary>
    ''' The tab control's menu fields run from here through the series name text box, which is a
    ''' ToolStripTextBox rather than a clickable item.
    ''' </summary>
    Private WithEvents TabControlContextMenuStrip As ContextMenuStrip
    Private WithEvents TabControlAddSeriesMenuItem As ToolStripMenuItem
    Private WithEvents TabControlRemoveSeriesMenuItem As ToolStripMenuItem
    Private WithEvents TabControlSwapABMenuItem As ToolStripMenuItem
    Private WithEvents TabControlPropertiesMenuItem As ToolStripMenuItem
    Private WithEvents TabControlSeriesNameTextBox As ToolStripTextBox
    ''' <summary>
    ''' The grid menu's item fields follow; each is a separate WithEvents field, so each item's
    ''' Click event can be handled on its own.
    ''' </summary>
    Private WithEvents GridControlContextMenuStrip As ContextMenuStrip
    Private WithEvents GridControlInsertRowsMenuItem As ToolStripMenuItem
    Private WithEvents GridControlSwapABMenuItem As ToolStripMenuItem
    Private WithEvents GridControlRemoveRowsMenuItem As ToolStripMenuItem
    Private WithEvents GridControlCopyClipboardMenuItem As ToolStripMenuItem
    Private WithEvents GridControlCopyNewSeriesMenuItem As ToolStripMenuItem
    Private WithEvents GridControlMoveNewSeriesMenuItem As ToolStripMenuItem
    Private WithEvents GridControlConvertStepSeriesMenuItem As ToolStripMenuItem
    Private WithEvents GraphControlContextMenuStrip As ContextMenuStrip
    Private WithEvents GraphControlCopyClipBoardMenuItem As ToolStripMenuItem
    Private WithEvents GraphControlCopyNewSeriesMenuItem As ToolStripMenuItem
    Private WithEvents GraphControlMoveNewSeriesMenuItem As ToolStripMenuItem
    Private WithEvents GraphControlConvertStepSeriesMenuItem As ToolStripMenuItem
    Private WithEvents GraphControlDeleteObjectsMenuItem As ToolStripMenuItem
    Private WithEvents GridControlPropertiesMenuItem As ToolStripMenuItem
    Private WithEvents GraphControlSwitchCoordinatesMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' These five text boxes are plain Windows Forms TextBox controls, declared with their full
    ''' namespace.
    ''' </summary>
    Private WithEvents txtMeasuredByPhone As System.Windows.Forms.TextBox
    Private WithEvents txtMeasuredBy As System.Windows.Forms.TextBox
    Private WithEvents txtMeasuredByContact As System.Windows.Forms.TextBox
    Private WithEvents txtPoolAddress As System.Windows.Forms.TextBox
    Private WithEvents txtMeasuredByEmail As System.Windows.Forms.TextBox
    Private WithEvents GraphControlDrawingOrderMoveBackwardMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The two separators only divide the graph menu's items and raise no events worth handling.
    ''' </summary>
    Private WithEvents GraphControlToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents GraphControlToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents GraphControlDrawingOrderMoveForwardMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents GraphControlDrawingOrderSendToBackMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
