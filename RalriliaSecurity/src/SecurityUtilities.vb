Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' The user, domain, computer and drive facts that a licence and a saved file are tied to.
''' </summary>
Friend Module SecurityUtilities

#Region " Native Methods "

    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Function GetVolumeInformation(ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Mirrors the glibc struct statvfs, where every count is an unsigned long. The 32-bit layout
    ''' has an int after f_fsid; on 64-bit it only makes this buffer a little larger than needed,
    ''' and f_fsid stays at the same place either way.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure StatVfsBuffer
        Dim f_bsize As IntPtr
        Dim f_frsize As IntPtr
        Dim f_blocks As IntPtr
        Dim f_bfree As IntPtr
        Dim f_bavail As IntPtr
        Dim f_files As IntPtr
        Dim f_ffree As IntPtr
        Dim f_favail As IntPtr
        Dim f_fsid As IntPtr
        Dim f_unused As Integer
        Dim f_flag As IntPtr
        Dim f_namemax As IntPtr
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)> Dim f_spare() As Integer
    End Structure

    <DllImport("libc", EntryPoint:="statvfs", SetLastError:=True)> _
    Private Function statvfs(ByVal path As String, ByRef buf As StatVfsBuffer) As Integer
    End Function

#End Region

#Region " Methods "

    Friend Function GetCurrentUserName() As String
        Return Environment.UserName
    End Function

    Friend Function GetCurrentUserDomain() As String
        Return Environment.UserDomainName
    End Function

    Friend Function GetLocalComputerName() As String
        Return Environment.MachineName
    End Function

    ''' <summary>
    ''' Returns the volume serial number of the drive with the given root, such as "C:\". Where
    ''' kernel32 is not there (Mono on Linux), the file system id of RootPath stands in for it: the
    ''' low 32 bits of statvfs f_fsid, which stay the same for one file system.
    ''' </summary>
    Friend Function GetDriveSerialNumber(ByVal RootPath As String) As Integer
        Dim serialNumber As Integer
        Try
            If Not GetVolumeInformation(RootPath, Nothing, 0, serialNumber, Nothing, Nothing, Nothing, 0) Then
                Throw New Win32Exception()
            End If
            Return serialNumber

        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return GetFileSystemId(RootPath)

        End Try
    End Function

    Private Function GetFileSystemId(ByVal RootPath As String) As Integer
        Dim buffer As New StatVfsBuffer
        If statvfs(RootPath, buffer) <> 0 Then
            Throw New Win32Exception()
        End If
        Return CInt((buffer.f_fsid.ToInt64 << 32) >> 32)
    End Function

#End Region

End Module
