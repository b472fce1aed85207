Imports System.IO

Namespace Utilities
''' <summary>
''' Lists fixed and CD-ROM drives in shared tables keyed by root name. Both tables persist across
''' calls.
''' </summary>
Public Class DriveList

    Public Shared drvFixed As New Hashtable
    Public Shared drvCDRom As New Hashtable

    Private Declare Ansi Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer

    ''' <summary>
    ''' Sends three MCI commands: open the drive under an alias, open its door, then close the alias. Return codes are
    ''' ignored and no reply buffer is read.
    ''' </summary>
    Public Shared Sub ejectDrive(ByVal driveName As String)

        Dim lpstrCommand As String
        Dim lpstrReturn As String

        lpstrCommand = "open " + driveName + " type CDAudio alias currentDrive"
        lpstrReturn = Nothing
        mciSendString(lpstrCommand, lpstrReturn, 0, 0)

        lpstrCommand = "set currentDrive door open"
        lpstrReturn = Nothing
        mciSendString(lpstrCommand, lpstrReturn, 0, 0)

        lpstrCommand = "close currentDrive"
        lpstrReturn = Nothing
        mciSendString(lpstrCommand, lpstrReturn, 0, 0)
    End Sub

    Public Shared Sub GetDriveList()
        'Detect all logical drives on a machine 
        Dim drives As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()

        For Each reader As DriveInfo In drives
            If reader.DriveType = DriveType.Fixed Then
                ' The key check lets GetDriveList run repeatedly without duplicate-key errors.
                ' Drives removed since an earlier call stay in the tables.
                If drvFixed.ContainsKey(reader.Name) = False Then
                    drvFixed.Add(reader.Name, reader.DriveType)
                End If
            ElseIf reader.DriveType = DriveType.CDRom Then
                If drvCDRom.ContainsKey(reader.Name) = False Then
                    drvCDRom.Add(reader.Name, reader.DriveType)
                End If
            End If
        Next
    End Sub
End Class
End Namespace
