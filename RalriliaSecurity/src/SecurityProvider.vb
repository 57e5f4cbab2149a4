' Enforces a serial key that is bound to the current user and machine. It keeps one row per
' program and user in a password-protected OLE DB database in the user's application data folder.
' The constructor can limit execution to one fixed network domain, records the drive serial number
' and the calling assembly's GUID as the program id, and makes sure a database file is in place.
' CheckSerialKey() is the entry point: ReadDbInformation loads the row, validates the stored key
' through CheckSerialKey(String) and raises the usage counters. The resulting status then becomes
' an error box, a dialog asking for a new key, or an expiry reminder. AddNewUser, UpdateSerialKey
' and SetSerialKeyNull write key changes back to the same row.
Imports System.IO
Imports System.Security
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Friend NotInheritable Class SecurityProvider

#Region " Inner Types "

    ''' <summary>
    ''' Statuses produced by ReadDbInformation and CheckSerialKey(String); CheckSerialKey() maps
    ''' each one to an error message, a prompt for a new key, or success.
    ''' </summary>
    Friend Enum SerialKeyStatus As Integer
        Success
        Fail
        UserNotFound
        FileNotFound
        InvalidSystemDate
        InvalidUserName
        InvalidDriveSerialNumber
        InvalidExpiredDate
        InvalidSerialKey
        EmptySerialKey
        ExpiredSerialKey
        FinalExpiredSerialKey
    End Enum

#End Region

#Region " Private Members "

    Private _AppTitle As String
    Private _ErrorMessage As String

    ' Information for access database.
    Private _DbProgramId As String
    Private _DbUserName As String
    Private _DbFileName As String
    Private _DbPassword As String
    Private _ConnectionString As String

    ' Information for serial key.
    Private _SecurityModel As IQuadaNixModel
    ''' <summary>
    ''' Total successful checks for this program and user, as read from the database before the
    ''' current run adds one; the increment goes only to the database.
    ''' </summary>
    Private _UsageCounter As Integer
    ''' <summary>
    ''' Successful checks since the key was last replaced; UpdateSerialKey resets it to zero while
    ''' the total counter keeps running.
    ''' </summary>
    Private _UsageCounterSinceLastUpdate As Integer
    ''' <summary>
    ''' Holds the previous run's activity time, because ReadDbInformation writes Now to the database
    ''' but not to this field; the Success branch relies on this to remind at most once per day.
    ''' </summary>
    Private _LastActivityDate As Date
    Private _LastUpdateSerialKey As Date
    ''' <summary>
    ''' Serial number of the drive that holds the application directory; a key is accepted only if
    ''' the number embedded in it matches this one.
    ''' </summary>
    Private _DriveSerialNumber As Integer

    ' The next expired date found in serial key which is used for comparison.
    Private _NextExpiredDate As Date
    ''' <summary>
    ''' Upper limit, in days from today, for a key's expiry date; a later date yields
    ''' InvalidExpiredDate.
    ''' </summary>
    Private _MaxNumberOfDays As Integer
    ''' <summary>
    ''' Reminder window in days before expiry; a negative value, such as the default -1, turns the
    ''' reminder off.
    ''' </summary>
    Private _DaysToShowRemindBox As Integer

    ' End date of the program.
    Private _FinalDate As Date

    ' This program is from Ralrilia Ind. Ltd.
    Private _RalriliaDomainOnly As Boolean

#End Region

