' Asks the user for an account's email address in a modal dialog and returns how the dialog ended.
' xShow resets the controls, stores the connection and account id, starts the countdown timer and
' blocks in ShowDialog. The button handlers set _EMAIL and close the form, so xShow then returns
' it. An empty string means skipped or timed out, "#@" means cancelled, and any other value is the
' address saved to accountmaster.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class emailfiller

    Private _EMAIL As String = ""
    Private _CONN As MySqlConnection
    Private _ACID As Integer = 0

    ''' <summary>
    ''' mysqlconn must already be open, since BTN_OK_Click runs its update on it without opening it.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal mysqlconn As MySqlConnection, ByVal Account As String, ByVal AccountID As Integer) As String
        Me.Text = "Email Address"
        Try
            LBL_SEND_TO.Text = Account
            _ACID = AccountID
            BTN_OK.Enabled = False
            ' The first countdown is 15 ticks; later restarts use 60.
            LBL_SENDS.Text = "15"
            TXT_EMAIL.Text = ""
            tmr.Enabled = True
            _CONN = mysqlconn
            Me.ShowDialog(parant)
        Catch ex As Exception
            _EMAIL = ""
            XtraMessageBox.Show("[Show]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _EMAIL
    End Function

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        ' Counts down through the label text, e.g. "15" becomes "14"; at "00" the dialog skips
        ' itself.
        LBL_SENDS.Text = (Val(LBL_SENDS.Text) - 1).ToString("00")
        If Val(LBL_SENDS.Text) = 0 Then
            BTN_SKIP.PerformClick()
        End If
    End Sub

    Private Sub TXT_EMAIL_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_EMAIL.EditValueChanged
        ' Any non-blank text stops the countdown; clearing the box shows the warnings again and
        ' restarts it at 60.
        If TXT_EMAIL.Text.Trim.Length > 0 Then
            BTN_OK.Enabled = True
            LBL_MSG_1.Visible = False
            LBL_MSG_2.Visible = False
            LBL_SENDS.Visible = False
            LBL_SENDS.Text = "60"
            tmr.Enabled = False
        Else
            BTN_OK.Enabled = False
            LBL_MSG_1.Visible = True
            LBL_MSG_2.Visible = True
            LBL_SENDS.Visible = True

            LBL_SENDS.Text = "60"
            tmr.Enabled = True
        End If
    End Sub

    Private Sub BTN_SKIP_Click(sender As Object, e As EventArgs) Handles BTN_SKIP.Click
        _EMAIL = ""
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Dim strUpdate As String = "update accountmaster set acemail=@acemail where (trnasid=" & _ACID & ")"
        Dim aff As Integer = 0
        Try
            ' Stops the timer so it cannot trigger a skip while the update runs.
            tmr.Enabled = False
            Using cmd As New MySqlCommand(strUpdate, _CONN)
                cmd.Parameters.AddWithValue("@acemail", TXT_EMAIL.Text)
                aff = cmd.ExecuteNonQuery
            End Using

            ' The address is returned only if a row was updated; otherwise clearing the box
            ' restarts the countdown through EditValueChanged.
            If aff > 0 Then
                _EMAIL = TXT_EMAIL.Text
                Me.Close()
            Else
                TXT_EMAIL.Text = ""
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[OK]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub emailfiller_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' F9 cancels and Escape skips, but only with no modifier keys held.
        If Not e.Shift And Not e.Alt And Not e.Control And e.KeyCode = Keys.F9 Then
            BTN_CANCEL.PerformClick()
        End If
        If Not e.Shift And Not e.Alt And Not e.Control And e.KeyCode = Keys.Escape Then
            BTN_SKIP.PerformClick()
        End If
    End Sub

    Private Sub TXT_EMAIL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_EMAIL.KeyPress
        ' Pressing Enter (character 13) submits the same way as clicking OK.
        If Asc(e.KeyChar) = 13 Then
            BTN_OK.PerformClick()
        End If
    End Sub

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        ' "#@" lets the caller tell a cancel apart from a skip, which returns an empty string.
        _EMAIL = "#@"
        Me.Close()
    End Sub
End Class
