' Shows a modal master-password prompt and reports whether the typed password matched the
' `mstpass` value stored in the database. `xShow` stores the connection, then blocks in
' `ShowDialog`. The button handlers set the shared flags and close the form. `xShow` then returns
' those flags once the dialog ends.
Imports DevExpress.XtraEditors

Public Class xtramstpass

    Private _PASSWD_OK As Boolean
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _cancelbyuser As Boolean

    Public Sub New()
        InitializeComponent()
        _cancelbyuser = False
        _PASSWD_OK = False
    End Sub

    ''' <summary>
    ''' The incoming `cancelbyuser` value seeds `_cancelbyuser`. Closing the window without either
    ''' button returns False and hands that value back unchanged.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection, Optional ByRef cancelbyuser As Boolean = False) As Boolean

        Me.Text = "Master Password Applied"

        Try
            _cancelbyuser = cancelbyuser
            _CONN = mysqlconn
            Me.ShowDialog(parant)
        Catch ex As Exception
            ' If showing the dialog throws, the result is False and `cancelbyuser` keeps whatever
            ' the caller passed in.
            _PASSWD_OK = False
            XtraMessageBox.Show("[Show]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        cancelbyuser = _cancelbyuser
        Return _PASSWD_OK

    End Function

    Private Sub xtramstpass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The F9 and Enter keys act only with no modifier held, and they go through `PerformClick`
        ' so the button handlers stay the single path.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CANCEL.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            BTN_OK.PerformClick()
        End If
    End Sub

    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        _PASSWD_OK = False
        _cancelbyuser = True
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        Dim result As Boolean = CheckPassword()

        ' A wrong password keeps the dialog open and selects the text for retyping, so the caller
        ' only sees a result after success or cancel.
        If Not result Then
            XtraMessageBox.Show("Invalid master password.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_PASSWORD.Focus()
            TXT_PASSWORD.SelectAll()
            _PASSWD_OK = False
        Else
            _cancelbyuser = False
            _PASSWD_OK = True
            Me.Close()
        End If

    End Sub

    Private Function CheckPassword() As Boolean
        Dim retval As Boolean = False
        Dim fetchquery As String = "select mstpass from defaultsas.comapnytypemaster limit 1;"
        Dim _comfnc As comfunc = New comfunc
        Dim _dataset As DataTable = New DataTable
        Try
            _dataset = _comfnc.GetData(fetchquery, _CONN, False)
            If _dataset.Rows.Count > 0 Then
                ' Only the first row is read, and it must match the textbox text exactly.
                retval = (TXT_PASSWORD.Text = _dataset.Rows(0)("mstpass"))
            Else
                ' When the query returns no rows, the check passes.
                retval = True
            End If
        Catch ex As Exception
            ' A query error counts as a failed check and leaves the dialog open.
            retval = False
            XtraMessageBox.Show("[CheckPassword]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _comfnc = Nothing
            _dataset.Dispose()
        End Try
        Return retval
    End Function

End Class