#Region " Construction "

    ''' <summary>
    ''' Passes the assembly that calls this constructor, so the program id comes from the
    ''' application's own GUID rather than this class's assembly; "default" selects the built-in
    ''' database password.
    ''' </summary>
    Friend Sub New(ByVal SecurityModel As IQuadaNixModel, ByVal RalriliaDomainOnly As Boolean)
        Me.New(SecurityModel, System.Reflection.Assembly.GetCallingAssembly, SecurityUtilities.GetCurrentUserName, "RALRILIA.KEY", "default", RalriliaDomainOnly)
    End Sub

    Private Sub New(ByVal SecurityModel As IQuadaNixModel, ByVal Assembly As Assembly, ByVal DbUserName As String, ByVal DbFileName As String, ByVal DbPassword As String, ByVal RalriliaDomainOnly As Boolean)
        ' Every argument check runs before any field is set, so a rejected construction leaves no
        ' partial state.
        If SecurityModel Is Nothing Then
            Throw New System.NullReferenceException("SecurityModel")
        End If
        If DbUserName Is Nothing OrElse DbUserName.Length = 0 Then
            Throw New System.NullReferenceException("DbUserName")
        End If
        If DbFileName Is Nothing OrElse DbFileName.Length = 0 Then
            Throw New System.NullReferenceException("DbFileName")
        End If

        ' If the machine has joined a workgroup or domain, that name must match the fixed name,
        ' compared case-insensitively; otherwise the current user's domain is compared. A mismatch
        ' throws SecurityException.
        If RalriliaDomainOnly Then
            Dim network As NetworkInformation = NetworkInformation.LocalComputer()

            If network.Status = NetworkInformation.JoinStatus.Workgroup OrElse network.Status = NetworkInformation.JoinStatus.Domain Then
                If String.Compare(network.DomainName, "EVLARO", True) <> 0 Then
                    Throw New SecurityException("This computer program is owned by Ralrilia Industries Ltd." & vbCrLf & _
                                                "and therefore can be only run in the Ralrilia system.")
                End If
            Else
                If String.Compare(SecurityUtilities.GetCurrentUserDomain, "EVLARO", True) <> 0 Then
                    Throw New SecurityException("This computer program is owned by Ralrilia Industries Ltd." & vbCrLf & _
                                                "and therefore can be only run in the Ralrilia system.")
                End If
            End If
        End If

        Me._SecurityModel = SecurityModel
        Me._DbUserName = DbUserName

        Me._RalriliaDomainOnly = RalriliaDomainOnly
        Me._ErrorMessage = String.Empty
        Me._FinalDate = Date.MaxValue
        ' Defaults: no final date limit, keys may expire at most 30 days ahead, and the reminder
        ' is off.
        Me._MaxNumberOfDays = 30
        Me._DaysToShowRemindBox = -1

        ' The drive is taken from the root of the application directory, so moving the program to
        ' another drive changes the number that keys must match.
        Me._DriveSerialNumber = SecurityUtilities.GetDriveSerialNumber(IO.Directory.GetDirectoryRoot(My.Application.Info.DirectoryPath))

        ' The calling assembly must carry a GuidAttribute; without one attributeObj is Nothing and
        ' reading its Value throws.
        Dim attributeObj As GuidAttribute = CType(GuidAttribute.GetCustomAttribute(Assembly, GetType(GuidAttribute)), GuidAttribute)

        ' ProgramId is calculated as the guid of the assembly.
        Me._DbProgramId = attributeObj.Value

        ' The per-user copy is seeded from the application directory first, then from a folder
        ' under Program Files; if neither file exists nothing is copied, and ReadDbInformation
        ' later reports FileNotFound.
        Me._DbFileName = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Ralrilia Industries Ltd."), DbFileName)
        If File.Exists(Me._DbFileName) = False Then
            If Directory.Exists(Path.GetDirectoryName(Me._DbFileName)) = False Then
                Directory.CreateDirectory(Path.GetDirectoryName(Me._DbFileName))
            End If

            Dim SourceDbFileName As String = Path.Combine(My.Application.Info.DirectoryPath, DbFileName)
            If File.Exists(SourceDbFileName) Then
                File.Copy(SourceDbFileName, Me._DbFileName)

            Else
                Dim existingFilename As String = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "Ralrilia"), DbFileName)

                If File.Exists(existingFilename) Then
                    File.Copy(existingFilename, Me._DbFileName)
                End If
            End If
        End If

        ' An empty password gives a connection string without a password part; "default", in any
        ' letter case, maps to the built-in password; any other value is used as given.
        If String.IsNullOrEmpty(DbPassword) Then
            Me._DbPassword = String.Empty
            Me._ConnectionString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}", Me._DbFileName)
        Else
            If String.Compare(DbPassword, "default", True) = 0 Then
                Me._DbPassword = "YOUR_DATABASE_PASSWORD"
            Else
                Me._DbPassword = DbPassword
            End If
            Me._ConnectionString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Jet OLEDB:Database Password={1}", Me._DbFileName, Me._DbPassword)
        End If
    End Sub

#End Region

#Region " Properties "

    Friend ReadOnly Property DriveSerialNumber() As Integer
        Get
            Return Me._DriveSerialNumber
        End Get
    End Property

    Friend WriteOnly Property ApplicationTitle() As String
        Set(ByVal value As String)
            Me._AppTitle = value
        End Set
    End Property

    Friend ReadOnly Property SecurityModel() As IQuadaNixModel
        Get
            Return Me._SecurityModel
        End Get
    End Property

    Friend ReadOnly Property ProgramId() As String
        Get
            Return Me._DbProgramId
        End Get
    End Property

    Friend ReadOnly Property UserName() As String
        Get
            Return Me._DbUserName
        End Get
    End Property

    Friend ReadOnly Property LastActivityDate() As Date
        Get
            Return Me._LastActivityDate
        End Get
    End Property

    Friend ReadOnly Property UsageCounter() As Integer
        Get
            Return Me._UsageCounter
        End Get
    End Property

    Friend ReadOnly Property NextExpiredDate() As Date
        Get
            ' MinValue means no key has been parsed yet, for example after UserNotFound or
            ' EmptySerialKey, so callers see 1/1/1900 instead.
            If Me._NextExpiredDate = Date.MinValue Then
                Return #1/1/1900#
            Else
                Return Me._NextExpiredDate
            End If
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return Me._ErrorMessage
        End Get
    End Property

    Friend Property FinalDate() As Date
        Get
            Return Me._FinalDate
        End Get
        Set(ByVal value As Date)
            Me._FinalDate = value
        End Set
    End Property

    Friend Property MaxNumberOfDays() As Integer
        Get
            Return Me._MaxNumberOfDays
        End Get
        Set(ByVal value As Integer)
            Me._MaxNumberOfDays = value
        End Set
    End Property

    Friend Property DaysToShowRemindBox() As Integer
        Get
            Return Me._DaysToShowRemindBox
        End Get
        Set(ByVal value As Integer)
            Me._DaysToShowRemindBox = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns True only when the program may continue: a valid key, or a new key accepted through
    ''' the dialog. Exceptions thrown inside the Select are shown by the Catch blocks below.
    ''' </summary>
    Friend Function CheckSerialKey() As Boolean
        Try
            Dim result As SerialKeyStatus = Me.ReadDbInformation()

            Select Case result
                Case SerialKeyStatus.FileNotFound
                    Throw New FileNotFoundException(Me._DbFileName)

                Case SerialKeyStatus.Fail
                    Throw New InvalidDataException(Me._ErrorMessage)

                ' When the instance is not domain-only, this case does nothing, so the Select ends
                ' without a return and the function falls through to the final Return False.
                Case SerialKeyStatus.InvalidSystemDate
                    If Me._RalriliaDomainOnly Then
                        Throw New Exception("Your system date is invalid. Please adjust the date and run the program again.")
                    End If

                Case SerialKeyStatus.InvalidUserName
                    Throw New Exception("Please log in with your registered user account.")

                Case SerialKeyStatus.InvalidDriveSerialNumber
                    Throw New Exception("Your serial key was not generated for current computer.")

                Case SerialKeyStatus.InvalidExpiredDate, _
                     SerialKeyStatus.InvalidSerialKey
                    Throw New Exception("Your serial key is invalid.")

                Case SerialKeyStatus.FinalExpiredSerialKey
                    Throw New Exception("The program has been disabled. Please contact Ralrilia Industries Ltd. for the renewal.")

                ' No row exists yet for this program and user, so the key from the dialog is
                ' stored with an INSERT rather than an UPDATE; cancelling returns False.
                Case SerialKeyStatus.UserNotFound
                    ' Enter an add serial key if the serial key given is valid.
                    Dim addMoreForm As New frmAddMoreTime(Me, Me._AppTitle)
                    If addMoreForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Add a new user in database.
                        Me.AddNewUser(addMoreForm.SerialKey)
                        Return True
                    End If
                    Return False

                ' The row exists but its key is null or empty, for instance after
                ' SetSerialKeyNull, so the new key replaces it in that row.
                Case SerialKeyStatus.EmptySerialKey
                    ' Enter an add serial key if the serial key given is valid.
                    Dim addMoreForm As New frmAddMoreTime(Me, Me._AppTitle)
                    If addMoreForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' Update SerialKey in database.
                        Me.UpdateSerialKey(addMoreForm.SerialKey)
                        Return True
                    End If
                    Return False

                ' Opens the dialog only if the user agrees to add time; declining or cancelling
                ' returns False.
                Case SerialKeyStatus.ExpiredSerialKey
                    If MsgBox("Your serial key has been expired. Do you want to add more time?", _
                               MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, _
                               "Expired Key") = MsgBoxResult.Yes Then
                        ' Enter an add serial key if the serial key given is valid.
                        Dim addMoreForm As New frmAddMoreTime(Me, Me._AppTitle)
                        If addMoreForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Me.UpdateSerialKey(addMoreForm.SerialKey)
                            Return True
                        End If
                        Return False
                    End If
                    Return False

                ' Example: expiry is today+3 and DaysToShowRemindBox is 5; remainingDays is 3,
                ' which is at most 5, so the box reads "expired in 3 days". The result is True
                ' whether or not time is added.
                Case SerialKeyStatus.Success
                    If Me._DaysToShowRemindBox >= 0 Then
                        ' _LastActivityDate still holds the previous run's time, so the reminder
                        ' shows only on the first run of each day.
                        If (_LastActivityDate.Date <> Today) Then
                            Dim remainingDays As Integer = Me._NextExpiredDate.Subtract(Today).Days
                            If remainingDays <= Me._DaysToShowRemindBox Then

                                Dim Title As String = String.Empty
                                If remainingDays = 0 Then
                                    Title = "This program will be expired today. Do you want to add more time?"
                                ElseIf remainingDays = 1 Then
                                    Title = "This program will be expired tomorrow. Do you want to add more time?"
                                Else
                                    Title = String.Format("This program will be expired in {0} days. Do you want to add more time?", remainingDays)
                                End If

                                If MsgBox(Title, _
                                          MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, _
                                          "Add More Time") = MsgBoxResult.Yes Then

                                    ' Enter an add serial key if the serial key given is valid.
                                    Dim addMoreForm As New frmAddMoreTime(Me, Me._AppTitle)
                                    If addMoreForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                        Me.UpdateSerialKey(addMoreForm.SerialKey)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    Return True
            End Select
        Catch exFileNotFound As FileNotFoundException
            MsgBox(exFileNotFound.Message & " not found.", MsgBoxStyle.Critical, "Error")
            Return False

        Catch exInvalidData As InvalidDataException
            MsgBox(exInvalidData.Message, MsgBoxStyle.Critical, "Error")
            Return False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.SetSerialKeyNull()
            Return False

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Checks a key against this user and machine in a fixed order, so the first failing rule
    ''' decides the status. The expiry date is left in _NextExpiredDate for the reminder and for the
    ''' NextExpiredDate property.
    ''' </summary>
    Friend Function CheckSerialKey(ByVal SerialKey As String) As SerialKeyStatus
        If Not _SecurityModel.IsValidSerialKey(SerialKey) Then
            Return SerialKeyStatus.InvalidSerialKey
        End If

        Dim serialNumber As Integer
        Dim _userName As String = String.Empty

        ' Extract the user name, drive serial number and expiry date from the serial key.
        _SecurityModel.GetSerialKeyInformation(SerialKey, _userName, serialNumber, Me._NextExpiredDate)


        ' The user name comparison is delegated to the security model, so its rules, such as
        ' letter case, are set there.
        If Not _SecurityModel.CompareUserName(Me._DbUserName, _userName) Then
            Return SerialKeyStatus.InvalidUserName
        End If

        ' Check hard disk serial number.
        If serialNumber <> Me._DriveSerialNumber Then
            Return SerialKeyStatus.InvalidDriveSerialNumber
        End If

        ' Has the key expired?
        If Me._NextExpiredDate < Today Then
            Return SerialKeyStatus.ExpiredSerialKey
        End If

        ' With MaxNumberOfDays at 30, an expiry of today+31 gives 31 > 30 and InvalidExpiredDate,
        ' while today+30 is accepted.
        If Me._NextExpiredDate.Subtract(Today).Days > Me._MaxNumberOfDays Then
            Return SerialKeyStatus.InvalidExpiredDate
        End If

        Return SerialKeyStatus.Success
    End Function

