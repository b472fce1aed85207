' Shows a modal prompt for one account's 10-digit WhatsApp number, saves it to accountmaster and
' hands the outcome back to the caller of XShow. XShow stores the connection and account id,
' starts a countdown, then blocks in ShowDialog until a handler closes the form. The countdown
' auto-skips at zero unless a valid number pauses it. XShow returns the saved number, an empty
' string on skip, timeout or display error, or "#@" on cancel.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Public Class wappmobfillter

    Private _wappNumber As String = ""
    Private _MysqlConn As MySqlConnection
    Private _accountId As Integer = 0

    Public Function XShow(ByVal parant As Form, mysqlconn As MySqlConnection, ByVal Account As String, ByVal AccountID As Integer) As String
        Me.Text = "Fill WhatsApp Number"
        Try
            LBL_SEND_TO.Text = Account
            _accountId = AccountID
            BTN_OK.Enabled = False

            ' Countdown seconds shown to the user; each timer tick lowers this label by one.
            LBL_SENDS.Text = "15"
            TXT_WAPPNO.Text = ""
            tmr.Enabled = True
            _MysqlConn = mysqlconn

            ShowDialog(parant)
        Catch ex As Exception
            _wappNumber = ""
            XtraMessageBox.Show("[Show]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _wappNumber
    End Function

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        ' The label itself holds the count, so "15" becomes "14" and "01" becomes "00", which
        ' triggers the skip below.
        LBL_SENDS.Text = (Val(LBL_SENDS.Text) - 1).ToString("00")
        If Val(LBL_SENDS.Text) = 0 Then
            BTN_SKIP.PerformClick()
        End If
    End Sub

    Private Sub TXT_WAPPNO_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_WAPPNO.EditValueChanged
        ' Valid input is a positive number exactly 10 characters long after trimming; it pauses
        ' the countdown and hides the warnings.
        If Val(TXT_WAPPNO.Text) > 0 And TXT_WAPPNO.Text.Trim.Length = 10 Then
            BTN_OK.Enabled = True
            LBL_MSG_1.Visible = False
            LBL_MSG_2.Visible = False
            LBL_SENDS.Visible = False

            ' Reset so that editing back to, say, 9 digits restarts the countdown from 60 rather
            ' than the remaining time.
            LBL_SENDS.Text = "60"
            tmr.Enabled = False
        Else
            BTN_OK.Enabled = False
            LBL_MSG_1.Visible = True
            LBL_MSG_2.Visible = True
            LBL_SENDS.Visible = True

            tmr.Enabled = True
        End If
    End Sub

    Private Sub BTN_SKIP_Click(sender As Object, e As EventArgs) Handles BTN_SKIP.Click
        _wappNumber = ""
        Close()
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Dim Query As String = ""
        Dim affectedRecords As Integer = 0

        Try
            Query = "update accountmaster set wappmob=@wappmob where (trnasid=@trnasid); commit;"

            tmr.Enabled = False

            Using cmd As New MySqlCommand(Query, _MysqlConn)
                cmd.Parameters.AddWithValue("@wappmob", TXT_WAPPNO.Text)
                cmd.Parameters.AddWithValue("@trnasid", _accountId)
                affectedRecords = cmd.ExecuteNonQuery
            End Using

            ' When no row matched the account id, the text becomes "0", which fails the check
            ' above, disabling OK and restarting the countdown.
            If affectedRecords > 0 Then
                _wappNumber = TXT_WAPPNO.Text
                Close()
            Else
                TXT_WAPPNO.Text = "0"
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[OK]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub emailfiller_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Only unmodified keys count: F9 cancels, while Escape skips.
        If Not e.Shift And Not e.Alt And Not e.Control And e.KeyCode = Keys.F9 Then
            BTN_CANCEL.PerformClick()
        End If

        If Not e.Shift And Not e.Alt And Not e.Control And e.KeyCode = Keys.Escape Then
            BTN_SKIP.PerformClick()
        End If
    End Sub

    Private Sub TXT_EMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_WAPPNO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            BTN_OK.PerformClick()
        End If
    End Sub

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        ' The "#@" marker lets the caller tell a cancel from a skip, which returns an empty
        ' string.
        _wappNumber = "#@"
        Close()
    End Sub
End Class
