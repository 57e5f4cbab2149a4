Option Explicit On
Option Strict On

Imports System.Threading
Imports Ralrilia.Security


Module Main

    Public Enum Logos
        None
        Ralrilia
        TelreTia
        SytaRa
        WelviLin
        DormeFen
    End Enum

    Public Enum UnitSystems
        Imperial_FeetInches
        Imperial_InchesOnly
        Metric
    End Enum

    ''' <summary>
    ''' Shared between Main and the background loader, which fills it and also uses it as its lock
    ''' object, so it must be created before that thread starts.
    ''' </summary>
    Public CustomerTable As dbCustomersDataTable
    Private IV() As Byte = {&HE, &H3A, &H5B, &H63, &HD5, &H20, &H1B, &H8}
    Private Key() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
    Private MyProvider As SecurityProvider
    Private Const FinalDate As Date = #1/2/2020#

    Friend ReadOnly Property LoginName() As String
        Get
            Return MyProvider.UserName
        End Get
    End Property

    Friend ReadOnly Property ExpiredDate() As Date
        Get
            Return MyProvider.NextExpiredDate
        End Get
    End Property


    <STAThread()>
    Sub Main()

        ' With a command-line argument, the first one is forwarded through WM_COPYDATA to another
        ' running process named "AB Verifier" and this instance exits; the count must exceed one
        ' because the list includes this process when it runs under that name.
        If (My.Application.CommandLineArgs.Count > 0) Then
            Dim appName As String = "AB Verifier"
            Dim curProc As Process = Process.GetCurrentProcess()
            Dim ps As Process() = Process.GetProcessesByName(appName)
            If (ps.Length > 1) Then

                For Each p As Process In ps
                    If (p.Id <> curProc.Id) Then
                        NativeMethods.SendMessage(p.MainWindowHandle, CUInt(NativeMethods.WM_COPYDATA), IntPtr.Zero, My.Application.CommandLineArgs(0))
                        Return
                    End If
                Next
            End If
        End If

        Try


            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            ' The provider is configured fully before CheckSerialKey runs; if that check returns
            ' False, Main ends without loading data or showing any form.
            MyProvider = New SecurityProvider(New DESModel(IV, Key), False)
            MyProvider.FinalDate = FinalDate
            MyProvider.MaxNumberOfDays = 500
            MyProvider.DaysToShowRemindBox = 3
            MyProvider.ApplicationTitle = My.Application.Info.ProductName


            If (MyProvider.CheckSerialKey()) Then

                CustomerTable = New dbCustomersDataTable()

                ' Creating the table first matters here, because Monitor.Enter in
                ' LoadCustomerTable throws on Nothing.
                Dim LoadTableThread = New Thread(New ThreadStart(AddressOf LoadCustomerTable))
                LoadTableThread.Start()

                Dim LoadSplashForm = New Thread(New ThreadStart(AddressOf ShowSplashForm))
                LoadSplashForm.Start()
                ' The main form is built while the splash is up, then the loop polls every 260 ms
                ' until the splash thread ends, about one second later.
                Dim AB_Verifier = New frmMain()
                While (LoadSplashForm.IsAlive = True)
                    Thread.Sleep(260)
                End While

                AB_Verifier.ShowDialog()
            End If

        Catch ex As Exception
            ' Any exception from setup, the key check or the main dialog ends up here.
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Runs on its own thread; Finally closes the splash even if Show or Update throws.
    ''' </summary>
    Private Sub ShowSplashForm()
        Dim tmpForm = New frmSplashScreen(True)

        Try
            tmpForm.Show()
            tmpForm.Update()
            System.Threading.Thread.Sleep(1000)

        Finally

            tmpForm.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The lock is held for the whole Fill, and Pulse wakes a thread waiting on the table before
    ''' release; after a failed Fill the table may be empty or partly filled.
    ''' </summary>
    Private Sub LoadCustomerTable()
        Monitor.Enter(CustomerTable)

        Try
            Dim da = New dbCustomersDataTableAdapter()
            da.Fill(CustomerTable)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Monitor.Pulse(CustomerTable)
            Monitor.Exit(CustomerTable)
        End Try

    End Sub

End Module
