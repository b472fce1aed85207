' Sets the master password stored in the MySQL table comapnytypemaster. The constructor opens one
' connection from the Services.Fetch connection string. The check for an existing password, the
' old-password validation and the update all use that connection, and it is closed when the form
' closes. xShow decides whether the old password is required and then shows the form modally.
' DtaSaverDispose is a separate IDisposable class whose Dispose only records that it ran.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor

Public Class xtramstpassadd
    ''' <summary>
    ''' Opened in the constructor and kept open for the dialog's lifetime; CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMNFNC As comfunc

    Private _Services As Services.Fetch
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me._COMNFNC = New comfunc
        Me._Services = New Services.Fetch("defaultsas")
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub


    Public Sub xShow(ByVal parant As Form)
        Me.Text = "Create Master Password"
        Try
            ' When a master password already exists, the old-password field and its label are
            ' enabled, which makes BTN_OK_Click require the current password before saving.
            TXT_OLD_PASS.Enabled = _COMNFNC.IsMasterPasswordSet(_CONN)
            LabelControl1.Enabled = TXT_OLD_PASS.Enabled
            Me.ShowDialog(parant)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Show]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub CloseMe()
        Try
            Me._Services = Nothing
            Me._COMNFNC = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            'Closing Connection
            If Not IsNothing(_CONN) Then
                ' State 0 is ConnectionState.Closed, so Close is called only on a connection that
                ' is not closed.
                If Not _CONN.State = 0 Then _CONN.Close()
            End If
        End Try
    End Sub
    Private Sub xtramstpassadd_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub xtramstpass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 with no modifier acts as Cancel, and plain Enter acts as OK.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CANCEL.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            BTN_OK.PerformClick()
        End If
    End Sub
    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        ' The enabled state set in xShow chooses the branch: with an existing password the old one
        ' must validate first, otherwise the new one is saved directly.
        If TXT_OLD_PASS.Enabled Then 'Check Old Pass
            If _COMNFNC.ValidateMasterPassword(TXT_OLD_PASS.Text, _CONN) Then
                'Save New Pass
                If SaveNewPassword() Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Master Password has been set.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            Else
                ' Nothing is saved on a wrong old password; the dialog stays open with the text
                ' selected for retyping.
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid old password.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_OLD_PASS.Focus()
                TXT_OLD_PASS.SelectAll()
            End If
        Else

            If SaveNewPassword() Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Master Password has been set.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub
    Private Function SaveNewPassword() As Boolean
        SaveNewPassword = False
        Dim sqlCmd As String = ""
        Using Val As New DataTable
            Try
                ' The new password is escaped before it goes inside the quoted literal; with no
                ' WHERE clause the statement sets MSTPASS on every row of the table.
                sqlCmd = "update comapnytypemaster set MSTPASS='" & MySqlHelper.EscapeString(TXT_NEW_PASS.Text) & "';"
                SaveNewPassword = Me._Services.ExecuteQuery(sqlCmd, True, _CONN)
            Catch ex As Exception
                ' Any exception returns False after showing an error, so BTN_OK_Click leaves the
                ' dialog open.
                SaveNewPassword = False
                DevExpress.XtraEditors.XtraMessageBox.Show("[SaveNewPassword]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Function
    
End Class

Public Class DtaSaverDispose
    Implements IDisposable
    Private disposedValue As Boolean = False
    Sub New()
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' Set on every call whatever the disposing argument, so the only effect of disposing is
        ' this flag.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