#End Region

#Region " Database Method "

    ''' <summary>
    ''' Loads the single row for this program id and user and returns its status. Only on Success
    ''' does it write the new activity time and counters back.
    ''' </summary>
    Private Function ReadDbInformation() As SerialKeyStatus
        Try
            Dim dbInfo As New FileInfo(Me._DbFileName)
            If Not dbInfo.Exists Then
                Return SerialKeyStatus.FileNotFound
            End If

            ' A file written later than the current clock means the system date was moved back.
            If dbInfo.LastWriteTime > Now Then
                Return SerialKeyStatus.InvalidSystemDate
            End If

            Dim conntection As New OleDbConnection(Me._ConnectionString)
            Try
                conntection.Open()

                ' The ? placeholders are positional, so the parameters must be added in the same
                ' order as they appear in the SQL; their names do not matter.
                Dim command As New OleDbCommand("SELECT `ProgramId`,`UserId`,`SerialKey`,`LastActivityDate`,`LastUpdateSerialKey`,`UsageCounterSinceLastUpdate`,`UsageCounter` FROM `tblSecurity` WHERE ((`ProgramId`=?) AND (`UserId`=?))", conntection)
                command.Parameters.Add("ProgramId", OleDbType.VarWChar, 50).Value = Me._DbProgramId
                command.Parameters.Add("UserId", OleDbType.VarWChar, 20).Value = Me._DbUserName

                ' SingleRow reads at most one row, so a duplicate (ProgramId, UserId) row is never
                ' looked at.
                Using reader As OleDbDataReader = command.ExecuteReader(CommandBehavior.SingleRow)
                    If Not reader.HasRows Then
                        Return SerialKeyStatus.UserNotFound
                    Else
                        ' There is only one row to query.
                        reader.Read()

                        ' Ordinals follow the SELECT list: 3 LastActivityDate, 4
                        ' LastUpdateSerialKey, 5 UsageCounterSinceLastUpdate, 6 UsageCounter.
                        ' These are read before the key column is tested for null.
                        Me._LastActivityDate = reader.GetDateTime(3)
                        Me._LastUpdateSerialKey = reader.GetDateTime(4)
                        Me._UsageCounterSinceLastUpdate = reader.GetInt32(5)
                        Me._UsageCounter = reader.GetInt32(6)

                        ' If current date < last activity date then an error occured.
                        If Me._LastActivityDate > Now Then
                            Return SerialKeyStatus.InvalidSystemDate
                        End If

                        ' Does the serial key exist?
                        If reader.IsDBNull(2) Then
                            Return SerialKeyStatus.EmptySerialKey
                        End If

                        Dim sSerialKey As String = reader.GetString(2)
                        If String.IsNullOrEmpty(sSerialKey) Then
                            Return SerialKeyStatus.EmptySerialKey
                        End If

                        ' Analyze the serial key.
                        Dim result As SerialKeyStatus = Me.CheckSerialKey(sSerialKey)
                        ' Example: a stored UsageCounter of 7 leaves the field at 7 and writes 8
                        ' to the database; the same holds for the per-key counter.
                        If result = SerialKeyStatus.Success Then
                            ' Update the counter and last activity date.
                            Dim updateCommand As New OleDbCommand("UPDATE `tblSecurity` SET `LastActivityDate`=?,`UsageCounterSinceLastUpdate`=?,`UsageCounter`=? WHERE ((`ProgramId`=?) AND (`UserId`=?))", conntection)
                            updateCommand.Parameters.Add("LastActivityDate", OleDbType.Date).Value = Now
                            updateCommand.Parameters.Add("UsageCounterSinceLastUpdate", OleDbType.Integer).Value = Me._UsageCounterSinceLastUpdate + CInt(1)
                            updateCommand.Parameters.Add("UsageCounter", OleDbType.Integer).Value = Me._UsageCounter + CInt(1)
                            updateCommand.Parameters.Add("ProgramId", OleDbType.VarWChar, 50).Value = Me._DbProgramId
                            updateCommand.Parameters.Add("UserId", OleDbType.VarWChar, 20).Value = Me._DbUserName

                            updateCommand.ExecuteNonQuery()
                        End If

                        ' Returning inside Using and Try still runs the Finally block, which
                        ' closes the connection on every path.
                        Return result
                    End If
                End Using

            Finally
                If Not conntection.State = ConnectionState.Closed Then
                    conntection.Close()
                End If
            End Try

        Catch ex As Exception
            Me._ErrorMessage = ex.Message
            Return SerialKeyStatus.Fail
        End Try
    End Function

    ''' <summary>
    ''' Called only after UserNotFound, so the row does not exist yet. Both counters start at zero,
    ''' LastActivityDate gets the current time and LastUpdateSerialKey gets today's date without a
    ''' time.
    ''' </summary>
    Private Sub AddNewUser(ByVal SerialKey As String)
        Dim conntection As New OleDbConnection(Me._ConnectionString)
        Try
            conntection.Open()

            ' New database.
            Me._UsageCounter = CType(0, Integer)
            Me._UsageCounterSinceLastUpdate = CType(0, Integer)

            Dim command As New OleDbCommand("INSERT INTO `tblSecurity` (`ProgramId`,`UserId`,`SerialKey`,`LastActivityDate`,`LastUpdateSerialKey`,`UsageCounterSinceLastUpdate`,`UsageCounter`) VALUES(?,?,?,?,?,?,?)", conntection)
            command.Parameters.Add("ProgramId", OleDbType.VarWChar, 50).Value = Me._DbProgramId
            command.Parameters.Add("UserId", OleDbType.VarWChar, 20).Value = Me._DbUserName
            command.Parameters.Add("SerialKey", OleDbType.VarWChar, 100).Value = SerialKey
            command.Parameters.Add("LastActivityDate", OleDbType.Date).Value = Now
            command.Parameters.Add("LastUpdateSerialKey", OleDbType.Date).Value = Today
            command.Parameters.Add("UsageCounterSinceLastUpdate", OleDbType.Integer).Value = Me._UsageCounterSinceLastUpdate
            command.Parameters.Add("UsageCounter", OleDbType.Integer).Value = Me._UsageCounter
            command.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            If Not conntection.State = ConnectionState.Closed Then
                conntection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the key, stamps LastUpdateSerialKey with today and resets only the per-key counter;
    ''' the total UsageCounter stays as it is.
    ''' </summary>
    Private Sub UpdateSerialKey(ByVal SerialKey As String)
        Dim conntection As New OleDbConnection(Me._ConnectionString)
        Try
            conntection.Open()

            ' New serial key.
            Me._UsageCounterSinceLastUpdate = CType(0, Integer)

            Dim command As New OleDbCommand("UPDATE `tblSecurity` SET `SerialKey`=?, `LastUpdateSerialKey`=?, `UsageCounterSinceLastUpdate`=? WHERE ((`ProgramId`=?) AND (`UserId`=?))", conntection)
            command.Parameters.Add("SerialKey", OleDbType.VarWChar, 100).Value = SerialKey
            command.Parameters.Add("LastUpdateSerialKey", OleDbType.Date).Value = Today
            command.Parameters.Add("UsageCounterSinceLastUpdate", OleDbType.Integer).Value = Me._UsageCounterSinceLastUpdate
            command.Parameters.Add("ProgramId", OleDbType.VarWChar, 50).Value = Me._DbProgramId
            command.Parameters.Add("UserId", OleDbType.VarWChar, 20).Value = Me._DbUserName
            command.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            If Not conntection.State = ConnectionState.Closed Then
                conntection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes DBNull into the key column, so the next ReadDbInformation returns EmptySerialKey and
    ''' CheckSerialKey() asks for a new key.
    ''' </summary>
    Private Sub SetSerialKeyNull()
        Dim conntection As New OleDbConnection(Me._ConnectionString)
        Try
            conntection.Open()

            ' Reset the serial key.
            Dim command As New OleDbCommand("UPDATE `tblSecurity` SET `SerialKey`=? WHERE ((`ProgramId`=?) AND (`UserId`=?))", conntection)
            command.Parameters.Add("SerialKey", OleDbType.VarWChar, 50).Value = DBNull.Value
            command.Parameters.Add("ProgramId", OleDbType.VarWChar, 50).Value = Me._DbProgramId
            command.Parameters.Add("UserId", OleDbType.VarWChar, 20).Value = Me._DbUserName
            command.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            If Not conntection.State = ConnectionState.Closed Then
                conntection.Close()
            End If
        End Try
    End Sub

#End Region

End Class
