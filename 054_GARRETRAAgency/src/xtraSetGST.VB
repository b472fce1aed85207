Imports DevExpress.XtraEditors
Imports RaldaDor
Imports MySql.Data.MySqlClient

Public Class xtraSetGST
    Dim Services As Services.Fetch = New Services.Fetch("mysql")
    Private _COMN As GARRETRA.Common.comfunc = New GARRETRA.Common.comfunc
    Private _ACID As Integer
    Private _CONN As MySqlConnection
    ''' <summary>
    '''  Shows the dialog.
    ''' </summary>
    ''' <param name="parant">Current Action Form Main frm</param>
    ''' <param name="mysqlConn">From MysqlConnection object</param>
    Public Sub xShow(ByVal parant As Form, ByVal acname As String, ByVal acid As Integer, ByVal mysqlConn As MySqlConnection)
        Me.Text = "Update GSTIN"
        ' Prepare the form
        _ACID = acid
        _CONN = mysqlConn

        Services.SetFlexGridAppearance(Me)

        TXT_PARTY.Text = acname

        Me.ShowDialog(parant)
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraSetGST_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _COMN = Nothing
        Services = Nothing
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub xtraSetGST_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            BTN_CLOSE.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, ByVal e As EventArgs) Handles BTN_SAVE.Click
        UpdateGSTIN()
        Me.Close()
    End Sub

    Private Function UpdateGSTIN() As Boolean
        UpdateGSTIN = False
        Dim qry As String = ""

        Try
            qry = "update accountmaster set AcExiseNO='" & MySqlHelper.EscapeString(TXT_GSTIN.Text.Trim) & "' where (TrnasID=" & _ACID & "); commit;"
            UpdateGSTIN = _COMN.ExecuteQry(qry, _CONN)
        Catch ex As Exception
            UpdateGSTIN = False
            XtraMessageBox.Show("[UpdateGSTIN]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        Return UpdateGSTIN
    End Function

End Class
