Friend NotInheritable Class frmSplashScreen

    ''' <summary>
    ''' True: startup splash without OK or control box, so the caller closes it. False: about box
    ''' closed by OK.
    ''' </summary>
    Friend Sub New(ByVal IsSplashScreen As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If IsSplashScreen = True Then
            Me.StartPosition = FormStartPosition.CenterScreen

            btnOK.Visible = False
        Else
            Me.StartPosition = FormStartPosition.CenterParent

            btnOK.Visible = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
