Friend NotInheritable Class frmSeriesInfo
    Private _Series As ABSeries
    Private _RedrawRequired As Boolean
    Private _NameChanged As Boolean 'Keep a track for sort
    Private _LayerChanged As Boolean 'Keep a track for sort
    Private _LabelChanged As Boolean 'Keep a track for redraw

    Public Sub New(ByVal Series As ABSeries)
        'Initialize
        InitializeComponent()

        'Load the Standard colors
        cboSeriesColor.LoadStandardColors()
        cboLabelColor.LoadStandardColors()

        'Load the layers
        With Me.cboLayers.Items
            .AddRange(New String() {"PLOT", "OBSTRUCTION", "SPA", "STEP", "WATERFALL"})
        End With

        'Load the series types
        With Me.cboSeriesType.Items
            ' The items must be added before SelectedIndex is set below, or setting index 0 or 1
            ' would be out of range.
            .AddRange(New String() {"Pool Series", "Independent Series"})
        End With

        _Series = Series

        With Series
            'Set the Colors
            cboSeriesColor.Value = .SeriesColor
            cboLabelColor.Value = .LabelColor

            'Set the layer
            cboLayers.Text = .SeriesLayer

            'Enable to make changes only if it is enabled
            lblSeriesName.Enabled = .Removable
            ' The name and type can only be edited for removable series.
            txtSeriesName.Enabled = .Removable

            lblSeriesType.Enabled = .Removable
            cboSeriesType.Enabled = .Removable

            'Prevent the LABEL related controls in case of a break series
            lblPrefix.Enabled = Not .IsBreakSeries
            txtPrefix.Enabled = lblPrefix.Enabled

            lblBeginAt.Enabled = lblPrefix.Enabled
            txtBeginAt.Enabled = lblPrefix.Enabled

            ' This must be set before the Checked assignment below, because the CheckedChanged
            ' handler reads Enabled to decide whether the closed option can be used.
            chkDrawLines.Enabled = lblPrefix.Enabled

            lblSeriesColor.Enabled = lblPrefix.Enabled
            cboSeriesColor.Enabled = lblPrefix.Enabled

            lblLabelColor.Enabled = lblPrefix.Enabled
            cboLabelColor.Enabled = lblPrefix.Enabled

            'Set the series type
            If .IsPoolSeries Then
                cboSeriesType.SelectedIndex = 0
            Else
                cboSeriesType.SelectedIndex = 1
            End If

            'set the draw lines flag
            chkDrawLines.Checked = .DrawLines
            chkClosedSeries.Checked = .Closed

            'Initialize with the series name, prefix and starting number information
            txtSeriesName.Text = .SeriesName
            txtPrefix.Text = .Prefix
            ' The Value setter throws if Value lies outside Minimum..Maximum, so the stored number
            ' is clamped first; with Minimum 1 and the default Maximum of 100, 0 loads as 1 and
            ' 250 loads as 100.
            txtBeginAt.Value = Math.Max(Math.Min(txtBeginAt.Maximum, .StartNumber), txtBeginAt.Minimum)
        End With
    End Sub

    Private Sub frmSeriesInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The name is selected so that typing replaces it at once.
        Me.txtSeriesName.SelectAll()
    End Sub

    Private Sub chkDrawLines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDrawLines.CheckedChanged
        ' The closing line only makes sense when points are connected, and it must stay off for
        ' break series, where draw lines is disabled.
        Me.chkClosedSeries.Enabled = Me.chkDrawLines.Enabled AndAlso Me.chkDrawLines.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A name of only spaces is rejected, and the method returns before any change is saved.
        If String.IsNullOrEmpty(txtSeriesName.Text.Trim) Then
            MessageBox.Show("Please give the series name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txtSeriesName.Select()
            Exit Sub
        End If

        If String.IsNullOrEmpty(Me.cboLayers.Text.Trim) Then
            MessageBox.Show("Please select a layer for this series.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.cboLayers.Select()
            Exit Sub
        End If

        With _Series
            'Is the series name changed
            If String.Compare(.SeriesName, txtSeriesName.Text.Trim()) <> 0 Then
                .SeriesName = txtSeriesName.Text.Trim
                _NameChanged = True
            End If

            'Is the layer changed?
            If String.Compare(.SeriesLayer, Me.cboLayers.Text.Trim, True) <> 0 Then
                .SeriesLayer = Me.cboLayers.Text.Trim.ToUpper
                _LayerChanged = True
            End If

            'Is the series type changed?
            If cboSeriesType.Enabled Then
                If .IsPoolSeries AndAlso cboSeriesType.SelectedIndex = 1 Then
                    .IsPoolSeries = False
                    _RedrawRequired = True
                ElseIf Not .IsPoolSeries AndAlso cboSeriesType.SelectedIndex = 0 Then
                    .IsPoolSeries = True
                    _RedrawRequired = True
                End If
            End If

            'PREFIX, NUMBERS and COLOR CHANGES
            'Check to see any of the changes in the prefix, numbers, etc. have changed to re-draw the labels on the board.

            'Is the label prefix changed?
            If String.Compare(.Prefix, txtPrefix.Text.Trim()) <> 0 Then
                .Prefix = txtPrefix.Text.Trim
                _LabelChanged = True
                _RedrawRequired = True
            End If

            'Is the begin number changed
            If .StartNumber <> txtBeginAt.Value Then
                ' CInt cannot overflow here because the control keeps the value within its
                ' Minimum..Maximum range.
                .StartNumber = CInt(txtBeginAt.Value)
                _LabelChanged = True
                _RedrawRequired = True
            End If

            'Is the series color changed
            If .SeriesColor <> cboSeriesColor.Value Then
                .SeriesColor = cboSeriesColor.Value
                _RedrawRequired = True
            End If

            'Is the label color changed
            If .LabelColor <> cboLabelColor.Value Then
                .LabelColor = cboLabelColor.Value
                _RedrawRequired = True
            End If

            'Is the draw lines changed? then we have to redraw the board alone i.e. no need of recalculation and re-sorting
            If .DrawLines <> chkDrawLines.Checked Then
                .DrawLines = chkDrawLines.Checked
                _RedrawRequired = True
            End If

            'Is the linked closed series
            If .Closed <> chkClosedSeries.Checked Then
                .Closed = chkClosedSeries.Checked
                _RedrawRequired = True
            End If
        End With

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#Region " PROPERTIES "

    ReadOnly Property RedrawRequired() As Boolean
        Get
            Return _RedrawRequired
        End Get
    End Property

    ReadOnly Property NameChanged() As Boolean
        Get
            Return _NameChanged
        End Get
    End Property

    ReadOnly Property LayerChanged() As Boolean
        Get
            Return _LayerChanged
        End Get
    End Property

    ReadOnly Property LabelChanged() As Boolean
        Get
            Return _LabelChanged
        End Get
    End Property

#End Region

End Class
