' Checks the report-settings store. A scratch schema is created holding a copy of the rep_setup
' table, and GetResultSet is pointed at it by overwriting its private database prefix. Three
' ChangeReportSettings calls insert two columns and then rewrite one. Reading back through the
' default indexer, GetColumnName and IsColumnExisted confirms that the rewrite replaced the first
' AMT row, and the schema is dropped in Finally.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The report interface (095): a report's column settings saved and read back through
''' GetResultSet, in a scratch rep_setup reached by the database prefix (msgri_defaultsas on
''' MariaDB 127.0.0.1:3310, db.sh).
''' </summary>
Public Class ReportsInterfaceTests

    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"

    ''' <summary>
    ''' Opens a fresh connection for each call, so the DROP, CREATE and CREATE TABLE batch runs as
    ''' one multi-statement command on it.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ChangeReportSettings_InsertsANewColumnThenUpdatesIt_SettingsComeBackInColumnOrder()
        Const db As String = "msgri_defaultsas"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & "; CREATE TABLE " & db & ".rep_setup LIKE defaultsas.rep_setup;")
        Try
            Using conn As New MySqlConnection(ConnText)
                conn.Open()
                Using rs As New GARRETRA.Reports.[interface].GetResultSet()
                    ' The prefix the program's settings would give, so every statement targets the scratch schema.
                    rs.GetType.GetField("DB_PREFIX", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(rs, "msgri_")
                    rs.ChangeReportSettings(7, "Ledger", "AMT;Amount;True;True;N;2;90", "AMT", conn)
                    rs.ChangeReportSettings(7, "Ledger", "PARTY;Party;True;False;C;1;200", "PARTY", conn)
                    ' Same report and column key AMT as the first call, so this call must update
                    ' that row. The caption becomes Net Amount, and the hidden flag and width 120
                    ' are what the asserts below read back.
                    rs.ChangeReportSettings(7, "Ledger", "AMT;Net Amount;False;True;N;3;120", "AMT", conn)
                    Dim dt As DataTable = rs(0, conn)
                    ' Two rows instead of three proves the third call updated rather than
                    ' inserted, and PARTY must come back first.
                    Assert.Equal({"PARTY", "AMT"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("col_name").ToString).ToArray())
                    Assert.Equal("False", dt.Rows(1)("col_visible").ToString)
                    Assert.Equal("120", dt.Rows(1)("col_width").ToString)
                    Assert.Equal("AMT", rs.GetColumnName(7, "Net Amount", conn))
                    Assert.True(rs.IsColumnExisted(7, "PARTY", conn))
                    ' The existence check is per report id: PARTY was saved under 7 only.
                    Assert.False(rs.IsColumnExisted(8, "PARTY", conn))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
