' Answers role questions about a user by reading the user's type from a MySQL table and matching
' it against fixed role names, and offers two general query helpers. Each role property forwards
' to a private check, which selects by numeric id through GetData and compares the first row's
' type after trimming and upper-casing. Errors are shown in a DevExpress message box instead of
' thrown, so members return an empty table or False, and the caller owns the connection.
Imports GARRETRA.Core
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class UserManagement

    ''' <summary>
    ''' The adapter opens a closed connection and closes it again. On failure the message is shown
    ''' and the table filled so far is returned, so callers cannot tell an error from no rows.
    ''' </summary>
    Public Function GetData(ByVal sqlqry As String, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Try
            Using mysqlAdapter As New MySqlDataAdapter(sqlqry, mysqlconn)
                mysqlAdapter.SelectCommand.CommandTimeout = mysqlconn.ConnectionTimeout
                mysqlAdapter.Fill(dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The connection must already be open, since ExecuteNonQuery does not open it. True means only
    ''' that no exception occurred, not that any row changed.
    ''' </summary>
    Public Function ExecuteQry(ByVal sqlqry As String, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim result As Boolean = False
        Try
            Using mysqlCmd As New MySqlCommand(sqlqry, mysqlconn)
                mysqlCmd.CommandTimeout = mysqlconn.ConnectionTimeout
                mysqlCmd.ExecuteNonQuery()
            End Using
            result = True
        Catch ex As Exception
            XtraMessageBox.Show("[GetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Marked Default, so indexing an instance as manager(userid, conn) returns this check.
    ''' </summary>
    Default Public ReadOnly Property IsUserAdministrator(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Get
            Return CheckAdministrator(userid, mysqlconn)
        End Get
    End Property

    Public ReadOnly Property IsUserSoftwareVendor(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Get
            Return CheckSoftwareVendor(userid, mysqlconn)
        End Get
    End Property

    Public ReadOnly Property IsUserOperator(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Get
            Return CheckOperator(userid, mysqlconn)
        End Get
    End Property

    Private Function CheckAdministrator(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim result As Boolean = False
        Dim strqry As String = ""
        Dim dtsas As DataTable
        Try
            Try
                ' The id is an Integer, so it is written into the query as a number, e.g.
                ' (uid=12).
                strqry = "select utype from defaultsas.usermster where (uid=" & userid & ");"
                dtsas = GetData(strqry, mysqlconn)
                ' A missing user gives no rows and leaves the result False, and only the first row
                ' is read.
                If dtsas.Rows.Count > 0 Then
                    ' Trimming and upper-casing make " administrators " match, while a null type
                    ' becomes an empty string and does not.
                    If dtsas.Rows(0)("utype").ToString.Trim.ToUpper = "ADMINISTRATORS" Then
                        result = True
                    End If
                End If
            Catch ex As Exception
                ' Reached only for errors outside GetData, such as a missing utype column, because
                ' GetData handles its own.
                XtraMessageBox.Show("[CheckAdministrator]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Try
        Finally
            dtsas = Nothing
        End Try
        Return result
    End Function

    Private Function CheckSoftwareVendor(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim result As Boolean = False
        Dim strqry As String = ""
        Dim dtsas As DataTable
        Try
            Try
                strqry = "select utype from defaultsas.usermster where (uid=" & userid & ");"
                dtsas = GetData(strqry, mysqlconn)
                If dtsas.Rows.Count > 0 Then
                    ' Same test as CheckAdministrator, but against the vendor type name.
                    If dtsas.Rows(0)("utype").ToString.Trim.ToUpper = "GARRETRA" Then
                        result = True
                    End If
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[CheckSoftwareVendor]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Try
        Finally
            dtsas = Nothing
        End Try
        Return result
    End Function

    Private Function CheckOperator(ByVal userid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim result As Boolean = False
        Dim strqry As String = ""
        Dim dtsas As DataTable
        Try
            Try
                strqry = "select utype from defaultsas.usermster where (uid=" & userid & ");"
                dtsas = GetData(strqry, mysqlconn)
                If dtsas.Rows.Count > 0 Then
                    ' The three checks differ only in the compared name and the message label.
                    If dtsas.Rows(0)("utype").ToString.Trim.ToUpper = "OPERATORS" Then
                        result = True
                    End If
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[CheckOperator]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Try
        Finally
            dtsas = Nothing
        End Try
        Return result
    End Function
End Class
