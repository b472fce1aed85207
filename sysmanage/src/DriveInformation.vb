Imports System.IO
Imports System.Text

''' <summary>
''' The drive serial number that marks a workstation: voucher numbers and bill reservations are
''' held per serial (drvserial) and released by it when the program closes.
''' </summary>
Public Class DriveInformation

    Private Declare Auto Function GetVolumeInformation Lib "kernel32.dll" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As UInteger, ByRef lpMaximumComponentLength As UInteger, ByRef lpFileSystemFlags As UInteger, ByVal lpFileSystemNameBuffer As StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean

    ''' <summary>
    ''' The volume serial number of the drive as eight hex digits, e.g. "1A2B3C4D". Windows gives
    ''' the volume's own serial. Elsewhere there are no drive letters: the machine id
    ''' (/etc/machine-id, which stays the same across restarts and differs between machines) is
    ''' folded to the same 32-bit form. An empty string when neither can be read.
    ''' </summary>
    Public Shared Function GetDriveSerialNumber(ByVal Drive As Char) As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Dim serial As UInteger = 0
            If GetVolumeInformation(Drive & ":\", Nothing, 0, serial, 0, 0, Nothing, 0) Then
                Return serial.ToString("X8")
            End If
            Return ""
        End If
        For Each idFile As String In New String() {"/etc/machine-id", "/var/lib/dbus/machine-id"}
            If File.Exists(idFile) Then
                Dim id As String = File.ReadAllText(idFile).Trim
                If id.Length >= 8 Then
                    Dim folded As UInteger = 0
                    For i As Integer = 0 To id.Length - 8 Step 8
                        folded = folded Xor Convert.ToUInt32(id.Substring(i, 8), 16)
                    Next
                    Return folded.ToString("X8")
                End If
            End If
        Next
        Return ""
    End Function

End Class
