' Runs a modal dialog that creates one account group and hands it back to the caller as a
' DataTable. xShow builds the table's columns, shows the form over the parent and returns the
' table once the dialog ends. Saving checks the name, takes the next id, inserts through a stored
' procedure and appends one row describing the new group. Cancelling clears the table, so the
' caller gets zero rows on cancel and one row after a successful save.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Public Class xtraAccountGrp

    Dim _COMN As comfunc
    Dim _CONN As MySqlConnection
    ''' <summary>
    ''' Result table returned by xShow; rows are added only after the insert succeeds.
    ''' </summary>
    Dim dTble As DataTable

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        dTble = New DataTable
        _COMN = New comfunc

    End Sub


    Public Function xShow(ByVal parant As Form, ByVal mysqlconn As MySqlConnection) As DataTable
        Text = "Create Account Group"
        _CONN = mysqlconn
        ' If building the columns fails, the form is never shown and the empty table is still
        ' returned.
        If SetCtrls() Then
            Me.ShowDialog(parant)
        Else
            CloseMe()
        End If
        Return dTble
    End Function
    Private Function SetCtrls() As Boolean
        Dim Ret As Boolean = False
        Try
            dTble.Columns.Add("ag_type", GetType(String))
            dTble.Columns.Add("ag_name", GetType(String))
            dTble.Columns.Add("ag_id", GetType(Integer))
            dTble.Columns.Add("ag_accd", GetType(String))
            ' The third entry is the default, which is stored as type 3 because the saved value is
            ' the index plus one.
            CMB_AC_TYPES.SelectedIndex = 2
            Ret = True
        Catch ex As Exception
            Ret = False
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        Return Ret
    End Function
    Private Function SaveAccountGroup() As Boolean
        Dim Ret As Boolean = False
        Dim Res As String = ""
        Dim MasCode As Integer = 0
        Dim mydatarows As DataRow = Nothing
        Try
            If TXT_GRP_NAME.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Invalid Account group name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                TXT_GRP_NAME.SelectAll()
                TXT_GRP_NAME.Focus()
                ' Exit Try leaves Ret False, so the dialog stays open for the user to correct the
                ' name.
                Exit Try
            End If
            ' A nonzero result is taken to mean the name is already used.
            If (_COMN.IsEntryExist("acgroupmaster", "trnasid", "acgpname", TXT_GRP_NAME.Text, _CONN, "") <> 0) Then
                XtraMessageBox.Show("Account group name already in use.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                TXT_GRP_NAME.SelectAll()
                TXT_GRP_NAME.Focus()
                Exit Try
            End If
            ' The id is fetched before the insert and sent explicitly, so the returned row carries
            ' the same id as the stored record.
            MasCode = _COMN.GetMaxNo("acgroupmaster", "trnasid", _CONN, "")
            Using cmd As MySqlCommand = New MySqlCommand("insert_account_grop", _CONN)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = _CONN.ConnectionTimeout
                cmd.Parameters.AddWithValue("ptrnasid", MasCode)
                ' Maps the zero-based combo index to a code starting at 1, while the returned row
                ' keeps the display text instead.
                cmd.Parameters.AddWithValue("pacgptype", CMB_AC_TYPES.SelectedIndex + 1)
                cmd.Parameters.AddWithValue("pacgpname", TXT_GRP_NAME.Text.Trim)
                cmd.Parameters.AddWithValue("paccd", TXT_PREFIX.Text.Trim)
                cmd.ExecuteNonQuery()
            End Using
            mydatarows = dTble.NewRow()
            mydatarows.Item("ag_id") = MasCode
            mydatarows.Item("ag_type") = CMB_AC_TYPES.Text
            mydatarows.Item("ag_name") = TXT_GRP_NAME.Text.Trim
            mydatarows.Item("ag_accd") = TXT_PREFIX.Text.Trim
            dTble.Rows.Add(mydatarows)
            Ret = True
        Catch ex As Exception
            Ret = False
            XtraMessageBox.Show("[SaveAccountGroup]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            mydatarows = Nothing
        End Try
        Return Ret
    End Function

    Private Sub CloseMe()
        Try
            _COMN = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub xtraAccountGrp_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xtraAccountGrp_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape goes through the close button, so a cancel also clears the result rows, and
        ' Ctrl+S goes through save.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
    End Sub

    Private Sub BTN_CLOSE_Click(sender As System.Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' Emptying the table here is what lets xShow's caller tell a cancel from a save.
        dTble.Rows.Clear()
        Me.Close()
    End Sub

    Private Sub BTN_SAVE_Click(sender As System.Object, e As EventArgs) Handles BTN_SAVE.Click
        ' A failed save keeps the form open, so the user can retry without losing input.
        If SaveAccountGroup() Then Me.Close()
    End Sub

    Private Sub TXT_GRP_NAME_EditValueChanged(sender As System.Object, e As EventArgs) Handles TXT_GRP_NAME.EditValueChanged
        ' A trimmed name longer than two characters gives a two-character prefix, for example
        ' "Sundry" gives "Su". Shorter names give their first character, and an empty name gives
        ' an empty prefix.
        If TXT_GRP_NAME.Text.Trim.Length > 2 Then
            TXT_PREFIX.Text = Mid(TXT_GRP_NAME.Text, 1, 2)
            Exit Sub
        End If
        TXT_PREFIX.Text = Mid(TXT_GRP_NAME.Text, 1, 1)
    End Sub
End Class
