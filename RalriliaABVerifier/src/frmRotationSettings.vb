' Shows a dialog that edits the saved rotation angle, keeping a slider and a text box in step with
' each other. Both controls start from the stored setting, and the setting is written and saved
' only when OK is pressed, while Cancel closes without touching it.
Imports System.Windows.Forms

Friend NotInheritable Class frmRotationSettings

    Private Sub RotationSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set the slider/tb value to rotation setting value
        sbarRotationSlider.Value = My.Settings.RotationAngle
        txtRotation.Value = My.Settings.RotationAngle

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Takes the text box value because both controls hold the same angle; saving here makes
        ' the change last past this session.
        My.Settings.RotationAngle = txtRotation.Value
        My.Settings.Save()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtRotation_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtRotation.Enter
        ' Selecting everything on entry means typing replaces the whole old angle.
        txtRotation.SelectAll()
    End Sub

    Private Sub txtRotation_ValueChanged(ByVal sender As Object, ByVal e As Ralrilia.Controls.LengthTextBox.ValueChangedEventArgs) Handles txtRotation.ValueChanged
        ' Only manual edits are copied to the slider, so the slider's own write to the text box is
        ' not echoed back.
        If e.Action = Ralrilia.Controls.LengthTextBox.Action.Manual Then
            sbarRotationSlider.Value = e.NewValue
        End If
    End Sub

    Private Sub sbarRotationSlider_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles sbarRotationSlider.ValueChanged
        txtRotation.Value = sbarRotationSlider.Value
    End Sub
End Class
