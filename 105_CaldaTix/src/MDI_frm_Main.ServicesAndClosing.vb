' Handles shutdown of the main MDI form: it confirms the exit, tears down shared objects, clears
' the user's logged-in record and releases service_fetch's hold for this machine. FormClosing
' drives the order of steps: close child forms, clear _CONFIG, release services before
' service_fetch is set to Nothing, then mark the user logged out. After that it disposes the menu
' and status strip. Finally always disposes mysql_conn and ends the application thread. The file
' also holds an exception message box and a pass-through that switches service_fetch's database.
Imports GARRETRA.Core
Imports GARRETRA.Core.UtilityModule
Imports GARRETRA.Core.IO
Imports GARRETRA.Core.Configuration
Imports GARRETRA.Core.Configuration.Constants
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.LiveUpdate
Imports DevExpress.XtraGrid.Columns
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports GARRETRA.Options.Interface
Imports GARRETRA.Users.Manager


Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a fixed apology with ErrGeneratedIN in brackets as the location label, then ErrMsg.
    ''' Nothing is logged or rethrown.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                           "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                           "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
                           "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
                           ErrMsg, _
                           My.Application.Info.Title, _
                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Sub ReleaseServices()
        If IsNothing(service_fetch) = False Then
            ' The serial number of drive C identifies this machine to the service. The call is
            ' skipped when service_fetch was never set.
            service_fetch.ReleaseServices(sysmanage.DriveInformation.GetDriveSerialNumber("C"c))
        End If
    End Sub

    ''' <summary>
    ''' With logged True, the user's row gets the current time and computer name. With False, both
    ''' are cleared and uloggedin becomes '0'. Errors only show a message box, so callers carry on.
    ''' </summary>
    Sub UpdateUserStstus(ByVal logged As Boolean)
        Dim uQuery As String = ""
        Dim loggedTime As String = ""
        Dim pcName As String = ""
        Try
            If logged = True Then
                uQuery = "UPDATE defaultsas.usermster SET uloggedin='1', " & _
                                    " uloggedtime=@uloggedtime," & _
                                    "upcname=@upcname " & _
                                    " WHERE uid=@uid;"
                ' Builds a 24-hour time, so 9:05:07 becomes "09:05:07".
                loggedTime = Now.Hour.ToString("00") & ":" & Now.Minute.ToString("00") & ":" & Now.Second.ToString("00")
                pcName = My.Computer.Name
            Else
                uQuery = "UPDATE defaultsas.usermster SET uloggedin='0', " & _
                                    " uloggedtime=''," & _
                                    "upcname='' " & _
                                    " WHERE uid=@uid;"
            End If
            Using serverc As New Server("defaultsas")
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(uQuery, serverc.CreateConnection)
                    ' Both parameters are added in either branch, and the logout query simply does
                    ' not use them.
                    cmd.Parameters.AddWithValue("@uloggedtime", loggedTime)
                    cmd.Parameters.AddWithValue("@upcname", pcName)
                    cmd.Parameters.AddWithValue("@uid", gblUserID.ToString())
                    cmd.ExecuteNonQuery()
                End Using
                serverc.CloseConnection()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - UpdateUserStstus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    Private Sub MDI_frm_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The default button is No, so pressing Enter does not exit.
        Dim answer As DialogResult = MessageBox.Show("Are you sure you want to exit from " & My.Application.Info.Title & "?", My.Application.Info.Title & " - Confirm exit", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If answer = System.Windows.Forms.DialogResult.Yes Then
            CloseAllForms()
            ' Any failure in these steps skips the remaining ones, but Finally still runs.
            Try
                _CONFIG = Nothing
                ' Releases this machine's voucher and bill reservations while the service object is still set.
                ReleaseServices()
                service_fetch = Nothing
                UpdateUserStstus(False)
                munMain.Dispose()
                StasStrip.Dispose()
                GC.SuppressFinalize(Me)
            Catch ex As Exception

            Finally
                If IsNothing(mysql_conn) = False Then mysql_conn.Dispose()
                Application.ExitThread()
            End Try

        Else
            ' Cancelling keeps the main form and its children open.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' service_fetch must be set; after FormClosing sets it to Nothing, this call cannot succeed.
    ''' </summary>
    Public Sub Change_MDI_Services_Database(ByVal pnewdatabase As String)
        service_fetch.ChangeDatabase(pnewdatabase)
    End Sub


End Class
