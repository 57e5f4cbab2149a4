' Builds the AB verifier window around one ABDocument and keeps the form, the document and the
' graph control in step. The constructor creates the graph and sets the stake label text. It then
' records the two series tab controls and loads the document's series, job details and
' measurements into the form. While loading, _IsInitialized is cleared so that graph size events
' raised during setup leave the measurement boxes alone. Properties pass grid visibility, unit
' system and the drawing command between the form, the document and the graph. Event handlers keep
' the selected series tab, the grid's current point and the graph's selection matched, and a
' suspend flag stops the grid and the graph from echoing each other.
Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D
Imports CTSecurity.CTSecurity
Imports System.Data.OleDb

Partial Friend NotInheritable Class frmABVerifier
    Inherits System.Windows.Forms.Form

    Private WithEvents GraphControlDrawingOrderBringToFrontMenuItem As ToolStripMenuItem
#Region " Windows Forms Designer generated code "

    Private WithEvents lblABDistance As System.Windows.Forms.Label
    Private WithEvents lblYB As System.Windows.Forms.Label
    Private WithEvents lblYA As System.Windows.Forms.Label
    Private WithEvents lblXB As System.Windows.Forms.Label
    Private WithEvents lblXA As System.Windows.Forms.Label
    Private WithEvents lblXYDistance As System.Windows.Forms.Label
    Private WithEvents txtCustomer As System.Windows.Forms.TextBox

    Private WithEvents TabControlVisibleMenuItem As ToolStripMenuItem
    Private WithEvents SearchTimer As Timer
    ''' <summary>
    ''' Started in LoadDocument only for an existing document whose Notes are not empty.
    ''' </summary>
    Private WithEvents FlashTimer As Timer

    Private WithEvents NotesToolTip As ToolTip

#End Region

    ''' <summary>
    ''' The document whose values fill the form; it is assigned in LoadDocument and handed to
    ''' ABGraph once the fields are filled.
    ''' </summary>
    Private WithEvents MyDocument As ABDocument
    ''' <summary>
    ''' Created in code by InitABGraphControl, so it must exist before LoadDocument assigns its
    ''' Document.
    ''' </summary>
    Private WithEvents ABGraph As ABGraphControl

    ''' <summary>
    ''' Delegates to the main constructor with a document index of 0.
    ''' </summary>
    Public Sub New(ByVal Document As ABDocument)
        Me.New(0, Document)
    End Sub

    ''' <summary>
    ''' Order matters here: InitializeComponent creates the tab controls and labels used below, and
    ''' InitABGraphControl must run before LoadDocument sets ABGraph.Document.
    ''' </summary>
    Public Sub New(ByVal DocumentIndex As Integer, ByVal Document As ABDocument)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        InitABGraphControl()
        SetupStakeLabels()
        ' Holds the primary tab control at index 0 and the secondary one at index 1; ABGraph_Enter
        ' and ABGraph_Leave loop over this list.
        _SeriesTabControl = New List(Of TabControl)(2)
        _SeriesTabControl.Add(PrimarySeriesTabControl)
        _SeriesTabControl.Add(SecondarySeriesTabControl)

        Me._DocumentIndex = DocumentIndex
        LoadDocument(Document)

    End Sub

    ''' <summary>
    ''' The graph goes into column 1, row 0 of TableLayoutPanel and shares
    ''' GraphControlContextMenuStrip; with Dock set to Fill, the layout replaces the given Size.
    ''' </summary>
    Private Sub InitABGraphControl()
        ' ************************ AB Graph Control ************************
        Me.ABGraph = New ABGraphControl
        Me.ABGraph.BackColor = System.Drawing.Color.Black
        Me.ABGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ABGraph.Location = New System.Drawing.Point(0, 0)
        Me.ABGraph.Name = "ABGraph"
        Me.ABGraph.Size = New System.Drawing.Size(558, 580)
        Me.ABGraph.TabIndex = 1
        Me.ABGraph.ContextMenuStrip = GraphControlContextMenuStrip
        Me.TableLayoutPanel.Controls.Add(ABGraph, 1, 0)
    End Sub

    ''' <summary>
    ''' Label text comes from four stake-name settings; e.g. with primary labels A and B and
    ''' secondary labels X and Y, lblABDistance reads "AB Distance:" and lblXB reads "X to B:".
    ''' </summary>
    Public Sub SetupStakeLabels()
        lblABDistance.Text = String.Format("{0}{1} Distance:", My.Settings.PrimaryStakeLabel1, My.Settings.PrimaryStakeLabel2)
        lblXYDistance.Text = String.Format("{0}{1} Distance:", My.Settings.SecondaryStakeLabel1, My.Settings.SecondaryStakeLabel2)
        lblXA.Text = String.Format("{0} to {1}:", My.Settings.SecondaryStakeLabel1, My.Settings.PrimaryStakeLabel1)
        lblXB.Text = String.Format("{0} to {1}:", My.Settings.SecondaryStakeLabel1, My.Settings.PrimaryStakeLabel2)
        lblYA.Text = String.Format("{0} to {1}:", My.Settings.SecondaryStakeLabel2, My.Settings.PrimaryStakeLabel1)
        lblYB.Text = String.Format("{0} to {1}:", My.Settings.SecondaryStakeLabel2, My.Settings.PrimaryStakeLabel2)
    End Sub

    Private Sub LoadDocument(ByVal Document As ABDocument)

        ' Reading Handle makes both tab controls create their native windows before pages are
        ' inserted and tabs are selected below.
        Dim hwndPrimary As IntPtr = PrimarySeriesTabControl.Handle
        Dim hwndSecondary As IntPtr = SecondarySeriesTabControl.Handle

        ' Cleared so that the ABGraph Length, Width and PerimeterChanged handlers ignore events
        ' raised while the document is loading.
        _IsInitialized = False

        MyDocument = Document

        With MyDocument

            For Each PSeries As ABSeries In .PrimaryPlot.Series
                AddSeriesTabPage(PrimarySeriesTabControl, PSeries)
            Next
            ' The series pages go in before the "+" page the designer selected. Windows keeps that
            ' page selected; Mono keeps the index, which now names a series page, and leaves "+"
            ' shown. Selecting "+" by page makes both agree, so SelectTab below shows the series.
            PrimarySeriesTabControl.SelectedTab = tabAddPrimarySeries

            ' Secondary series pages are added the same way, one per series in document order, but
            ' no tab is reselected afterwards.
            For Each PSeries As ABSeries In .SecondaryPlot.Series
                AddSeriesTabPage(SecondarySeriesTabControl, PSeries)
            Next

            txtCustomer.Text = .Customer
            txtJobName.Text = MyDocument.JobName
            txtPoolAddress.Text = MyDocument.PoolAddress
            txtContact.Text = MyDocument.Contact
            txtAddress.Text = MyDocument.Address
            txtCity.Text = MyDocument.City
            txtProvince.Text = MyDocument.Province
            txtPostalCode.Text = MyDocument.PostalCode
            txtPhone.Text = MyDocument.Phone
            txtFax.Text = MyDocument.Fax
            txtEmail.Text = MyDocument.Email
            txtMeasuredBy.Text = MyDocument.MeasuredBy
            txtMeasuredByContact.Text = MyDocument.MeasuredByContact
            txtMeasuredByPhone.Text = MyDocument.MeasuredByPhone
            txtMeasuredByEmail.Text = MyDocument.MeasuredByEmail
            txtNotes.Text = MyDocument.Notes

            ' Each measurement fills a pair of boxes: the stored value in the first and that value
            ' times 2.54 in the second; e.g. a Length of 100 shows 100 and 254.
            txtLength1.Value = .Length
            txtLength2.Value = .Length * 2.54
            txtWidth1.Value = .Width
            txtWidth2.Value = .Width * 2.54
            txtPerimeter1.Value = .Perimeter
            txtPerimeter2.Value = .Perimeter * 2.54
            txtABDistance1.Value = .PrimaryPlot.StakeDistance
            txtABDistance2.Value = .PrimaryPlot.StakeDistance * 2.54
            txtXYDistance1.Value = .SecondaryPlot.StakeDistance
            txtXYDistance2.Value = .SecondaryPlot.StakeDistance * 2.54
            txtXA1.Value = .SecondaryPlot.XA
            txtXA2.Value = .SecondaryPlot.XA * 2.54
            txtXB1.Value = .SecondaryPlot.XB
            txtXB2.Value = .SecondaryPlot.XB * 2.54
            txtYA1.Value = .SecondaryPlot.YA
            txtYA2.Value = .SecondaryPlot.YA * 2.54
            ' Runs only after the XA, XB and YA boxes hold the document's values; YB is not loaded
            ' from the document and is left to CalculateYB.
            CalculateYB()
            RecalculateSecondaryPoints(True)

        End With

        ' A new document picks its tabs from a setting and the current month; an existing one
        ' picks them from its notes and from whether its first series has data.
        If MyDocument.IsNewDocument Then
            If My.Settings.GotoDataPointsGridOnStartUp Then
                MainTabControl.SelectTab(1)
            Else
                MainTabControl.SelectTab(0)
            End If

            ' From July onward a new document opens on the second primary series tab, and in
            ' earlier months on the first; e.g. a new document created in August selects index 1.
            If Today.Month >= 7 Then
                PrimarySeriesTabControl.SelectTab(1)
            Else
                PrimarySeriesTabControl.SelectTab(0)
            End If
        Else
            ' Without notes the form opens on main tab 1; with notes it opens on tab 0 and
            ' FlashTimer is started.
            If String.IsNullOrEmpty(MyDocument.Notes) Then
                MainTabControl.SelectTab(1)
            Else
                MainTabControl.SelectTab(0)
                FlashTimer.Start()
            End If

            ' With two or more series, the first tab is chosen if any point in series 0 has a
            ' non-zero A or B; e.g. if every point in series 0 is (0, 0), tab 1 is selected
            ' instead.
            If MyDocument.PrimaryPlot.Series.Count > 1 Then
                Dim UseFirstTab As Boolean = False
                For Each Pt As ABPoint In MyDocument.PrimaryPlot.Series(0)
                    If Pt.A <> 0 OrElse Pt.B <> 0 Then
                        UseFirstTab = True
                        Exit For
                    End If
                Next
                If UseFirstTab Then
                    PrimarySeriesTabControl.SelectTab(0)
                Else
                    PrimarySeriesTabControl.SelectTab(1)
                End If
            End If
        End If

        ' Series pages hold their ABGridControl in Tag, which the handlers test with TypeOf, so
        ' these string tags keep the "+" pages out of those checks.
        tabAddPrimarySeries.Tag = "AddPrimarySeries"
        tabAddSecondarySeries.Tag = "AddSecondarySeries"

        ABGraph.Document = MyDocument

        ' Set before SetDisplayUnit and SetWindowTitle, so from here on graph size events update
        ' the measurement boxes.
        _IsInitialized = True

        SetDisplayUnit(False)
        SetWindowTitle()


    End Sub

    Public ReadOnly Property IsInPrintWindowSelectionMode() As Boolean
        Get
            Return Me._printWindowSelectionMode
        End Get
    End Property

    Public ReadOnly Property Document() As ABDocument
        Get
            Return Me.MyDocument
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return MyDocument.IsDirty
        End Get
    End Property

    Public ReadOnly Property IsClosed() As Boolean
        Get
            Return _IsClosed
        End Get
    End Property

    Public ReadOnly Property FilePath() As String
        Get
            Return MyDocument.FilePath
        End Get
    End Property

    ''' <summary>
    ''' Turning the grid on when no grid entity exists starts the DrawGrid command instead and
    ''' mirrors it on the MDI parent, which must be a frmMain; GridVisible stays unchanged until a
    ''' grid is drawn. For an existing grid, the document is marked dirty only when the flag
    ''' actually flips.
    ''' </summary>
    Public Property GridVisible() As Boolean
        Get
            Return MyDocument.GridVisible
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                ' Turn on the grid
                If MyDocument.GridEntity Is Nothing Then
                    CType(Me.MdiParent, frmMain).SetDrawingButtonState(ABGraphControl.Commands.DrawGrid)
                    ABGraph.ActiveCommand = ABGraphControl.Commands.DrawGrid
                    ABGraph.Focus()
                Else
                    If MyDocument.GridVisible = False Then
                        MyDocument.GridVisible = True
                        MyDocument.SetDocumentDirty(True)
                    End If
                End If
            Else
                If MyDocument.GridVisible = True Then
                    MyDocument.GridVisible = False
                    MyDocument.SetDocumentDirty(True)
                    ' Hiding the grid also clears the graph's active object if the grid was the
                    ' active object.
                    If TypeOf ABGraph.ActiveObject Is ABGrid Then
                        ABGraph.SetActiveObject(Nothing)
                    End If
                End If
            End If
        End Set
    End Property

    Public Property UnitSystem() As Main.UnitSystems
        Get
            Return MyDocument.UnitSystem
        End Get
        Set(ByVal Value As Main.UnitSystems)
            ' Nothing happens when the unit is unchanged; otherwise the document is updated first
            ' so that SetDisplayUnit(True) reads the new unit.
            If MyDocument.UnitSystem <> Value Then
                MyDocument.UnitSystem = Value
                SetDisplayUnit(True)
                MyDocument.SetDocumentDirty(False)
            End If
        End Set
    End Property


    Public Property ActiveCommand() As ABGraphControl.Commands
        Get
            Return ABGraph.ActiveCommand
        End Get
        Set(ByVal Value As ABGraphControl.Commands)
            ' Focus moves to the graph after the command is set.
            ABGraph.ActiveCommand = Value
            ABGraph.Focus()
        End Set
    End Property

    Private Sub frmABVerifier_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Created on Load and disposed in FormClosed, so it is valid only between the two events.
        _CenterStringFormat = New StringFormat
        _CenterStringFormat.LineAlignment = StringAlignment.Center
        _CenterStringFormat.Alignment = StringAlignment.Center
    End Sub


    Private Sub frmABVerifier_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' On task-manager or Windows shutdown closes, no prompt is shown and e.Cancel is left as
        ' it was.
        If e.CloseReason <> CloseReason.TaskManagerClosing AndAlso e.CloseReason <> CloseReason.WindowsShutDown Then
            If MyDocument.IsDirty Then
                Select Case MessageBox.Show("This AB plot was not saved. Do you want to save the changes now?", Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Case Windows.Forms.DialogResult.Yes
                        ' Choosing Yes keeps the form open if Save returns False; choosing No
                        ' closes the form and discards the changes.
                        e.Cancel = Not Save()
                    Case Windows.Forms.DialogResult.Cancel
                        e.Cancel = True
                    Case Else
                        e.Cancel = False
                End Select
            Else
                e.Cancel = False
            End If
        End If

    End Sub

    Private Sub frmABVerifier_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Lets callers use IsClosed to see that this form has gone, then releases the StringFormat
        ' created in Load.
        _IsClosed = True
        _CenterStringFormat.Dispose()
    End Sub

    Private Sub frmABVerifier_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' The customer list is emptied whenever the form loses focus.
        If cboCustomers.Items.Count > 0 Then
            cboCustomers.Items.Clear()
        End If
    End Sub

    Private Sub ToolStripStatusLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel.TextChanged
        ' The status label gets a dark red background while it shows text and returns to the
        ' strip's colour when its text is empty.
        If String.IsNullOrEmpty(ToolStripStatusLabel.Text) Then
            ToolStripStatusLabel.BackColor = StatusStrip.BackColor
        Else
            ToolStripStatusLabel.BackColor = Color.DarkRed
        End If
    End Sub


    ''' <summary>
    ''' Passes the grid's point selection to the graph, except while ABGraph_PointClickActivate
    ''' holds the suspend flag, so that a point picked on the graph is not sent back to the graph.
    ''' </summary>
    Private Sub GridControl_PointSelectionChanged(ByVal sender As Object, ByVal e As ABPointListEventArgs)
        If Not _SuspendPointSelectionChangedEventFlag Then
            ABGraph.SetSelectionPoints(e.PointList, e.ActivePoint)
        End If
    End Sub


    Private Sub GridControl_GotoPreviousControl(ByVal sender As Object, ByVal e As EventArgs)
        ' Select the previous series if available
        Dim GridControl As ABGridControl = CType(sender, ABGridControl)
        ' The grid's Tag holds its TabPage, and the page's Parent is its TabControl; at index 0
        ' nothing happens, otherwise the previous tab is selected and, if it holds a grid, that
        ' grid moves to its last row.
        Dim CurrentPage As TabPage = CType(GridControl.Tag, TabPage)
        Dim TabControl As TabControl = CType(CurrentPage.Parent, TabControl)
        If TabControl.SelectedIndex > 0 Then
            TabControl.SelectedIndex -= 1
            If TypeOf TabControl.SelectedTab.Tag Is ABGridControl Then CType(TabControl.SelectedTab.Tag, ABGridControl).MoveLast()
        End If
    End Sub

    Private Sub GridControl_GotoNextControl(ByVal sender As Object, ByVal e As EventArgs)
        ' Select the next series if available
        Dim GridControl As ABGridControl = CType(sender, ABGridControl)
        Dim CurrentPage As TabPage = CType(GridControl.Tag, TabPage)
        Dim TabControl As TabControl = CType(CurrentPage.Parent, TabControl)
        ' The "+" page is last, so the limit Count - 2 keeps the move inside the series pages;
        ' e.g. with 3 series plus "+" (4 pages), moving on works from indexes 0 and 1 only.
        If TabControl.SelectedIndex < (TabControl.TabPages.Count - 2) Then
            TabControl.SelectedIndex += 1
            CType(TabControl.SelectedTab.Tag, ABGridControl).MoveFirst()
        End If
    End Sub

    Private Sub GridControl_AddNewSeries(ByVal sender As Object, ByVal e As EventArgs)
        ' Select the last tab of the plot's series
        Dim GridControl As ABGridControl = CType(sender, ABGridControl)
        ' The series' plot decides which tab control is changed.
        If GridControl.Series.Plot.IsPrimaryPlot Then
            PrimarySeriesTabControl.SelectedIndex = (PrimarySeriesTabControl.TabCount - 1)
        Else
            SecondarySeriesTabControl.SelectedIndex = (SecondarySeriesTabControl.TabCount - 1)
        End If
    End Sub

#Region " ABGraph Events "

    Private Sub ABGraph_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABGraph.Enter
        ' Select the highlight row in the grid
        Dim cntl As Object
        ' Turns on row highlighting in every series grid in both tab controls while the graph has
        ' focus; ABGraph_Leave turns it back off.
        For Each tabCntl As TabControl In _SeriesTabControl
            For Each tabPg As TabPage In tabCntl.TabPages
                cntl = tabPg.Tag
                If TypeOf cntl Is ABGridControl Then
                    CType(cntl, ABGridControl).HighlightSelectedRow = True
                End If
            Next
        Next
    End Sub

    Private Sub ABGraph_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABGraph.Leave
        ' Unselect the highlight row in the grid
        Dim cntl As Object
        For Each tabCntl As TabControl In _SeriesTabControl
            For Each tabPg As TabPage In tabCntl.TabPages
                cntl = tabPg.Tag
                If TypeOf cntl Is ABGridControl Then
                    CType(cntl, ABGridControl).HighlightSelectedRow = False
                End If
            Next
        Next
    End Sub

    Private Sub ABGraph_LengthChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABGraph.LengthChanged
        ' The boxes follow the graph only after loading has finished and only when the document
        ' does not override the length; the second box again holds the value times 2.54.
        If _IsInitialized AndAlso MyDocument.LengthOverride = False Then
            txtLength1.Value = ABGraph.BoxLength
            txtLength2.Value = ABGraph.BoxLength * 2.54
        End If
    End Sub

    Private Sub ABGraph_WidthChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABGraph.WidthChanged
        If _IsInitialized AndAlso MyDocument.WidthOverride = False Then
            txtWidth1.Value = ABGraph.BoxWidth
            txtWidth2.Value = ABGraph.BoxWidth * 2.54
        End If
    End Sub

    Private Sub ABGraph_PerimeterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABGraph.PerimeterChanged
        If _IsInitialized Then
            If MyDocument.PerimeterOverride = False Then
                txtPerimeter1.Value = ABGraph.PlotPerimeter
                txtPerimeter2.Value = ABGraph.PlotPerimeter * 2.54
            End If
            ' The perimeter status is refreshed even when the perimeter is overridden and the
            ' boxes are left alone.
            SetPlotPerimeterStatus()
        End If
    End Sub

    Private Sub ABGraph_PickingModeActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABGraph.PickingModeActivated
        ' Requires the MDI parent to be a frmMain.
        CType(Me.MdiParent, frmMain).SetDrawingButtonState(ABGraphControl.Commands.PickingMode)
    End Sub

    Private Sub ABGraph_PointClickActivate(ByVal sender As Object, ByVal e As ABPointEventArgs) Handles ABGraph.PointClickActivate
        Try
            ' Raised for the whole handler and cleared in Finally even if an exception is thrown,
            ' so that tab changes and SetCurrentPoint do not send the selection back to the graph.
            _SuspendPointSelectionChangedEventFlag = True
            Dim gridControl As ABGridControl
            ' Shows the plot tab that owns the clicked point, then finds the grid whose Series is
            ' the point's series; focus returns to the graph only when the series tab had to
            ' change.
            If e.ABPoint.Series.Plot.IsPrimaryPlot Then
                ' Make sure the primary plot tab is selected. then set the series to the active point
                If MainTabControl.SelectedTab IsNot tabPrimaryPlot Then
                    MainTabControl.SelectedTab = tabPrimaryPlot
                End If
                For Each pg As TabPage In PrimarySeriesTabControl.TabPages
                    If TypeOf pg.Tag Is ABGridControl Then
                        gridControl = CType(pg.Tag, ABGridControl)
                        If gridControl.Series Is e.ABPoint.Series Then
                            ' This is the one
                            If PrimarySeriesTabControl.SelectedTab IsNot pg Then
                                PrimarySeriesTabControl.SelectedTab = pg
                                ABGraph.Focus()
                            End If
                            gridControl.SetCurrentPoint(e.ABPoint)
                            Exit For
                        End If
                    End If
                Next
            Else
                ' Make sure the secondary plot tab is selected. then set the series to the active point
                If MainTabControl.SelectedTab IsNot tabSecondaryPlot Then
                    MainTabControl.SelectedTab = tabSecondaryPlot
                End If
                For Each pg As TabPage In SecondarySeriesTabControl.TabPages
                    If TypeOf pg.Tag Is ABGridControl Then
                        gridControl = CType(pg.Tag, ABGridControl)
                        If gridControl.Series Is e.ABPoint.Series Then
                            ' This is the one
                            If SecondarySeriesTabControl.SelectedTab IsNot pg Then
                                SecondarySeriesTabControl.SelectedTab = pg
                                ABGraph.Focus()
                            End If
                            gridControl.SetCurrentPoint(e.ABPoint)
                            Exit For
                        End If
                    End If
                Next
            End If
        Finally
            _SuspendPointSelectionChangedEventFlag = False
        End Try
    End Sub

#End Region

End Class
