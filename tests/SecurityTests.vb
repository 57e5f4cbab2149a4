Imports System.Reflection
Imports Ralrilia.ABVerifier
Imports Ralrilia.Security

Public Class SecurityTests

    ' The tests' own model; the product's IV and key stay in Main.
    Private Shared ReadOnly TestIV() As Byte = {&H5A, &H17, &HC3, &H88, &H2E, &H91, &H4D, &H70}
    Private Shared ReadOnly TestKey() As Byte = {&H3C, &H91, &H5E, &H27, &HA4, &H6B, &HD8, &H1F}

    <Fact>
    Public Sub CheckSerialKeyTellsWhatIsWrongWithAKey()
        Dim model As New DESModel(TestIV, TestKey)
        Dim provider As SecurityProvider = NewProvider(model)
        Dim serialNumber As String = model.CreateSerialNumber(provider.DriveSerialNumber, Date.MinValue)
        Dim otherDrive As String = model.CreateSerialNumber(provider.DriveSerialNumber Xor 1, Date.MinValue)

        Assert.Equal(SecurityProvider.SerialKeyStatus.Success, provider.CheckSerialKey(model.CreateSerialKey(provider.UserName, serialNumber, Today.AddDays(10))))
        Assert.Equal(SecurityProvider.SerialKeyStatus.InvalidSerialKey, provider.CheckSerialKey("0123-4567-89AB"))
        Assert.Equal(SecurityProvider.SerialKeyStatus.InvalidUserName, provider.CheckSerialKey(model.CreateSerialKey("Intruder", serialNumber, Today.AddDays(10))))
        Assert.Equal(SecurityProvider.SerialKeyStatus.InvalidDriveSerialNumber, provider.CheckSerialKey(model.CreateSerialKey(provider.UserName, otherDrive, Today.AddDays(10))))
        Assert.Equal(SecurityProvider.SerialKeyStatus.ExpiredSerialKey, provider.CheckSerialKey(model.CreateSerialKey(provider.UserName, serialNumber, Today.AddDays(-1))))
        Assert.Equal(SecurityProvider.SerialKeyStatus.InvalidExpiredDate, provider.CheckSerialKey(model.CreateSerialKey(provider.UserName, serialNumber, Today.AddDays(provider.MaxNumberOfDays + 1))))
    End Sub

    <Fact>
    Public Sub AddMoreTimeShowsTheSerialNumberAndTakesOnlyAGoodKey()
        Dim model As New DESModel(TestIV, TestKey)
        Dim provider As SecurityProvider = NewProvider(model)
        Dim dialog As New frmAddMoreTime(provider, "AB Verifier")
        Try
            dialog.Show()
            Application.DoEvents()

            ' The serial number to send reads back to this drive.
            Dim serialNumber As String = Member(Of TextBox)(dialog, "txtSerialNumber").Text
            Dim drive As Integer, clientDate As Date, expiredDate As Date
            model.GetSerialNumberInformation(serialNumber, drive, clientDate, expiredDate)
            Assert.Equal(provider.DriveSerialNumber, drive)

            ' A key made with another model is well formed but does not decrypt: a message, and the
            ' dialog stays open without a key.
            Dim otherModel As New DESModel(TestIV, New Byte() {&H61, &HC2, &H0B, &H9D, &H34, &HE5, &H7A, &H16})
            Member(Of TextBox)(dialog, "txtSerialKey").Text = otherModel.CreateSerialKey(provider.UserName, otherModel.CreateSerialNumber(drive, Date.MinValue), Today.AddDays(10))
            Dim message As String = Nothing
            AnswerDialog(Sub(f)
                             message = Member(Of String)(f, "msgbox_text")
                             f.DialogResult = DialogResult.OK
                         End Sub, Sub() Member(Of Button)(dialog, "btnOK").PerformClick())
            Assert.Equal("Your serial key is invalid.", message)
            Assert.True(dialog.Visible)
            Assert.Equal(String.Empty, dialog.SerialKey)

            ' This user's key for the serial number shown closes it with OK.
            Dim key As String = model.CreateSerialKey(provider.UserName, serialNumber, Today.AddDays(10))
            Member(Of TextBox)(dialog, "txtSerialKey").Text = key
            Member(Of Button)(dialog, "btnOK").PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.Equal(key, dialog.SerialKey)
            Assert.False(dialog.Visible)
        Finally
            dialog.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SecurityUtilitiesGiveTheSameUserAndDriveEachTime()
        Dim root As String = IO.Directory.GetDirectoryRoot(IO.Path.GetDirectoryName(GetType(SecurityProvider).Assembly.Location))

        Assert.NotEmpty(SecurityUtilities.GetCurrentUserName())
        Assert.Equal(SecurityUtilities.GetCurrentUserName(), SecurityUtilities.GetCurrentUserName())
        Assert.Equal(SecurityUtilities.GetDriveSerialNumber(root), SecurityUtilities.GetDriveSerialNumber(root))
    End Sub

End Class
