''' <summary>
''' Estimates anchor straps; the form-fit base is two straps per entry in the grid's webbing list.
''' </summary>
Friend NotInheritable Class frmStrapCalculator
    Private _TotalFormFitStraps As Integer

    Public Sub New(ByVal GridEntity As ABGrid)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' The webbing list is filled only when a visible grid is drawn.
        If Not GridEntity.IsWebbingListCalculated Then GridEntity.CalculateWebbingList()
        _TotalFormFitStraps = (GridEntity.WebbingList.Count * 2)

        ' Matches the shaped-pool option, which the designer checks by default.
        txtMainStraps.Text = _TotalFormFitStraps + 8

        CalculateNumberOfStraps()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFormFitPool.CheckedChanged, optShapedPool.CheckedChanged
        If optFormFitPool.Checked Then
            txtMainStraps.Text = _TotalFormFitStraps
        Else
            txtMainStraps.Text = _TotalFormFitStraps + 8
        End If

        CalculateNumberOfStraps()
    End Sub

    Private Sub ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSteps.ValueChanged, txtCutCorners.ValueChanged, txtCutOuts.ValueChanged, _
                                                                                                  txtWaterfall.ValueChanged, txtWaterfallStraps.ValueChanged, txtOther.ValueChanged
        CalculateNumberOfStraps()
    End Sub

    ''' <summary>
    ''' The total ignores this Enabled state and checks txtWaterfall itself, so handler order does
    ''' not matter.
    ''' </summary>
    Private Sub txtWaterfall_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWaterfall.ValueChanged
        ' Disable the number of waterfall straps if no waterfall cutout is specified.
        lblWaterfallStraps.Enabled = (txtWaterfall.Value > 0)
        txtWaterfallStraps.Enabled = lblWaterfallStraps.Enabled
    End Sub

    Private Sub CalculateNumberOfStraps()
        ' Example: 10 webbing entries, shaped pool, one step and two cut corners give 20 + 8 + 6 +
        ' 4 = 38.
        Dim TotalStraps As Integer = _TotalFormFitStraps

        If optShapedPool.Checked = True Then
            ' The main straps on a shape pool (rectangle; grecian; square L, etc.) are eight more
            ' than on a form fit pool.
            TotalStraps = TotalStraps + 8
        End If

        ' Approximately six straps under each step.
        TotalStraps = TotalStraps + (CType(txtSteps.Value * 6, Integer))

        ' Two straps for each shape pool cut corner, four straps for each form fit pool cut corner.
        TotalStraps = TotalStraps + (CType(txtCutCorners.Value * CInt(IIf(optShapedPool.Checked = True, 2, 4)), Integer))

        ' Two straps for each cut out (slide legs; hand rails; etc.)
        TotalStraps = TotalStraps + (CType(txtCutOuts.Value * 2, Integer))

        ' Four straps for each waterfall cutout.
        TotalStraps = TotalStraps + (CType(txtWaterfall.Value * 4, Integer))

        ' Straps that fall into the waterfall area (the back/sides, the coping adjacent to the
        ' waterfall exit point and the riser) double up on the top straps, which are in addition
        ' to the main straps calculation. Therefore subtract these numbers.
        If txtWaterfall.Value > 0 Then
            ' Only subtracted with a waterfall, since the disabled field keeps its last value.
            TotalStraps = TotalStraps - CType(txtWaterfallStraps.Value, Integer)
        End If

        ' Ranges from -100 to 100, so the total can drop below zero.
        TotalStraps = TotalStraps + CType(txtOther.Value, Integer)

        txtResult.Text = TotalStraps
    End Sub
End Class
