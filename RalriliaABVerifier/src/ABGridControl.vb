''' <summary>
''' A DataGridView bound to one ABSeries through a BindingSource, showing a frozen read-only label
''' column plus editable columns chosen by the document's unit system. It tracks focus and multi-row
''' selection to raise PointSelectionChanged with the selected points and the entered row's item. It
''' validates and parses typed values (feet and inch limits, rounding to three decimals, zero for
''' blanks) and sounds a warning when an edited row yields an invalid point. Enter and Right wrap to
''' the next row, Left wraps back, and moving past the grid's edges raises GotoPreviousControl or
''' GotoNextControl. _IsInitializing, set during construction and between BeginInit and EndInit,
''' suppresses selection events and custom formatting.
''' </summary>
Friend NotInheritable Class ABGridControl
    Inherits DataGridView

#Region "Constructors"

    Public Sub New(ByVal Series As ABSeries)
        MyBase.New()

        InitializeComponent()

        _Series = Series
        ' -1 means no focused row enter has raised a selection event yet; OnRowLeave checks it to
        ' decide whether an empty-selection event is still owed.
        _LastRowIndex = -1
        _HasFocus = False
        _HighlightSelectedRow = False
        ' Kept True through both Init calls so OnRowEnter, OnRowLeave and OnCellFormatting skip
        ' their work while columns and the data source are being set up.
        _IsInitializing = True

        ' The binding source must be ready first, because InitDataGridControl ends by assigning it
        ' as DataSource and its AllowNew decides whether the grid shows a new row.
        InitBindingSource()
        InitDataGridControl()

        ' Only the initial capacity differs; the list still grows if more rows are selected.
        If Series.IsBreakSeries Then
            _SelectedPointList = New List(Of ABPoint)(4)
        Else
            _SelectedPointList = New List(Of ABPoint)(100)
        End If

        _IsInitializing = False
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Set by OnEnter and cleared by OnLeave; selection events are raised only while it is True,
    ''' and OnCellFormatting restyles selection colors only while it is False.
    ''' </summary>
    Private _HasFocus As Boolean
    Private _LastRowIndex As Integer
    ''' <summary>
    ''' Evaluated once per process from the presence of the Mono.Runtime type; it switches how new
    ''' rows are added in OnUserAddedRow and BeginEdit.
    ''' </summary>
    Private Shared ReadOnly _IsMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    ''' <summary>
    ''' The same instance is cleared and refilled on every row change and handed to
    ''' PointSelectionChanged handlers, so a handler that keeps the reference sees later changes.
    ''' </summary>
    Private _SelectedPointList As List(Of ABPoint)

    Public ReadOnly Property Series() As ABSeries
        Get
            Return (_Series)
        End Get
    End Property
    Private _Series As ABSeries

    Public ReadOnly Property IsInitializing() As Boolean
        Get
            Return (_IsInitializing)
        End Get
    End Property
    Private _IsInitializing As Boolean

    ''' <summary>
    ''' Read only by OnCellFormatting while the grid lacks focus: True paints selected cells yellow
    ''' on green, False makes selection invisible by copying the normal colors.
    ''' </summary>
    Public Property HighlightSelectedRow() As Boolean
        Get
            Return (_HighlightSelectedRow)
        End Get
        Set(ByVal value As Boolean)
            _HighlightSelectedRow = value
        End Set
    End Property
    Private _HighlightSelectedRow As Boolean

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' With AllowNew off, break series get no new row at the bottom, so users can't append points
    ''' to them; the series itself is the list the grid edits.
    ''' </summary>
    Private Sub InitBindingSource()
        'Allow new rows only for non-break series
        BindingSource.AllowNew = Not _Series.IsBreakSeries

        BindingSource.DataSource = _Series
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Can be called again: if columns already exist the data source is detached and the columns
    ''' cleared first, so the columns are rebuilt for the current unit system.
    ''' </summary>
    Public Sub InitDataGridControl()

        DirectCast(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()

        If (Me.Columns.Count > 0) Then
            Me.DataSource = Nothing
            Me.Columns.Clear()
        End If

        ' The copy is changed and then assigned back, so every cell inherits centered,
        ' non-wrapping text unless its column overrides it.
        Dim DefaultCellStyle As New DataGridViewCellStyle(MyBase.DefaultCellStyle)
        DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DefaultCellStyle.WrapMode = DataGridViewTriState.False

        Me.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Only the columns built below appear; automatic generation would add a column for each
        ' bound property of the items.
        Me.AutoGenerateColumns = False
        Me.AllowUserToResizeRows = False
        Me.AllowUserToResizeColumns = False
        Me.RowHeadersVisible = False
        Me.ColumnHeadersVisible = True
        Me.MultiSelect = True
        Me.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        MyBase.DefaultCellStyle = DefaultCellStyle

        ' Column 0 shows each point's label and looks the same whether selected or not;
        ' SetSelectedCellCore and SetCurrentCellAddressCore redirect any attempt to select it to
        ' column 1.
        Dim Column As New DataGridViewTextBoxColumn()
        Column.Frozen = True
        Column.ReadOnly = True
        Column.HeaderText = String.Empty
        Column.DataPropertyName = "Label"
        Column.ValueType = GetType(String)
        Column.Width = 38
        Column.DefaultCellStyle.ForeColor = Color.GreenYellow
        Column.DefaultCellStyle.BackColor = Color.Brown
        Column.DefaultCellStyle.SelectionForeColor = Color.GreenYellow
        Column.DefaultCellStyle.SelectionBackColor = Color.Brown
        Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Feet-inches yields five columns (label, then two per value), the other systems three.
        ' OnCellValidating and ProcessDialogKey treat ColumnCount = 5 as the feet-inches layout,
        ' where indices 1 and 3 are feet and 2 and 4 are inches. A unit system matching no case
        ' adds no columns.
        Select Case (_Series.Plot.Document.UnitSystem)
            Case Main.UnitSystems.Imperial_FeetInches
                Dim ColumnAft As New DataGridViewTextBoxColumn()
                ColumnAft.HeaderText = String.Format("{0} (ft)", _Series.Plot.LabelA)
                ColumnAft.DataPropertyName = "Aft"
                ColumnAft.ValueType = GetType(Double)
                ColumnAft.Width = 60

                Dim ColumnAin As New DataGridViewTextBoxColumn()
                ColumnAin.HeaderText = String.Format("{0} (in)", _Series.Plot.LabelA)
                ColumnAin.DataPropertyName = "Ain"
                ColumnAin.ValueType = GetType(Double)
                ColumnAin.Width = 60

                Dim ColumnBft As New DataGridViewTextBoxColumn()
                ColumnBft.HeaderText = String.Format("{0} (ft)", _Series.Plot.LabelB)
                ColumnBft.DataPropertyName = "Bft"
                ColumnBft.ValueType = GetType(Double)
                ColumnBft.Width = 60

                Dim ColumnBin As New DataGridViewTextBoxColumn()
                ColumnBin.HeaderText = String.Format("{0} (in)", _Series.Plot.LabelB)
                ColumnBin.DataPropertyName = "Bin"
                ColumnBin.ValueType = GetType(Double)
                ColumnBin.Width = 60

                Me.Columns.AddRange(New DataGridViewColumn() {Column, ColumnAft, ColumnAin, ColumnBft, ColumnBin})

            Case Main.UnitSystems.Imperial_InchesOnly
                Dim ColumnA As New DataGridViewTextBoxColumn()
                ColumnA.HeaderText = String.Format("{0} (in)", _Series.Plot.LabelA)
                ColumnA.DataPropertyName = "A"
                ColumnA.ValueType = GetType(Double)
                ColumnA.Width = 120

                Dim ColumnB As New DataGridViewTextBoxColumn()
                ColumnB.HeaderText = String.Format("{0} (in)", _Series.Plot.LabelB)
                ColumnB.DataPropertyName = "B"
                ColumnB.ValueType = GetType(Double)
                ColumnB.Width = 120

                Me.Columns.AddRange(New DataGridViewColumn() {Column, ColumnA, ColumnB})

            Case Main.UnitSystems.Metric
                Dim ColumnA As New DataGridViewTextBoxColumn()
                ColumnA.HeaderText = String.Format("{0} (cm)", _Series.Plot.LabelA)
                ColumnA.DataPropertyName = "Acm"
                ColumnA.ValueType = GetType(Double)
                ColumnA.Width = 120

                Dim ColumnB As New DataGridViewTextBoxColumn()
                ColumnB.HeaderText = String.Format("{0} (cm)", _Series.Plot.LabelB)
                ColumnB.DataPropertyName = "Bcm"
                ColumnB.ValueType = GetType(Double)
                ColumnB.Width = 120

                Me.Columns.AddRange(New DataGridViewColumn() {Column, ColumnA, ColumnB})
        End Select

        ' The DataSource is assigned only after the columns exist, so binding finds each column's
        ' DataPropertyName.
        DirectCast(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

        Me.DataSource = Me.BindingSource
    End Sub

    ''' <summary>
    ''' Only raises the flag; layout is not suspended. Pair it with EndInit.
    ''' </summary>
    Public Sub BeginInit()
        _IsInitializing = True
    End Sub

    ''' <summary>
    ''' Passing True makes the grid re-read every item, so rows reflect changes made to the series
    ''' while the flag was set.
    ''' </summary>
    Public Sub EndInit(ByVal ResetBindings As Boolean)
        _IsInitializing = False

        If (ResetBindings) Then
            Me.BindingSource.ResetBindings(False)
        End If
    End Sub

    Public Sub MoveFirst()
        BindingSource.MoveFirst()
    End Sub

    Public Sub MoveLast()
        BindingSource.MoveLast()
    End Sub

    ''' <summary>
    ''' Points not in the series are ignored; otherwise the binding position moves to the point and
    ''' its row is marked selected.
    ''' </summary>
    Public Sub SetCurrentPoint(ByVal Point As ABPoint)
        If (BindingSource.Contains(Point)) Then
            Dim Idx As Integer = BindingSource.IndexOf(Point)
            BindingSource.Position = Idx
            Me.Rows(Idx).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Re-reads only the current item, for values changed outside the grid; with an empty list
    ''' Current is Nothing and nothing happens.
    ''' </summary>
    Public Sub RefreshCurrentRow()
        If (BindingSource.Current IsNot Nothing) Then
            BindingSource.ResetCurrentItem()
        End If
    End Sub

    Public Sub ResetBindings()
        BindingSource.ResetBindings(False)
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub BindingSource_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles BindingSource.AddingNew
        ' Count is taken before the new item is added, so with prefix "P", StartNumber 1 and three
        ' existing points the new label is "P4".
        e.NewObject = New ABPoint(_Series, String.Format("{0}{1}", _Series.Prefix, BindingSource.Count + _Series.StartNumber))
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        _HasFocus = True
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Clearing the current cell leaves the row while _HasFocus is already False, so OnRowLeave
    ''' raises an empty selection event when focus moves away.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        _HasFocus = False

        Me.ClearSelection()
        Me.CurrentCell = Nothing

        MyBase.OnLeave(e)
    End Sub

    ''' <summary>
    ''' A single selected cell, or several cells within one row, leaves the list empty and the event
    ''' carries just the entered row's item; two or more distinct selected rows fill the list with
    ''' their items in SelectedCells order.
    ''' </summary>
    Protected Overrides Sub OnRowEnter(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If (Not _IsInitializing) Then
            If (_HasFocus) Then
                If (_SelectedPointList.Count > 0) Then
                    _SelectedPointList.Clear()
                End If

                Dim MultipleSelectedCellsCount As Integer = Me.SelectedCells.Count

                If (MultipleSelectedCellsCount > 1) Then
                    ' Collects distinct row indices, so several selected cells in one row count
                    ' once.
                    Dim MultipleSelectedRowIndices As New List(Of Integer)(MultipleSelectedCellsCount)
                    Dim Cell As DataGridViewCell

                    For Each Cell In Me.SelectedCells
                        If (Not MultipleSelectedRowIndices.Contains(Cell.RowIndex)) Then
                            MultipleSelectedRowIndices.Add(Cell.RowIndex)
                        End If
                    Next

                    If (MultipleSelectedRowIndices.Count > 1) Then
                        For Each SelectedRowIndex As Integer In MultipleSelectedRowIndices
                            ' Skips the new row, whose index equals Count and has no item in the
                            ' binding source.
                            If (BindingSource.Count > SelectedRowIndex) Then
                                _SelectedPointList.Add(BindingSource.Item(SelectedRowIndex))
                            End If
                        Next
                    End If
                End If

                RaiseEvent PointSelectionChanged(Me, New ABPointListEventArgs(_SelectedPointList, Me.Rows(e.RowIndex).DataBoundItem))
                ' Remembered so OnRowLeave knows a selection was announced and must be withdrawn
                ' once focus is gone.
                _LastRowIndex = e.RowIndex
            End If
        End If

        MyBase.OnRowEnter(e)
    End Sub

    Protected Overrides Sub OnRowLeave(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If (Not _IsInitializing) Then
            ' Fires only after focus is lost, and only once: resetting _LastRowIndex to -1 blocks
            ' further events until a focused row enter sets it again.
            If (Not _HasFocus AndAlso _LastRowIndex <> -1) Then
                _SelectedPointList.Clear()
                RaiseEvent PointSelectionChanged(Me, New ABPointListEventArgs(_SelectedPointList, Nothing))
                _LastRowIndex = -1
            End If
        End If

        MyBase.OnRowLeave(e)
    End Sub

    ''' <summary>
    ''' Runs before a dirty row commits. The sound is a warning only; e.Cancel is never set, so the
    ''' invalid point stays. Rows where A or B is not greater than zero are not reported.
    ''' </summary>
    Protected Overrides Sub OnRowValidating(ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        If (Me.IsCurrentRowDirty AndAlso e.RowIndex >= 0) Then
            Dim Point As ABPoint = Me.Rows.Item(e.RowIndex).DataBoundItem

            If (Point.A > 0 AndAlso Point.B > 0 AndAlso Not Point.IsValid) Then
                If (String.IsNullOrEmpty(My.Settings.InvalidPointSoundFile)) Then
                    System.Media.SystemSounds.Beep.Play()
                Else
                    Try
                        ' A relative path is resolved against the current directory; if playback
                        ' throws, the setting is cleared so later invalid rows just beep.
                        My.Computer.Audio.Play(System.IO.Path.GetFullPath(My.Settings.InvalidPointSoundFile), AudioPlayMode.Background)
                    Catch
                        My.Settings.InvalidPointSoundFile = String.Empty
                        System.Media.SystemSounds.Beep.Play()
                    End Try
                End If
            End If
        End If

        MyBase.OnRowValidating(e)
    End Sub

    Protected Overrides Sub OnCellValidating(ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        ' Applies only to non-empty text being edited in the five-column layout. Feet columns
        ' refuse "." unless AllowDecimalFeet is set; inch columns refuse parsed values of 12 or
        ' more, so "11.9" passes and "12" is refused. Cancelling keeps the cell in edit mode.
        If (Me.IsCurrentCellInEditMode AndAlso Not String.IsNullOrEmpty(e.FormattedValue)) Then
            If (Me.ColumnCount = 5) Then
                If (e.ColumnIndex = 1 OrElse e.ColumnIndex = 3) Then
                    If (Not My.Settings.AllowDecimalFeet) Then
                        If (CStr(e.FormattedValue).Contains(".")) Then
                            System.Media.SystemSounds.Beep.Play()
                            MessageBox.Show("This column doesn't allow to enter decimal value.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            e.Cancel = True
                        End If
                    End If
                ElseIf (e.ColumnIndex = 2 OrElse e.ColumnIndex = 4) Then
                    Dim InchesValue As Double

                    If (Double.TryParse(CStr(e.FormattedValue), InchesValue) AndAlso InchesValue >= 12) Then
                        System.Media.SystemSounds.Beep.Play()
                        MessageBox.Show("This column doesn't allow to enter a value greater than 12 inches.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Cancel = True
                    End If
                End If
            End If
        End If

        MyBase.OnCellValidating(e)
    End Sub

    Protected Overrides Sub OnCellFormatting(ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        'Had to add this weird code to prevent erratic behavior from the grid when initializing
        'If I don't do this, the scroll position will somehow be reset to 0 while adding new rows
        'Only happens while adding new rows on the fly, not when reloading the grid from a file or anything
        If (Not _IsInitializing) Then
            ' Skips the label column and the new row, whose index equals Count.
            If (e.ColumnIndex >= 1 AndAlso e.RowIndex <= (BindingSource.Count - 1)) Then
                Dim Point As ABPoint = BindingSource.Item(e.RowIndex)

                ' Unlike OnRowValidating, this checks for nonzero rather than positive values, so
                ' a row is shaded as soon as both values are nonzero and the point is invalid; a
                ' row with either value still 0 keeps its normal color.
                If (Not Point.IsValid AndAlso Point.A <> 0 AndAlso Point.B <> 0) Then
                    e.CellStyle.BackColor = Color.SlateGray
                End If

                ' Without focus, selected cells are either highlighted or made to look unselected,
                ' depending on HighlightSelectedRow.
                If (Not _HasFocus) Then
                    If (_HighlightSelectedRow) Then
                        e.CellStyle.SelectionForeColor = Color.Yellow
                        e.CellStyle.SelectionBackColor = Color.Green
                    Else
                        e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
                        e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                    End If
                End If
            End If
        End If

        MyBase.OnCellFormatting(e)
    End Sub

    Protected Overrides Sub OnCellParsing(ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs)
        ' Blank text or a lone "." becomes 0.0; other text is rounded to three decimals with
        ' midpoints away from zero, so "1.23456" becomes 1.235. If no rounding was needed,
        ' ParsingApplied stays False and the grid's own parsing converts the text. Unconvertible
        ' text becomes 0.0 instead of reaching the grid as a data error.
        If (e.ColumnIndex > 0) Then
            If (String.IsNullOrEmpty(e.Value) OrElse String.Compare(e.Value, ".") = 0) Then
                e.Value = 0.0
                e.ParsingApplied = True
            Else
                Try
                    Dim Val As Double = CDbl(e.Value)
                    Dim Res As Double = System.Math.Round(Val, 3, MidpointRounding.AwayFromZero)

                    If (Val <> Res) Then
                        e.Value = Res
                        e.ParsingApplied = True
                    End If
                Catch Ex As Exception
                    e.Value = 0.0
                    e.ParsingApplied = True
                End Try
            End If
        End If

        MyBase.OnCellParsing(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Zeroes every selected value cell, never labels, between the document's BeginInit and
        ' EndInit; Finally makes EndInit(True) run even if a cell assignment throws.
        ' ProcessDataGridViewKey swallows the Delete key press, so rows themselves are not
        ' deleted.
        If (e.KeyCode = Keys.Delete) Then
            Try
                _Series.Plot.Document.BeginInit()

                Dim Cell As DataGridViewCell

                For Each Cell In Me.SelectedCells
                    If (Cell.ColumnIndex > 0) Then
                        Cell.Value = 0.0
                    End If
                Next
            Finally
                _Series.Plot.Document.EndInit(True)
            End Try
        End If

        MyBase.OnKeyUp(e)
    End Sub

    Protected Overrides Sub OnUserAddedRow(ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)
        ' Mono's grid adds the new row's item here as soon as the current cell enters the new row,
        ' and then throws on the next EndEdit; on Mono the item is added in BeginEdit instead.
        If (Not _IsMono) Then
            MyBase.OnUserAddedRow(e)
        End If
    End Sub

    Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
        ' On Mono, editing in the new row first adds its point, then edits the same column of
        ' the row that now holds it.
        If (_IsMono AndAlso Me.CurrentRow IsNot Nothing AndAlso Me.CurrentRow.IsNewRow) Then
            Dim ColumnIndex As Integer = Me.CurrentCell.ColumnIndex
            BindingSource.AddNew()
            ' After AddNew the new point occupies the row just above the new row, hence
            ' NewRowIndex - 1.
            Me.CurrentCell = Me.Rows(Me.NewRowIndex - 1).Cells(ColumnIndex)
        End If

        Return (MyBase.BeginEdit(selectAll))
    End Function

    Protected Overrides Sub SetSelectedCellCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal selected As Boolean)
        'Prevent this control from selecting the marker column
        If (columnIndex = 0 AndAlso selected) Then
            columnIndex = 1
        End If

        MyBase.SetSelectedCellCore(columnIndex, rowIndex, selected)
    End Sub

    Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
        'Prevent this control from selecting the marker column
        If (columnIndex = 0) Then
            columnIndex = 1
        End If

        Return (MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick))
    End Function

#End Region

#Region "Events"

    Public Event PointSelectionChanged(ByVal sender As Object, ByVal e As ABPointListEventArgs)
    Public Event GotoPreviousControl(ByVal sender As Object, ByVal e As EventArgs)
    Public Event GotoNextControl(ByVal sender As Object, ByVal e As EventArgs)
    Public Event AddNewSeries(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "EditorControl Overrides"

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Keys not matched by a case return True without reaching the base class. Digits and the
        ' decimal key with no current cell jump to row 0, column 1 so typing starts there.
        Select Case (keyData And Keys.KeyCode)
            Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                If (Me.Focused AndAlso Me.CurrentCell Is Nothing) Then
                    Me.CurrentCell = Me.Rows.Item(0).Cells(1)
                End If

                Return (MyBase.ProcessDialogKey(keyData))

            Case Keys.Enter
                ' Enter moves like Right, wrapping at the row end, rather than down.
                Return (Me.ProcessRightKey(keyData))

            Case Keys.Decimal, Keys.OemPeriod
                If (Me.Focused AndAlso Me.CurrentCell Is Nothing) Then
                    Me.CurrentCell = Me.Rows.Item(0).Cells(1)
                End If

                If (Me.CurrentCell IsNot Nothing) Then
                    ' Five-column layout outside the inch columns means a feet column: "." is
                    ' allowed only with AllowDecimalFeet and only once. Every other value column
                    ' allows one decimal point; with no current cell the key just beeps.
                    If (Me.ColumnCount = 5 AndAlso Me.CurrentCell.ColumnIndex <> 2 AndAlso Me.CurrentCell.ColumnIndex <> 4) Then
                        If (My.Settings.AllowDecimalFeet) Then
                            If (Me.CurrentCell.IsInEditMode AndAlso CStr(Me.CurrentCell.EditedFormattedValue).Contains(".")) Then
                                'Discard the input if it already contains a decimal point
                                System.Media.SystemSounds.Beep.Play()
                                Return (True)
                            End If

                            Return (MyBase.ProcessDialogKey(keyData))
                        Else
                            System.Media.SystemSounds.Beep.Play()
                            Return (True)
                        End If
                    Else
                        If (Me.CurrentCell.IsInEditMode AndAlso CStr(Me.CurrentCell.EditedFormattedValue).Contains(".")) Then
                            'Discard the input if it already contains a decimal point
                            System.Media.SystemSounds.Beep.Play()
                            Return (True)
                        End If

                        Return (MyBase.ProcessDialogKey(keyData))
                    End If
                Else
                    System.Media.SystemSounds.Beep.Play()
                    Return (True)
                End If

            Case Keys.Insert
                ' The grid only raises the event; adding the series is left to its handlers.
                RaiseEvent AddNewSeries(Me, EventArgs.Empty)
                Return (True)

            ' These keys keep the grid's standard processing.
            Case Keys.Back, Keys.Delete, Keys.Escape, Keys.F4, Keys.Tab
                Return (MyBase.ProcessDialogKey(keyData))
        End Select

        Return (True)
    End Function

    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        MyBase.IsInputKey(e.KeyCode)

        ' Enter and Right both go through ProcessRightKey and Left through ProcessLeftKey, so
        ' horizontal moves wrap between rows.
        If (e.KeyCode = Keys.Enter) Then
            Return (Me.ProcessRightKey(e.KeyData))
        ElseIf (e.KeyCode = Keys.Right) Then
            Return (Me.ProcessRightKey(e.KeyData))
        ElseIf (e.KeyCode = Keys.Left) Then
            Return (Me.ProcessLeftKey(e.KeyData))
        ElseIf (e.KeyCode = Keys.Up) Then
            ' Up on the first row hands focus back through GotoPreviousControl instead of doing
            ' nothing.
            If (Me.CurrentRow IsNot Nothing AndAlso Me.CurrentRow.Index = 0) Then
                RaiseEvent GotoPreviousControl(Me, EventArgs.Empty)
                Return (True)
            Else
                Return (MyBase.ProcessDataGridViewKey(e))
            End If
        ElseIf (e.KeyCode = Keys.Down) Then
            ' On the last row the key is always consumed; GotoNextControl is raised when that row
            ' is the new row or new rows aren't allowed.
            If (Me.CurrentRow IsNot Nothing AndAlso Me.CurrentRow.Index = (Me.RowCount - 1)) Then
                If (Me.CurrentRow.IsNewRow OrElse Not Me.BindingSource.AllowNew) Then
                    RaiseEvent GotoNextControl(Me, EventArgs.Empty)
                End If

                Return (True)
            Else
                Return (MyBase.ProcessDataGridViewKey(e))
            End If
        ElseIf (e.KeyCode = Keys.Delete) Then
            ' Swallowed so the grid doesn't delete rows; OnKeyUp zeroes the selected values
            ' instead.
            Return (True)
        End If

        Return (MyBase.ProcessDataGridViewKey(e))
    End Function

    ''' <summary>
    ''' In the last column, moves to column 1 of the next row, so in five columns cell (2,4) goes to
    ''' (3,1). On the final row, when new rows are off or this is the new row, it raises
    ''' GotoNextControl instead. Other columns use the base move. Any exception is swallowed and the
    ''' key is reported as handled.
    ''' </summary>
    Protected Function ProcessRightKey(ByVal keyData As Keys) As Boolean
        Try
            If (Me.CurrentCell IsNot Nothing) Then
                Dim RowIndex As Integer = Me.CurrentCell.RowIndex
                Dim ColumnIndex As Integer = Me.CurrentCell.ColumnIndex
                Dim NewCellRow As Integer

                Select Case (ColumnIndex)
                    Case Me.ColumnCount - 1
                        If (RowIndex < (Me.RowCount - 1)) Then
                            NewCellRow = RowIndex + 1
                        Else
                            'End of the list already reached. If AllowNew is disabled or the current row
                            'is the new row, move to the next control instead.
                            If (Not Me.BindingSource.AllowNew OrElse Me.CurrentRow.IsNewRow) Then
                                RaiseEvent GotoNextControl(Me, EventArgs.Empty)
                                Return (True)
                            End If
                        End If

                        Me.CurrentCell = Me.Rows(NewCellRow).Cells(1)
                        ' Raises SelectionChanged directly after the jump, so its handlers also
                        ' run for this move.
                        MyBase.OnSelectionChanged(EventArgs.Empty)

                        Return (True)

                    Case Else
                        Return (MyBase.ProcessRightKey(keyData))
                End Select
            End If

            Return (True)
        Catch
            Return (True)
        End Try
    End Function

    ''' <summary>
    ''' In column 1, moves to the last column of the previous row; on row 0 it raises
    ''' GotoPreviousControl. Other columns use the base move, and exceptions are swallowed as
    ''' handled.
    ''' </summary>
    Protected Function ProcessLeftKey(ByVal keyData As Keys) As Boolean
        Try
            If (Me.CurrentCell IsNot Nothing) Then
                Dim RowIndex As Integer = Me.CurrentCell.RowIndex
                Dim ColumnIndex As Integer = Me.CurrentCell.ColumnIndex

                Select Case (ColumnIndex)
                    Case 1
                        If (RowIndex = 0) Then
                            RaiseEvent GotoPreviousControl(Me, EventArgs.Empty)
                            Return (True)
                        End If

                        Me.CurrentCell = Me.Rows(RowIndex - 1).Cells(Me.ColumnCount - 1)
                        MyBase.OnSelectionChanged(EventArgs.Empty)

                        Return (True)

                    Case Else
                        Return (MyBase.ProcessLeftKey(keyData))
                End Select
            End If

            Return (True)
        Catch
            Return (True)
        End Try
    End Function

#End Region

End Class
