Imports System.Runtime.InteropServices

''' <summary>
''' How the computer is joined to a network, as NetGetJoinInformation reports it: the join status and
''' the name of the domain or workgroup.
''' </summary>
Friend NotInheritable Class NetworkInformation

#Region " Inner Types "

    ''' <summary>
    ''' The values follow NETSETUP_JOIN_STATUS, so the native result converts directly.
    ''' </summary>
    Friend Enum JoinStatus As Integer
        Unknown
        Unjoined
        Workgroup
        Domain
    End Enum

#End Region

#Region " Native Methods "

    <DllImport("netapi32.dll", CharSet:=CharSet.Unicode)> _
    Private Shared Function NetGetJoinInformation(ByVal lpServer As String, ByRef lpNameBuffer As IntPtr, ByRef BufferType As JoinStatus) As Integer
    End Function

    <DllImport("netapi32.dll")> _
    Private Shared Function NetApiBufferFree(ByVal Buffer As IntPtr) As Integer
    End Function

#End Region

#Region " Private Members "

    Private _Status As JoinStatus
    Private _DomainName As String

#End Region

#Region " Construction "

    Private Sub New(ByVal Status As JoinStatus, ByVal DomainName As String)
        Me._Status = Status
        Me._DomainName = DomainName
    End Sub

    ''' <summary>
    ''' A failed call gives Unknown. Where netapi32 is not there (Mono on Linux), the computer counts
    ''' as unjoined. Both make SecurityProvider compare the user's domain instead.
    ''' </summary>
    Friend Shared Function LocalComputer() As NetworkInformation
        Dim nameBuffer As IntPtr = IntPtr.Zero
        Dim status As JoinStatus = JoinStatus.Unknown
        Try
            If NetGetJoinInformation(Nothing, nameBuffer, status) <> 0 Then
                Return New NetworkInformation(JoinStatus.Unknown, String.Empty)
            End If
            Try
                Return New NetworkInformation(status, Marshal.PtrToStringUni(nameBuffer))
            Finally
                NetApiBufferFree(nameBuffer)
            End Try

        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return New NetworkInformation(JoinStatus.Unjoined, String.Empty)

        End Try
    End Function

#End Region

#Region " Properties "

    Friend ReadOnly Property Status() As JoinStatus
        Get
            Return Me._Status
        End Get
    End Property

    Friend ReadOnly Property DomainName() As String
        Get
            Return Me._DomainName
        End Get
    End Property

#End Region

End Class
