''' <summary>
''' Asks for a new serial key. It shows the user, the current expiry date and the serial number that
''' the user sends to Ralrilia Industries Ltd., and only a key that CheckSerialKey passes closes it
''' with OK.
''' </summary>
Partial Friend NotInheritable Class frmAddMoreTime

#Region " Private Members "

    Private _Provider As SecurityProvider
    Private _SerialKey As String

#End Region

#Region " Construction "

    Friend Sub New(ByVal Provider As SecurityProvider, ByVal AppTitle As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me._Provider = Provider
        Me._SerialKey = String.Empty

        Me.lblInstructions.Text = String.Format("To add more time to {0}, send this serial number to Ralrilia Industries Ltd. and type the serial key you receive.", AppTitle)
        Me.lblUserName.Text = Provider.UserName

        ' 1/1/1900 means there is no expiry date yet. The serial number then carries
        ' Date.MinValue, which CreateSerialNumber writes as today.
        Dim expiredDate As Date = Provider.NextExpiredDate
        If expiredDate = #1/1/1900# Then
            Me.lblExpiredDate.Text = "None"
            expiredDate = Date.MinValue
        Else
            Me.lblExpiredDate.Text = expiredDate.ToShortDateString
        End If
        Me.txtSerialNumber.Text = Provider.SecurityModel.CreateSerialNumber(Provider.DriveSerialNumber, expiredDate)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' The key that passed the check, or an empty string while none has.
    ''' </summary>
    Friend ReadOnly Property SerialKey() As String
        Get
            Return Me._SerialKey
        End Get
    End Property

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Only Success closes the dialog. Any other status shows the message SecurityProvider gives
    ''' for it, and the dialog stays open for another key.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim status As SecurityProvider.SerialKeyStatus
        Try
            status = Me._Provider.CheckSerialKey(Me.txtSerialKey.Text)
        Catch ex As Exception
            ' A key in the right format that was not made with this model does not decrypt to a
            ' user, drive and date.
            status = SecurityProvider.SerialKeyStatus.InvalidSerialKey
        End Try

        Select Case status
            Case SecurityProvider.SerialKeyStatus.Success
                Me._SerialKey = Me.txtSerialKey.Text
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            Case SecurityProvider.SerialKeyStatus.InvalidUserName
                MsgBox("Please log in with your registered user account.", MsgBoxStyle.Critical, "Error")

            Case SecurityProvider.SerialKeyStatus.InvalidDriveSerialNumber
                MsgBox("Your serial key was not generated for current computer.", MsgBoxStyle.Critical, "Error")

            Case SecurityProvider.SerialKeyStatus.ExpiredSerialKey
                MsgBox("Your serial key has been expired.", MsgBoxStyle.Critical, "Error")

            Case Else
                MsgBox("Your serial key is invalid.", MsgBoxStyle.Critical, "Error")

        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
