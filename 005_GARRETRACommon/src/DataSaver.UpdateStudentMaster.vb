' Updates one student record in a MySQL table and looks up an account group's id by name.
' UpdateStudentMaster reads the table's column list from the live schema and builds the SET clause
' only from the columns that exist there, so a parameter whose column is absent is skipped.
' GetAccountGroupID supplies the value for the group-id column, turning the group name passed in
' into an integer id. Both methods catch their own errors, show them in a DevExpress message box
' and return a failure value (False or 0), so callers only check the return value.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports RaldaDor.Services
Partial Public Class DataSaver
    Inherits DtaSaverDispose



    ''' <summary>
    ''' The caller supplies the row key TRNASID, one string per student field and an open
    ''' connection. The method returns the result of ExecuteQuery, or False if any step throws.
    ''' Fields are written in schema order, not parameter order. ACGROUP is a group name, not an id:
    ''' it is resolved to an id and stored in the ACTYPEGRPID column.
    ''' </summary>
    Public Function UpdateStudentMaster(ByVal TRNASID As Integer, ByVal GENDER As String, ByVal ST_NAME As String, ByVal SURNAME As String,
                                         ByVal FATHR_NAME As String, ByVal MOTHR_NAME As String, ByVal GURDN_NAME As String, ByVal RELATION As String,
                                         ByVal ADD1 As String, ByVal ADD2 As String, ByVal CITY As String, ByVal PHONE As String, ByVal MOB As String,
                                         ByVal MOTHR_TNG As String, ByVal DATE_O_BRT As String, ByVal PLACE_BRTH As String, ByVal RELIGION As String,
                                         ByVal CASTE As String, ByVal SUB_CASTE As String, ByVal FR_OCCUPTN As String, ByVal FR_QUALFCN As String,
                                         ByVal MTR_QUALFC As String, ByVal MTR_OCCUPTN As String, ByVal ADMN_STRD As String, ByVal LST_SCHL As String,
                                         ByVal DATE_O_ADM As String, ByVal ROLL_NO As String, ByVal PR_STD As String, ByVal DIVISION As String,
                                         ByVal ACGROUP As String, ByVal EMAIL As String, ByVal VH_TYPE As String, ByVal mySqlconn As MySqlConnection) As Boolean

        ' Stays False unless the query is actually executed, so an early exception leaves the
        ' method returning False.
        Dim chk As Boolean = False
        Dim sql As String = ""
        Dim sqlmain As String = ""
        Dim SCHEMA As New DataTable
        Try
            ' Shows the wait cursor while the schema is read and the query runs; the Finally block
            ' always restores it.
            Cursor.Current = Cursors.WaitCursor
            ' The first table of the returned set has one row per column of `student`. Its
            ' "colname" value drives both which assignments are emitted and the name written into
            ' the query.
            SCHEMA = _Services.GetSchema("student", mySqlconn.Database, mySqlconn).Tables(0)
            sqlmain = "update `student` SET "
            For Each dr As DataRow In SCHEMA.Rows
                ' Names are compared upper-cased, so schema names match whatever their case. Any
                ' column not listed below, including trnasid, is left out of the SET clause.
                Select Case dr("colname").ToString.ToUpper
                    Case "GENDER"
                        ' Each case appends "`COLUMN`=<value>," where the value text comes from
                        ' GetValueToSave. That call receives the column name, the raw string and
                        ' the whole schema table, and its result is placed right after the equals
                        ' sign.
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), GENDER, SCHEMA) & ","
                    Case "ST_NAME"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), ST_NAME, SCHEMA) & ","
                    Case "SURNAME"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), SURNAME, SCHEMA) & ","
                    Case "FATHR_NAME"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), FATHR_NAME, SCHEMA) & ","
                    Case "MOTHR_NAME"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), MOTHR_NAME, SCHEMA) & ","
                    Case "GURDN_NAME"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), GURDN_NAME, SCHEMA) & ","
                    Case "RELATION"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), RELATION, SCHEMA) & ","
                    Case "ADD1"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), ADD1, SCHEMA) & ","
                    Case "ADD2"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), ADD2, SCHEMA) & ","
                    Case "CITY"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), CITY, SCHEMA) & ","
                    Case "PHONE"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), PHONE, SCHEMA) & ","
                    Case "MOB"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), MOB, SCHEMA) & ","
                    Case "MOTHR_TNG"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), MOTHR_TNG, SCHEMA) & ","
                    Case "DATE_O_BRT"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), DATE_O_BRT, SCHEMA) & ","
                    Case "PLACE_BRTH"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), PLACE_BRTH, SCHEMA) & ","
                    Case "RELIGION"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), RELIGION, SCHEMA) & ","
                    Case "CASTE"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), CASTE, SCHEMA) & ","
                    Case "SUB_CASTE"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), SUB_CASTE, SCHEMA) & ","
                    Case "FR_OCCUPTN"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), FR_OCCUPTN, SCHEMA) & ","
                    Case "FR_QUALFCN"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), FR_QUALFCN, SCHEMA) & ","
                    Case "MTR_QUALFC"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), MTR_QUALFC, SCHEMA) & ","
                    Case "MTR_OCCUPTN"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), MTR_OCCUPTN, SCHEMA) & ","
                    Case "ADMN_STRD"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), ADMN_STRD, SCHEMA) & ","
                    Case "LST_SCHL"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), LST_SCHL, SCHEMA) & ","
                    Case "DATE_O_ADM"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), DATE_O_ADM, SCHEMA) & ","
                    Case "ROLL_NO"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), ROLL_NO, SCHEMA) & ","
                    Case "PR_STD"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), PR_STD, SCHEMA) & ","
                    Case "DIVISION"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), DIVISION, SCHEMA) & ","

                    ' The column is ACTYPEGRPID, but its value comes from ACGROUP via
                    ' GetAccountGroupID. An unknown or empty group name therefore yields 0, which
                    ' is then saved.
                    Case "ACTYPEGRPID"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), Me.GetAccountGroupID(ACGROUP, mySqlconn), SCHEMA) & ","
                    Case "EMAIL"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), EMAIL, SCHEMA) & ","
                    Case "VH_TYPE"
                        sqlmain = sqlmain & "`" & dr("colname").ToString.ToUpper & "`" & "=" & Me.GetValueToSave(CStr(dr("colname")), VH_TYPE, SCHEMA) & ","


                End Select
            Next
            ' Drops the last character, which is the comma added after the final matched column.
            ' For example, "...`CITY`='X'," becomes "...`CITY`='X'".
            sqlmain = Mid(sqlmain, 1, sqlmain.Length - 1)
            ' Limits the update to the row whose trnasid equals TRNASID and appends a commit
            ' statement in the same command text.
            sql = sqlmain & " where (trnasid=" & TRNASID & "); commit;"
            chk = _Services.ExecuteQuery(sql, True, mySqlconn)
            ' Lets the UI process pending messages after the query returns, before the cursor is
            ' reset.
            Application.DoEvents()
        Catch ex As Exception
            ' Any failure, whether reading the schema, looking up the group id or executing the
            ' query, ends here and returns False after the warning box.
            chk = False
            XtraMessageBox.Show("[DataSaver - UpdateStudentMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on success and failure alike, releasing the schema table and restoring the
            ' cursor.
            SCHEMA.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return chk
    End Function

    ''' <summary>
    ''' Returns the trnasid of the first acgroupmaster row whose acgpname matches the given name. It
    ''' returns 0 when nothing matches or when the lookup throws, so callers cannot tell "not found"
    ''' from "error" by the value alone.
    ''' </summary>
    Public Function GetAccountGroupID(ByVal acgrpname As String, ByVal mySqlConn As MySqlConnection) As Integer

        Dim chk As Integer = 0
        Dim sql As String = ""
        Dim dtb As New DataTable
        Try
            ' A Nothing name is treated as an empty string, and the value is escaped with
            ' MySqlHelper.EscapeString before being quoted inside the query.
            sql = "select trnasid from acgroupmaster where (acgpname='" & MySqlHelper.EscapeString(If(acgrpname, "")) & "');"
            dtb = _commonfnc.GetData(sql, mySqlConn, False)
            ' If several rows share the name, only the first returned row is used.
            If dtb.Rows.Count > 0 Then
                chk = CInt(dtb.Rows(0)("trnasid"))
            End If
        Catch ex As Exception
            chk = 0
            ' The warning names this method, so a failed lookup shows its own message box,
            ' separate from the one UpdateStudentMaster shows.
            XtraMessageBox.Show("[DataSaver - GetAccountGroupID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtb.Dispose()
        End Try

        Return chk
    End Function

End Class
