' Builds a merged copy of garretra in a table named temp and checks whether a named database
' exists; exceptions show a message box and yield False.
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports System.Data.OleDb
Imports System.IO.StringWriter


Partial Public Class frmAgeningRptAllComp90Days
    Inherits System.Windows.Forms.Form

    Private Function GenerateTempTable(ByVal newdbname As String) As Boolean
        Dim isSuccess As Boolean = False
        Dim query As String = ""
        Try

            query = "drop table if exists temp; commit;"
            query &= "create table temp like garretra; commit;"
            ' Dropping the primary key lets rows from both databases coexist even when their keys
            ' repeat.
            query &= "drop index `PRIMARY` ON temp;"
            isSuccess = Services.ExecuteQuery(query, True, Conn)
            ' The copy runs only after the table was rebuilt; rows from the other database with
            ' billid -100 are left out.
            If isSuccess = True Then
                query = "insert into temp select * from garretra; commit;"
                ' Doubling backticks keeps the name inside its quoted identifier.
                query &= "insert into temp select * from `" & Replace(newdbname, "`", "``") & "`.garretra where (billid<>-100); commit;"
                isSuccess = Services.ExecuteQuery(query, True)
            End If
        Catch ex As Exception
            isSuccess = False
            MessageBox.Show("Message : " + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return isSuccess
    End Function

    Private Function IsDBExisted(ByVal newdbname As String) As Boolean
        Dim isExisted As Boolean = False
        Try
            ' Backslashes and quotes are escaped for the LIKE string; any returned row means the
            ' database exists.
            isExisted = (Services.ExecuteQuery("show databases like '" & Replace(Replace(newdbname, "\", "\\"), "'", "''") & "';", Conn).Tables(0).Rows.Count > 0)
        Catch ex As Exception
            MessageBox.Show("Message : " + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return isExisted
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
