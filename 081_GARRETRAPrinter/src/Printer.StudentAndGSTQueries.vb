' Loads report data for the Printer class. Each function runs a MySQL stored procedure or a SQL
' query over the shared connection _CONN and returns a named DataTable. The procedures take their
' inputs from the _ReportParam* fields, so the caller must set the fields a report needs before
' calling its loader. Every function catches its own exception, shows it in a message box and
' still returns the table, which may then be empty or partly filled. GetHSNGSTSummary runs one
' grouped query per bill id taken from a tax table, and hands each grouped row to WriteHSNData to
' build the HSN summary.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class Printer

    '<ReportParam: AGENCY PO BALANCE ORDER LIST REPORT>
    '<ReportParam: AGENCY TRANSACTION REGISTER REPT/BANK ENTRY REG> 
    '<ReportParam : CONFIRMATION LEDGER STACKED BY DATE>
    '<ReportParam : HANDWORK PENDING>
    '<ReportParam : GST Register Report>
    '<ReportParam : Student Fee List>

    'REP_PCARDREG
    Private Function GetPateintCardRegister() As DataTable
        ' The table is created before the Try block, so if the procedure fails the caller still
        ' gets a table with this name, only empty.
        Dim DT As New DataTable("PCARDREG")
        Try
            Using MySqlDA As New MySqlDataAdapter("REP_PCARDREG", _CONN)
                ' The command reuses the connection's timeout value, in seconds, instead of the
                ' command's own default, so long-running reports get the same limit as opening the
                ' connection.
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                ' The parameter names must match the parameters declared by the stored procedure.
                ' AddWithValue takes each parameter's type from the current value of the field.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)

                ' Fill opens the connection if it is closed and closes it again afterwards; if the
                ' connection is already open, it leaves it open.
                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            ' The bracketed method name tells the user which loader failed. The exception is not
            ' rethrown, so the report goes on with whatever DT holds.
            XtraMessageBox.Show("[GetPateintCardRegister]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function
    Private Function GetDiagnosisRegister() As DataTable
        Dim DT As New DataTable("DIAGNOSISREG")
        Try
            ' Here the procedure and the table share the name DIAGNOSISREG, and only the filter
            ' and period are passed.
            Using MySqlDA As New MySqlDataAdapter("DIAGNOSISREG", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetDiagnosisRegister]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function


    'CONFIR_GROUP_LDGR
    Private Function GetConfmLedger() As DataTable
        Dim DT As New DataTable("LEDGER")
        Try
            ' _ReportParamEntryDateWise chooses between the group-ledger and the account-ledger
            ' procedure. Both receive the same dates, companies and HAVING values; only the
            ' meaning of the third value changes.
            If _ReportParamEntryDateWise Then
                Using MySqlDA As New MySqlDataAdapter("CONFIR_GROUP_LDGR", _CONN)
                    MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pFROMDT", _ReportParamFromDate)
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pCOMPANIES", _ReportParamSelectedCompanies)
                    ' In this branch _ReportParamOrderby carries the group ids, not an ordering
                    ' clause.
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pGROUPIDS", _ReportParamOrderby)
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pTODT", _ReportParamToDate)
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                    MySqlDA.Fill(DT)
                End Using
            Else
                Using MySqlDA As New MySqlDataAdapter("CONFIR_AC_LDGR", _CONN)
                    MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pFROMDT", _ReportParamFromDate)
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pCOMPANIES", _ReportParamSelectedCompanies)
                    ' In this branch the same _ReportParamOrderby field is sent as the account id.
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pACID", _ReportParamOrderby)
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pTODT", _ReportParamToDate)
                    MySqlDA.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                    MySqlDA.Fill(DT)
                End Using
            End If


        Catch ex As Exception
            XtraMessageBox.Show("[GetConfmLedger]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function
    'JOBPENDING
    Private Function GetHandworkPending() As DataTable
        ' The pending-work procedure takes eight inputs, including table names and join text, so
        ' all of those fields must be set before this call.
        Dim DT As New DataTable("JOBPNDLIST")
        Try
            Using MySqlDA As New MySqlDataAdapter("JOBPENDING", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                ' ST_PRNT_TBLE and ST_CHLD_TBLE receive the parent and child table names held in
                ' the report parameters.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PRNT_TBLE", _ReportParamParentTable)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_CHLD_TBLE", _ReportParamChildTable)
                ' The joins text and the condition column are passed under the generic names
                ' ST_PSRK_01 and ST_PSRK_02.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PSRK_01", _ReportParamJoins)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PSRK_02", _ReportParamConditionColumn)
                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetHandworkPending]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function
    'ITEM LIST
    Private Function GetProductBarcode() As DataTable
        ' This loader ignores every report parameter and reads the whole barcodes table through
        ' _COMNFUNC.GetData.
        Dim DT As New DataTable("ITMCDBARCD")
        Dim strSQL As String
        strSQL = "select * from barcodes;"
        Try
            ' The table returned by GetData replaces the one created above. If GetData throws, DT
            ' stays the empty table created above.
            DT = _COMNFUNC.GetData(strSQL, _CONN, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GetProductBarcode]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function
    'REP_JOURNAL_REG
    Private Function GetJournalRegister() As DataTable
        Dim DT As New DataTable("JRNLREG")
        Try
            Using MySqlDA As New MySqlDataAdapter("REP_JOURNAL_REG", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetJournalRegister]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function
    'REP_STUDENT_MST
    Private Function GetStudentMaster() As DataTable
        ' The student master report is filtered by the WHERE value alone.
        Dim DT As New DataTable("STUDENT_MST")
        Try
            Using MySqlDA As New MySqlDataAdapter("REP_STUDENT_MST", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetStudentMaster]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function

    ''' <summary>
    ''' Fee receipts reuse general-purpose parameter fields for receipt-specific values, as the
    ''' parameter names below show.
    ''' </summary>
    Private Function GetStudentFeeReceipt() As DataTable
        Dim DT As New DataTable("STUD_RECPT")
        Try
            Using MySqlDA As New MySqlDataAdapter("REP_STUDENT_FEE_RECPT", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                ' _ReportParamOrderby is sent as ST_AMT_WORDS here, and _ReportParamJoins is sent
                ' as ST_DUE_MNTH, so the caller must fill those fields with those values.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_AMT_WORDS", _ReportParamOrderby)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_DUE_MNTH", _ReportParamJoins)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetStudentFeeReceipt]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function

    ''' <summary>
    ''' The fee list sends the period under ST_REP_PERIOD, not ST_PERIOD as most of the other
    ''' procedures do.
    ''' </summary>
    Private Function GetStudentFeeList() As DataTable
        Dim DT As New DataTable("STUD_FEE_LIST")
        Try
            Using MySqlDA As New MySqlDataAdapter("REP_STUDENT_FEE_LIST", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_REP_PERIOD", _ReportParamPeriod)
                ' _ReportParamBasicAmount is passed only by this loader.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_BASICAMT", _ReportParamBasicAmount)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetStudentFeeList]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function


    ''' <summary>
    ''' The pending purchase-order report passes the same four filter and title values as several
    ''' registers above.
    ''' </summary>
    Private Function GetAgencyPOPending() As DataTable
        Dim DT As New DataTable("AG_PO_PENDING")
        Try
            Using MySqlDA As New MySqlDataAdapter("AG_PO_PENDING", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAgencyPOPending]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function

    Private Function GetAgencyPendingList() As DataTable
        Dim DT As New DataTable("AGPENDING")
        Try
            ' The table name AGPENDING differs from the procedure name AG_PENDINGLST.
            Using MySqlDA As New MySqlDataAdapter("AG_PENDINGLST", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                ' _ReportParamGroupby carries a separate filter, sent as ST_FRDCHQ_WHERE, not a
                ' grouping clause.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_FRDCHQ_WHERE", _ReportParamGroupby)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                ' This loader passes _ReportParamOrderby as a real ORDER BY value, unlike its
                ' other uses in this file.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", _ReportParamOrderby)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAgencyPendingList]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function
    'GST REGISTER [GST_TRANS] 

    Private Function GetGSTRegister() As DataTable
        Dim DT As New DataTable("GST_REG")
        Try
            ' GST_TRANS names the title parameter ST_REPTITLE, without the underscore used
            ' elsewhere. The name must match the procedure exactly.
            Using MySqlDA As New MySqlDataAdapter("GST_TRANS", _CONN)
                MySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", _ReportParamTitle)
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                ' The account year is passed only to the GST register.
                MySqlDA.SelectCommand.Parameters.AddWithValue("ST_ACYEAR", _ReportParamAcYear)

                MySqlDA.Fill(DT)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetGSTRegister]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function

    ''' <summary>
    ''' taxdatatable must hold an "id" column of bill ids. The result has one row set per bill, each
    ''' built from that bill's lines grouped by HSN code and passed through WriteHSNData.
    ''' </summary>
    Private Function GetHSNGSTSummary(ByVal taxdatatable As DataTable) As DataTable
        Dim DT As New DataTable("GST_HSN_SUMRY")
        Dim StrSql As String = ""
        Dim hsnData As New DataTable
        Dim Trnasid As Long = 0
        Try
            ' This query filters on TrnasID=-1 and is used only to get the column names and types,
            ' so DT gets the same layout as the per-bill query below. The HSN is the line's
            ' HSNCODE, or the item master's code when the line's code is blank after trimming, or
            ' a single space when both are null.
            StrSql = "select ifnull((case " _
                     & "when LENGTH(TRIM(btrans.HSNCODE))=0 THEN itemmaster.HSNCODE " _
                     & "ELSE btrans.HSNCODE END),space(1)) AS HSN," _
                     & "ifnull(btrans.DESC1,space(1)) as DESC1,ifnull(btrans.PER,space(1)) as PER," _
                     & "ifnull(sum(btrans.QTY),0) as QTY," _
                     & "ifnull(sum(btrans.AMOUNT),0) AS AMOUNT," _
                     & "IFNULL(sum(btrans.ACC_VALUE),0) AS ACC_VALUE_ITEM,ifnull(sum(btrans.IGST_AMT),0) AS IGST_AMT_ITEM,ifnull(sum(btrans.CGST_AMT),0) AS CGST_AMT_ITEM,ifnull(sum(btrans.SGST_AMT),0) AS SGST_AMT_ITEM,0 AS ACC_VALUE,0 AS IGST_AMT,0 AS CGST_AMT,0 AS SGST_AMT,0 AS CESS,ifnull(sum(btrans.PCS),0) as PCS FROM BILLMASTER" _
                     & " left join BTRANS on (BTRANS.BILLTRANSID=BILLMASTER.TrnasID)" _
                     & " left join itemmaster on (itemmaster.TRNASID=BTRANS.ITEMCODE)" _
                     & " WHERE (BILLMASTER.TrnasID=-1) GROUP BY HSN; "
            hsnData = _COMNFUNC.GetData(StrSql, _CONN, False)
            ' Only the column names and data types are copied; no constraints or rows come across.
            For Each dc As DataColumn In hsnData.Columns
                DT.Columns.Add(dc.ColumnName, dc.DataType)
            Next
            ' CLng fails on a null or non-numeric id. The Catch block then stops the loop, and DT
            ' keeps only the rows written for earlier bills.
            For Each dr As DataRow In taxdatatable.Rows
                Trnasid = CLng(dr.Item("id"))
                ' The id is built into the SQL text; because it is a Long, only digits and a sign
                ' can appear. For example, id 42 with two lines coded 6109 and one coded 6205
                ' gives two rows, and the 6109 row holds the summed QTY, AMOUNT and tax of both
                ' lines. ACC_VALUE, the IGST, CGST and SGST amounts and CESS come back as literal
                ' zeros next to the per-item sums.
                StrSql = "select ifnull((case " _
                         & "when LENGTH(TRIM(btrans.HSNCODE))=0 THEN itemmaster.HSNCODE " _
                         & "ELSE btrans.HSNCODE END),space(1)) AS HSN," _
                         & "ifnull(btrans.DESC1,space(1)) as DESC1,ifnull(btrans.PER,space(1)) as PER," _
                         & "ifnull(sum(btrans.QTY),0) as QTY," _
                         & "ifnull(sum(btrans.AMOUNT),0) AS AMOUNT," _
                         & "IFNULL(sum(btrans.ACC_VALUE),0) AS ACC_VALUE_ITEM,ifnull(sum(btrans.IGST_AMT),0) AS IGST_AMT_ITEM,ifnull(sum(btrans.CGST_AMT),0) AS CGST_AMT_ITEM,ifnull(sum(btrans.SGST_AMT),0) AS SGST_AMT_ITEM,0 AS ACC_VALUE,0 AS IGST_AMT,0 AS CGST_AMT,0 AS SGST_AMT,0 AS CESS,ifnull(sum(btrans.PCS),0) as PCS FROM BILLMASTER" _
                         & " left join BTRANS on (BTRANS.BILLTRANSID=BILLMASTER.TrnasID)" _
                         & " left join itemmaster on (itemmaster.TRNASID=BTRANS.ITEMCODE)" _
                         & " WHERE (BILLMASTER.TrnasID=" & Trnasid & ") GROUP BY HSN; "
                ' The previous bill's rows and columns are dropped before the variable is pointed
                ' at the fresh result.
                hsnData.Reset()
                hsnData.Clear()
                hsnData = _COMNFUNC.GetData(StrSql, _CONN, False)
                For Each r As DataRow In hsnData.Rows
                    ' WriteHSNData receives the output table, one grouped HSN row and the source
                    ' tax row, so values from the tax row can go into each row written to DT.
                    WriteHSNData(DT, r, dr)
                Next
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetHSNGSTSummary]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally disposes the last table held in hsnData whether the loop finished or failed.
            ' DT is returned either way.
            hsnData.Dispose()
        End Try
        Return DT
    End Function
End Class
