' Lets the user replace the stored GST rate change with one new record. The constructor opens a
' MySQL connection that stays open for the form's life. XShow must be called next: it fills
' default values and shows the form, or disposes it if setup failed. On a confirmed update, every
' row in gstrates is deleted and one row is inserted in a single transaction batch. CloseMe does
' the cleanup when an error occurs and when the form closes.
Imports DevExpress.XtraEditors

Public Class XtraChangeGSTRate

    Private services As RaldaDor.Services.Fetch
    Private comn_func As GARRETRA.Common.comfunc
    Private mysql_conn As MySql.Data.MySqlClient.MySqlConnection

    Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc
        Try
            mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Sub XShow(parent As Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Update GST Rate (%)"
        If SetCtrls() Then
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub

    Private Function SetCtrls() As Boolean
        Dim success As Boolean = False
        Try

            ' These are fixed defaults: 1 January 2022, an old rate of 5 percent and a new rate of
            ' 12 percent.
            txt_date.EditValue = DateTime.Parse("01/01/2022")
            txt_old_perc.EditValue = 5
            txt_new_perc.EditValue = 12

            success = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return success
    End Function

    ''' <summary>
    ''' The Finally block disposes the connection even if disposing the form throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            comn_func = Nothing
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception
            ' do nothing
        Finally
            If Not IsNothing(mysql_conn) Then mysql_conn.Dispose()
        End Try
    End Sub

    Private Sub XtraChangeGSTRate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_update_Click(sender As Object, e As EventArgs) Handles btn_update.Click

        If XtraMessageBox.Show("Are you sure you want to update?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim query As String = ""
            ' Deleting before inserting leaves exactly one row, with trnasid 1. InvariantCulture
            ' keeps a dot as the decimal mark, so 12.5 becomes "12.5", not "12,5".
            query = "start transaction; delete from gstrates; insert into gstrates (trnasid,cdate,orate,nrate) values (1,'" + DateTime.Parse(txt_date.Text).ToString("yyyy/MM/dd") + "'," & Val(txt_old_perc.EditValue).ToString(Globalization.CultureInfo.InvariantCulture) & "," & Val(txt_new_perc.EditValue).ToString(Globalization.CultureInfo.InvariantCulture) & "); commit;"
            If comn_func.ExecuteQry(query, mysql_conn) Then
                XtraMessageBox.Show("Updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            Else
                ' When ExecuteQry reports failure, the rollback undoes a delete that ran before
                ' the insert failed.
                comn_func.ExecuteQry("rollback;", mysql_conn)
            End If
        End If

    End Sub
End Class
