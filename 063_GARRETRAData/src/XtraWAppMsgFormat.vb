' Edits one stored text setting: XShow fills the box through ReadFormat before showing the dialog,
' and Save hands the edited text to WriteFormat and then closes. Both shared functions take the
' connection as an argument, so they also work without the form. The form neither opens nor closes
' the connection it is given, so the caller must pass it open and keep owning it.
Imports MySql.Data.MySqlClient

''' <summary>
''' The WhatsApp message format of the WhatsApp settings page: the text sent with a document, kept
''' in defaultsas.config (company 0, module WAPP, tag WAPP_MSG_FORMAT). XShow shows it modally;
''' Save writes the edited text and closes.
''' </summary>
Public Class XtraWAppMsgFormat
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Both the read and the write key on this tag, so they always refer to the same row.
    ''' </summary>
    Friend Const TAG_NAME As String = "WAPP_MSG_FORMAT"
    Private ReadOnly _conn As MySqlConnection
    Friend WithEvents TxtFormat As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .AcceptsReturn = True}
    Friend WithEvents BtnSave As New Button With {.Text = "&Save", .Dock = DockStyle.Right, .Width = 90}
    Friend WithEvents BtnClose As New Button With {.Text = "&Close", .Dock = DockStyle.Right, .Width = 90}

    Public Sub New(ByVal pConn As MySqlConnection)
        _conn = pConn
        Text = "WhatsApp Message Format"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(460, 260)
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
        pnl.Controls.AddRange(New Control() {BtnSave, BtnClose})
        Controls.Add(TxtFormat)
        Controls.Add(pnl)
    End Sub

    ''' <summary>The saved format; "" when none was saved.</summary>
    Friend Shared Function ReadFormat(ByVal pConn As MySqlConnection) As String
        ' The table is named with its schema, so the query works whatever database the connection
        ' currently has selected; LIMIT 1 returns a single value even if duplicate rows exist.
        Using cmd As New MySqlCommand("SELECT tagvalue FROM defaultsas.config WHERE coid=0 AND tagname=@t LIMIT 1;", pConn)
            cmd.Parameters.AddWithValue("@t", TAG_NAME)
            Dim v As Object = cmd.ExecuteScalar()
            Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString)
        End Using
    End Function

    ''' <summary>Writes the format, replacing the one saved before.</summary>
    Friend Shared Sub WriteFormat(ByVal pConn As MySqlConnection, ByVal pText As String)
        ' The delete first removes every earlier row for the tag at company 0, so the next
        ' ReadFormat finds only the row inserted here.
        Using cmd As New MySqlCommand("DELETE FROM defaultsas.config WHERE coid=0 AND tagname=@t; INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,tagcaption,module) VALUES (0,0,@t,@v,'WhatsApp message format','WAPP');", pConn)
            cmd.Parameters.AddWithValue("@t", TAG_NAME)
            ' Nothing is stored as "" rather than NULL, and ReadFormat also turns NULL into "".
            cmd.Parameters.AddWithValue("@v", If(pText, ""))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub XShow()
        Try
            ' If the read fails, the dialog is never shown.
            TxtFormat.Text = ReadFormat(_conn)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[XtraWAppMsgFormat]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ShowDialog()
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
        Try
            WriteFormat(_conn, TxtFormat.Text)
            ' Closes only after the write succeeds; on failure the form stays open with the edited
            ' text.
            Close()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[XtraWAppMsgFormat]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.Click
        Close()
    End Sub
End Class
