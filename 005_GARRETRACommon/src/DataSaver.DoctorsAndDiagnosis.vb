' Writes rows for doctors, diagnoses, diagnosis tests, bill lines and e-way details, and updates
' return-goods figures on billmaster. The doctor and diagnosis savers both write to accountmaster
' and differ in the AC_TR_TYPE tag, "DOCT" or "DIGN". Tests go to diag_items, with DISGNOID
' pointing at a diagnosis. These savers and SaveEwayDetails build their INSERT from the layout
' returned by _Services.GetSchema, filling named columns from the arguments and the rest from
' GetDefaultColumnValue. SaveAutoBillTransactions instead walks the columns of a caller's DataRow.
' The three account and test savers send the delete and the insert as one batch opened with start
' transaction, and they issue rollback when execution fails.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common.DtaSaverDispose
Imports System.Drawing.Imaging

Imports GARRETRA.Options.Interface

Imports GARRETRA.Validator.Interface

Partial Public Class DataSaver
    Inherits DtaSaverDispose
    ''' <summary>
    ''' Records a note or return amount against the original invoice row in billmaster. With
    ''' IsthisNote False the value goes to rg_paid, with True it goes to dcnote, and in both cases
    ''' rgmstid is set to NoteID. Returns the result of ExecuteQry, or False when an exception is
    ''' raised.
    ''' </summary>
    Public Function UpdateReturnGoods(ByVal IsthisNote As Boolean, ByVal NoteID As Integer, ByVal OriginalInvoiceID As Integer, ByVal value As Double, ByVal mysqlConn As MySqlConnection) As Boolean
        UpdateReturnGoods = False
        Dim strsql As String = ""
        Try
            If Not IsthisNote Then
                strsql = "update billmaster set rg_paid=" & value & ",rgmstid=" & NoteID & " where (trnasid=" & OriginalInvoiceID & "); commit;"
            Else
                strsql = "update billmaster set dcnote=" & value & ",rgmstid=" & NoteID & " where (trnasid=" & OriginalInvoiceID & "); commit;"
            End If

            If (strsql.Trim.Length > 0) Then UpdateReturnGoods = _commonfnc.ExecuteQry(strsql, mysqlConn)


        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : UpdateReturnGoods]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    ''' <summary>
    ''' Creates or replaces a doctor in accountmaster and returns its TRNASID, or 0 on failure. A
    ''' nonzero TRNASID is deleted and reinserted under the same ID in one batch; zero takes a new
    ''' ID from GetMaxNo.
    ''' </summary>
    Public Function SaveDoctors(ByVal TRNASID As Integer, ByVal ACNAME As String, ByVal DEPARTMENT As String, ByVal AMT As Double, ByVal REFERENCE As String, ByVal mysqlConn As MySqlConnection) As Integer
        SaveDoctors = 0
        Dim strsql As String = ""
        Dim deleteCmd As String = ""
        Dim dtschema As DataTable = New DataTable
        Dim colnames As String = ""
        Dim values As String = ""
        Dim insertCmd As String = ""

        Try
            ' The wait cursor is restored in Finally, whether the save succeeds, fails or throws.
            Cursor.Current = Cursors.WaitCursor
            If TRNASID <> 0 Then
                deleteCmd = "delete from accountmaster where (trnasid=" & TRNASID & ");" & vbCr
            Else
                TRNASID = _Services.GetMaxNo("accountmaster", "TrnasID", "", mysqlConn)
            End If
            ' The result is set before the statement is built, and each failure path below resets
            ' it to 0.
            SaveDoctors = TRNASID

            dtschema = _Services.GetSchema("accountmaster", mysqlConn.Database, mysqlConn).Tables(0)

            strsql = ""
            colnames = ""
            values = ""
            insertCmd = "insert into accountmaster ("
            For Each dr As DataRow In dtschema.Rows
                insertCmd = insertCmd & "`" & dr("colname").ToString.ToLower & "`,"
            Next
            insertCmd = Mid(insertCmd, 1, insertCmd.Length - 1) & ") values ("
            For Each dr As DataRow In dtschema.Rows
                Select Case dr("colname").ToString.ToUpper
                    Case "TRNASID"
                        values = values & GetValueToSave(dr("colname"), TRNASID, dtschema) & ","
                    Case "ACNAME"
                        ' Text is trimmed and upper-cased before storage, e.g. " cardio " becomes
                        ' "CARDIO"; DEPARTMENT is stored in IFCCODE. A Nothing string makes Trim
                        ' raise, and the Catch then returns 0.
                        values = values & GetValueToSave(dr("colname"), ACNAME.Trim.ToUpper, dtschema) & ","
                    Case "IFCCODE"
                        values = values & GetValueToSave(dr("colname"), DEPARTMENT.Trim.ToUpper, dtschema) & ","
                    Case "AMT"
                        values = values & GetValueToSave(dr("colname"), AMT, dtschema) & ","
                    Case "AC_TR_TYPE"
                        ' AC_TR_TYPE is fixed to "DOCT", which separates doctor rows from the
                        ' "DIGN" rows SaveDiagnosis writes to the same table.
                        values = values & GetValueToSave(dr("colname"), "DOCT", dtschema) & ","
                    Case "REFERENCE"
                        values = values & GetValueToSave(dr("colname"), REFERENCE.Trim.ToUpper, dtschema) & ","
                    Case Else
                        values = values & GetDefaultColumnValue(dr("colname").ToString, dtschema) & ","
                End Select
            Next
            values = Mid(values, 1, values.Length - 1) & "); commit;"

            ' For an edit, the batch is "start transaction;", then the delete for the old ID, the
            ' insert column list, and finally the values ending in commit. For a new row deleteCmd
            ' is empty, so only the insert remains.
            strsql = "start transaction;" & vbCr & deleteCmd & insertCmd & vbCr & values

            If Not _Services.ExecuteQuery(strsql, True, mysqlConn) Then
                ' On failure, a separate rollback is sent over the same connection to undo the
                ' open transaction.
                _Services.ExecuteQuery("rollback;", True, mysqlConn)
                SaveDoctors = 0
            End If
        Catch ex As Exception
            SaveDoctors = 0
            XtraMessageBox.Show("[DataSaver : SaveDoctors]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dtschema) Then dtschema.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Works like SaveDoctors, but with AC_TR_TYPE "DIGN" and no REFERENCE argument, so that column
    ''' gets its default value.
    ''' </summary>
    Public Function SaveDiagnosis(ByVal TRNASID As Integer, ByVal ACNAME As String, ByVal DEPARTMENT As String, ByVal AMT As Double, ByVal mysqlConn As MySqlConnection) As Integer
        SaveDiagnosis = 0
        Dim strsql As String = ""
        Dim deleteCmd As String = ""
        Dim dtschema As DataTable = New DataTable
        Dim colnames As String = ""
        Dim values As String = ""
        Dim insertCmd As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor
            If TRNASID <> 0 Then
                deleteCmd = "delete from accountmaster where (trnasid=" & TRNASID & ");" & vbCr
            Else
                TRNASID = _Services.GetMaxNo("accountmaster", "TrnasID", "", mysqlConn)
            End If
            SaveDiagnosis = TRNASID

            dtschema = _Services.GetSchema("accountmaster", mysqlConn.Database, mysqlConn).Tables(0)

            strsql = ""
            colnames = ""
            values = ""
            insertCmd = "insert into accountmaster ("
            For Each dr As DataRow In dtschema.Rows
                insertCmd = insertCmd & "`" & dr("colname").ToString.ToLower & "`,"
            Next
            insertCmd = Mid(insertCmd, 1, insertCmd.Length - 1) & ") values ("
            For Each dr As DataRow In dtschema.Rows
                Select Case dr("colname").ToString.ToUpper
                    Case "TRNASID"
                        values = values & GetValueToSave(dr("colname"), TRNASID, dtschema) & ","
                    Case "ACNAME"
                        values = values & GetValueToSave(dr("colname"), ACNAME.Trim.ToUpper, dtschema) & ","
                    Case "IFCCODE"
                        values = values & GetValueToSave(dr("colname"), DEPARTMENT.Trim.ToUpper, dtschema) & ","
                    Case "AMT"
                        values = values & GetValueToSave(dr("colname"), AMT, dtschema) & ","
                    Case "AC_TR_TYPE"
                        values = values & GetValueToSave(dr("colname"), "DIGN", dtschema) & ","
                    Case Else
                        values = values & GetDefaultColumnValue(dr("colname").ToString, dtschema) & ","
                End Select
            Next
            values = Mid(values, 1, values.Length - 1) & "); commit;"

            strsql = "start transaction;" & vbCr & deleteCmd & insertCmd & vbCr & values

            If Not _Services.ExecuteQuery(strsql, True, mysqlConn) Then
                _Services.ExecuteQuery("rollback;", True, mysqlConn)
                SaveDiagnosis = 0
            End If
        Catch ex As Exception
            SaveDiagnosis = 0
            XtraMessageBox.Show("[DataSaver : SaveDiagnosis]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dtschema) Then dtschema.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Creates or replaces one test in diag_items, tied to a diagnosis through DISGNOID, and
    ''' returns its TRNASID or 0. DCD and DIAG are trimmed and upper-cased; delete and insert run in
    ''' one batch as in SaveDoctors.
    ''' </summary>
    Public Function SaveDiagnosisTest(ByVal TRNASID As Integer, ByVal DISGNOID As Integer, ByVal DCD As String, ByVal DIAG As String, ByVal AMOUNT As Double, ByVal mysqlConn As MySqlConnection) As Integer
        SaveDiagnosisTest = 0
        Dim strsql As String = ""
        Dim deleteCmd As String = ""
        Dim dtschema As DataTable = New DataTable
        Dim colnames As String = ""
        Dim values As String = ""
        Dim insertCmd As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor
            If TRNASID <> 0 Then
                deleteCmd = "delete from diag_items where (trnasid=" & TRNASID & ");" & vbCr
            Else
                TRNASID = _Services.GetMaxNo("diag_items", "trnasid", "", mysqlConn)
            End If
            SaveDiagnosisTest = TRNASID

            dtschema = _Services.GetSchema("diag_items", mysqlConn.Database, mysqlConn).Tables(0)

            strsql = ""
            colnames = ""
            values = ""
            insertCmd = "insert into diag_items ("
            For Each dr As DataRow In dtschema.Rows
                insertCmd = insertCmd & "`" & dr("colname").ToString.ToLower & "`,"
            Next
            insertCmd = Mid(insertCmd, 1, insertCmd.Length - 1) & ") values ("
            For Each dr As DataRow In dtschema.Rows
                Select Case dr("colname").ToString.ToUpper
                    Case "TRNASID"
                        values = values & GetValueToSave(dr("colname"), TRNASID, dtschema) & ","
                    Case "DISGNOID"
                        values = values & GetValueToSave(dr("colname"), DISGNOID, dtschema) & ","
                    Case "DCD"
                        values = values & GetValueToSave(dr("colname"), DCD.Trim.ToUpper, dtschema) & ","
                    Case "DIAG"
                        values = values & GetValueToSave(dr("colname"), DIAG.Trim.ToUpper, dtschema) & ","
                    Case "AMOUNT"
                        values = values & GetValueToSave(dr("colname"), AMOUNT, dtschema) & ","
                    Case Else
                        values = values & GetDefaultColumnValue(dr("colname").ToString, dtschema) & ","
                End Select
            Next
            values = Mid(values, 1, values.Length - 1) & "); commit;"

            strsql = "start transaction;" & vbCr & deleteCmd & insertCmd & vbCr & values

            If Not _Services.ExecuteQuery(strsql, True, mysqlConn) Then
                _Services.ExecuteQuery("rollback;", True, mysqlConn)
                SaveDiagnosisTest = 0
            End If
        Catch ex As Exception
            SaveDiagnosisTest = 0
            XtraMessageBox.Show("[DataSaver : SaveDiagnosisTest]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dtschema) Then dtschema.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Inserts one btrans row from the caller's DataRow d and returns True when it ran. Only the
    ''' columns of d's table that IsColumnExistedInSchema finds in btrans are written, in the order
    ''' of d's table, not of the schema.
    ''' </summary>
    Public Function SaveAutoBillTransactions(ByVal billid As Integer, ByVal d As DataRow,
                                              ByVal mysqlConn As MySqlConnection, ByVal counter As Integer, ByVal ccd As Integer) As Boolean
        SaveAutoBillTransactions = False
        Dim dt As New DataTable
        Dim strsql As String = ""
        Dim newid As Integer = 0
        Dim vs As String = ""
        Dim vc As String = ""
        Dim Values As String = ""
        Dim dtschema As New DataTable
        Try
            dt = d.Table
            dtschema = _Services.GetSchema("btrans", mysqlConn.Database, mysqlConn).Tables(0)
            For Each dc As DataColumn In dt.Columns
                If IsColumnExistedInSchema(dc.ColumnName, dtschema) Then
                    Select Case dc.ColumnName.ToUpper
                        Case "TRNASID"
                            vs = vs & dc.ColumnName.ToLower & ","
                            ' The row ID is composed here, not drawn from GetMaxNo: billid padded
                            ' to 12 digits, a dot, then counter padded to 3. Example: billid 57
                            ' and counter 2 give '000000000057.002'. A counter above 999 prints in
                            ' full, e.g. 1000.
                            vc = Format(billid, Replace(Space(12), " ", "0")) & "." & Format(counter, Replace(Space(3), " ", "0"))
                            Values = Values & "'" & vc & "',"
                        Case "BILLTRANSID"
                            vs = vs & dc.ColumnName.ToLower & ","
                            ' BILLTRANSID and COMPANYID come from the arguments, not from the
                            ' values d holds for those columns.
                            Values = Values & billid & ","
                        Case "COMPANYID"
                            vs = vs & dc.ColumnName.ToLower & ","
                            Values = Values & ccd & ","
                        Case Else
                            vs = vs & dc.ColumnName.ToLower & ","
                            ' Each other matching column takes d's own value, formatted by
                            ' GetValueToSave against the btrans schema.
                            Values = Values & GetValueToSave(dc.ColumnName, d.Item(dc.ColumnName), dtschema) & ","
                    End Select
                End If
            Next
            ' If no column of d matches the schema, vs is empty and Mid gets a length of -1, which
            ' raises and ends in the Catch with False.
            vs = Mid(vs, 1, vs.Length - 1)
            Values = Mid(Values, 1, Values.Length - 1)
            strsql = "insert into btrans (" & vs & ") values (" & Values & "); commit;"

            SaveAutoBillTransactions = _Services.ExecuteQuery(strsql, True, mysqlConn)

        Catch ex As Exception
            SaveAutoBillTransactions = False
            XtraMessageBox.Show("[SaveAutoBillTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' dt refers to d.Table, so this Dispose call is made on the caller's own table.
            If Not IsNothing(dt) Then dt.Dispose()
            If Not IsNothing(dtschema) Then dtschema.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Saves e-way details for BILLID and returns True when the statement ran. An existing eway row
    ''' for the bill is updated; otherwise a new row is inserted.
    ''' </summary>
    Public Function SaveEwayDetails(ByVal BILLID As Integer, ByVal EWAY_NO As String, ByVal EWAY_DT As Date,
                                    ByVal SUP_TYPE As String, ByVal SUB_TYPE As String, ByVal DOC_TYPE As String, ByVal EWAY_MODE As String, ByVal DISTANCE As Double,
                                    ByVal VHECLNO As String, ByVal AIRWAY_NO As String, ByVal AIRWAY_DT As Date, ByVal VHECLTYP As String,
                                    ByVal TRANSTYPE As String, ByVal HSN_CODES As String, ByVal MySqlConn As MySqlConnection) As Boolean

        SaveEwayDetails = False
        Dim strsql As String = ""
        Dim dtschema As DataTable = New DataTable
        Dim colnames As String = ""
        Dim values As String = ""
        Dim insertCmd As String = ""
        Try
            Cursor.Current = Cursors.WaitCursor
            ' IsEntryExist chooses between update and insert by looking for a row with this
            ' billid, which keeps a single eway row per bill.
            If Not IsNothing(_commonfnc.IsEntryExist("eway", "billid", "billid", BILLID, MySqlConn, "")) Then
                ' Text values pass through EscapeSqlText before being placed inside quotes, both
                ' dates are written as yyyy/MM/dd, and DISTANCE is concatenated unquoted as a
                ' number.
                strsql = "update eway set eway_no='" & EscapeSqlText(EWAY_NO) & "',eway_dt='" & EWAY_DT.ToString("yyyy/MM/dd") & "',sup_type='" & EscapeSqlText(SUP_TYPE) & "',sub_type='" & EscapeSqlText(SUB_TYPE) & "',doc_type='" & EscapeSqlText(DOC_TYPE) & "',eway_mode='" & EscapeSqlText(EWAY_MODE) & "',distance=" & DISTANCE & ",vheclno='" & EscapeSqlText(VHECLNO) & "',airway_no='" & EscapeSqlText(AIRWAY_NO) & "',airway_dt='" & AIRWAY_DT.ToString("yyyy/MM/dd") & "',vhecltyp='" & EscapeSqlText(VHECLTYP) & "',transtype='" & EscapeSqlText(TRANSTYPE) & "',hsn_codes='" & EscapeSqlText(HSN_CODES) & "' where (billid=" & BILLID & "); commit;"
            Else
                dtschema = _Services.GetSchema("eway", MySqlConn.Database, MySqlConn).Tables(0)

                strsql = ""
                colnames = ""
                values = ""
                insertCmd = "insert into eway ("
                For Each dr As DataRow In dtschema.Rows
                    insertCmd = insertCmd & "`" & dr("colname").ToString.ToLower & "`,"
                Next
                insertCmd = Mid(insertCmd, 1, insertCmd.Length - 1) & ") values ("
                For Each dr As DataRow In dtschema.Rows
                    Select Case dr("colname").ToString.ToUpper
                        Case "BILLID"
                            values = values & GetValueToSave(dr("colname"), BILLID, dtschema) & ","
                        Case "EWAY_NO"
                            ' Only EWAY_NO is trimmed and upper-cased on insert. The update branch
                            ' stores it as given, so the two branches can store different text for
                            ' the same input.
                            values = values & GetValueToSave(dr("colname"), EWAY_NO.Trim.ToUpper, dtschema) & ","
                        Case "EWAY_DT"
                            ' The dates go in as formatted text, not as Date values, in the same
                            ' format the update branch uses.
                            values = values & GetValueToSave(dr("colname"), EWAY_DT.ToString("yyyy/MM/dd"), dtschema) & ","
                        Case "SUP_TYPE"
                            values = values & GetValueToSave(dr("colname"), SUP_TYPE, dtschema) & ","
                        Case "SUB_TYPE"
                            values = values & GetValueToSave(dr("colname"), SUB_TYPE, dtschema) & ","
                        Case "DOC_TYPE"
                            values = values & GetValueToSave(dr("colname"), DOC_TYPE, dtschema) & ","
                        Case "EWAY_MODE"
                            values = values & GetValueToSave(dr("colname"), EWAY_MODE, dtschema) & ","
                        Case "DISTANCE"
                            values = values & GetValueToSave(dr("colname"), DISTANCE, dtschema) & ","
                        Case "VHECLNO"
                            values = values & GetValueToSave(dr("colname"), VHECLNO, dtschema) & ","
                        Case "AIRWAY_NO"
                            values = values & GetValueToSave(dr("colname"), AIRWAY_NO, dtschema) & ","
                        Case "AIRWAY_DT"
                            values = values & GetValueToSave(dr("colname"), AIRWAY_DT.ToString("yyyy/MM/dd"), dtschema) & ","
                        Case "VHECLTYP"
                            values = values & GetValueToSave(dr("colname"), VHECLTYP, dtschema) & ","
                        Case "TRANSTYPE"
                            values = values & GetValueToSave(dr("colname"), TRANSTYPE, dtschema) & ","
                        Case "HSN_CODES"
                            values = values & GetValueToSave(dr("colname"), HSN_CODES, dtschema) & ","
                        Case Else
                            values = values & GetDefaultColumnValue(dr("colname").ToString, dtschema) & ","
                    End Select
                Next
                values = Mid(values, 1, values.Length - 1) & "); commit;"

                ' This insert runs without start transaction or rollback; the statement ends with
                ' its own commit.
                strsql = insertCmd & vbCr & values
            End If

            SaveEwayDetails = _Services.ExecuteQuery(strsql, True, MySqlConn)
        Catch ex As Exception
            SaveEwayDetails = False
            XtraMessageBox.Show("[DataSaver : SaveEwayDetails]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Returns the text with MySqlHelper.EscapeString applied so it can be placed inside a quoted
    ''' SQL literal; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(text)
    End Function

End Class
