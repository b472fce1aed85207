' Builds DataTables for printed reports: an HSN-wise GST summary that is accumulated row by row, a
' broker's bill and receipt ledger from a four-part SQL union, and user action log and GSTR1 bill
' sets from MySQL stored procedures. WriteHSNData asks IsHSNExisted whether a code already has a
' row in the caller's table, then either adds a row or merges into it, so callers invoke it once
' per source row against the same maindata. The query methods share the class's _CONN connection
' and _ReportParam fields, which must be set before calling. Each method shows errors in a message
' box and returns whatever table it has built.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Partial Public Class Printer

#Region "GST REPORT HSN WISE"

    ''' <summary>
    ''' Merges one source row into maindata, keyed by HSN code. Item-level quantities and values
    ''' come from hsndatarow, and invoice totals (TAMT and the TOT_ taxes) come from taxdatarow.
    ''' maindata must already have every target column. DESC1 and PER are taken only from the first
    ''' row seen for a code.
    ''' </summary>
    Private Sub WriteHSNData(maindata As DataTable, hsndatarow As DataRow, taxdatarow As DataRow)

        Dim targetrow As DataRow
        Dim drs() As DataRow = Nothing
        Dim hsncode As String = ""
        ' The accumulators start at zero on every call, so each += below only loads the existing
        ' row's value before the incoming value is added.
        Dim l_QTY As Double = 0.0
        Dim l_PCS As Integer = 0
        Dim l_AMOUNT As Double = 0.0
        Dim l_ACC_VALUE_ITEM As Double = 0.0
        Dim l_IGST_AMT_ITEM As Double = 0.0
        Dim l_CGST_AMT_ITEM As Double = 0.0
        Dim l_SGST_AMT_ITEM As Double = 0.0
        Dim l_ACC_VALUE As Double = 0.0
        Dim l_IGST_AMT As Double = 0.0
        Dim l_CGST_AMT As Double = 0.0
        Dim l_SGST_AMT As Double = 0.0
        Dim l_CESS As Double = 0.0

        Try
            hsncode = hsndatarow("hsn")

            ' The first occurrence of a code creates the row. Any later occurrence sums into that
            ' row in place.
            If Not IsHSNExisted(hsncode, maindata) Then
                targetrow = maindata.NewRow()
                targetrow("HSN") = hsndatarow("HSN")
                targetrow("DESC1") = hsndatarow("DESC1")
                targetrow("PER") = hsndatarow("PER")
                targetrow("QTY") = hsndatarow("QTY")
                targetrow("PCS") = hsndatarow("PCS")
                targetrow("AMOUNT") = hsndatarow("AMOUNT")
                targetrow("ACC_VALUE_ITEM") = hsndatarow("ACC_VALUE_ITEM")
                targetrow("IGST_AMT_ITEM") = hsndatarow("IGST_AMT_ITEM")
                targetrow("CGST_AMT_ITEM") = hsndatarow("CGST_AMT_ITEM")
                targetrow("SGST_AMT_ITEM") = hsndatarow("SGST_AMT_ITEM")
                ' Tax columns are read from taxdatarow rather than hsndatarow, so each call adds
                ' that invoice's totals.
                targetrow("ACC_VALUE") = taxdatarow("TAMT")
                targetrow("IGST_AMT") = taxdatarow("TOT_IGST")
                targetrow("CGST_AMT") = taxdatarow("TOT_CGST")
                targetrow("SGST_AMT") = taxdatarow("TOT_SGST")
                ' CESS is written as 0 in both branches.
                targetrow("CESS") = 0
                maindata.Rows.Add(targetrow)
            Else

                ' Example: a row for the code holds QTY 10 and hsndatarow brings QTY 5, so the row
                ' is updated to 15. The same sum is done for each amount column.
                drs = maindata.Select("hsn='" & hsncode & "'")
                If drs.Length > 0 Then
                    l_QTY += drs(0)("QTY")
                    l_PCS += drs(0)("PCS")
                    l_AMOUNT += drs(0)("AMOUNT")

                    l_ACC_VALUE_ITEM += drs(0)("ACC_VALUE_ITEM")
                    l_IGST_AMT_ITEM += drs(0)("IGST_AMT_ITEM")
                    l_CGST_AMT_ITEM += drs(0)("CGST_AMT_ITEM")
                    l_SGST_AMT_ITEM += drs(0)("SGST_AMT_ITEM")

                    l_ACC_VALUE += drs(0)("ACC_VALUE")
                    l_IGST_AMT += drs(0)("IGST_AMT")
                    l_CGST_AMT += drs(0)("CGST_AMT")
                    l_SGST_AMT += drs(0)("SGST_AMT")
                    l_CESS += drs(0)("CESS")
                End If

                drs(0)("QTY") = l_QTY + hsndatarow("QTY")
                drs(0)("PCS") = l_PCS + hsndatarow("PCS")
                drs(0)("AMOUNT") = l_AMOUNT + hsndatarow("AMOUNT")

                drs(0)("ACC_VALUE_ITEM") = l_ACC_VALUE_ITEM + hsndatarow("ACC_VALUE_ITEM")
                drs(0)("IGST_AMT_ITEM") = l_IGST_AMT_ITEM + hsndatarow("IGST_AMT_ITEM")
                drs(0)("CGST_AMT_ITEM") = l_CGST_AMT_ITEM + hsndatarow("CGST_AMT_ITEM")
                drs(0)("SGST_AMT_ITEM") = l_SGST_AMT_ITEM + hsndatarow("SGST_AMT_ITEM")

                drs(0)("ACC_VALUE") = l_ACC_VALUE + taxdatarow("TAMT")
                drs(0)("IGST_AMT") = l_IGST_AMT + taxdatarow("TOT_IGST")
                drs(0)("CGST_AMT") = l_CGST_AMT + taxdatarow("TOT_CGST")
                drs(0)("SGST_AMT") = l_SGST_AMT + taxdatarow("TOT_SGST")
                drs(0)("CESS") = 0

            End If

        Catch ex As Exception
            ' The error is shown and swallowed, so the caller carries on with maindata as it
            ' stands.
            XtraMessageBox.Show(("[WriteHSNData]" + vbCrLf + ex.Message), My.Application.Info.Title + " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            targetrow = Nothing : drs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when maindata already holds a row whose hsn column equals hsncode. On an
    ''' exception it shows the message and returns False.
    ''' </summary>
    Private Function IsHSNExisted(hsncode As String, maindata As DataTable) As Boolean

        IsHSNExisted = False
        Dim drs() As DataRow = Nothing
        Try
            drs = maindata.Select("hsn='" & hsncode & "'")
            IsHSNExisted = (drs.Length > 0)
        Catch ex As Exception
            XtraMessageBox.Show(("[IsHSNExisted]" + vbCrLf + ex.Message), My.Application.Info.Title + " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            drs = Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Builds a ledger for the id matched against recdtrn_trans_ag.Broker. Output columns carry the
    ''' _COMN suffix. Amount columns default to 0 and string columns to empty.
    ''' </summary>
    Private Function GetBillDetails(billid As Integer) As DataTable
        Dim _BILLDATA As DataTable = New DataTable
        Dim _SQL As String = ""
        Dim _RESULTTABLE As DataTable = New DataTable

        Dim _ROWNEW As DataRow


        Dim _RECVAMT As Double = 0
        Dim _RGPAIDAMT As Double = 0

        Try
            ' The schema is created before the query runs, so the caller gets these columns even
            ' when the query fails or returns no rows.
            _RESULTTABLE.Columns.Add("BNO_COMN", GetType(String)).DefaultValue = ""
            _RESULTTABLE.Columns.Add("BDT_COMN", GetType(Date))
            _RESULTTABLE.Columns.Add("BIL_AMT_COMN", GetType(Double)).DefaultValue = 0
            _RESULTTABLE.Columns.Add("RECDAMT_COMN", GetType(Double)).DefaultValue = 0
            _RESULTTABLE.Columns.Add("RECDDT_COMN", GetType(Date))
            _RESULTTABLE.Columns.Add("RGAMT_COMN", GetType(Double)).DefaultValue = 0
            _RESULTTABLE.Columns.Add("RGPAID_COMN", GetType(Double)).DefaultValue = 0
            _RESULTTABLE.Columns.Add("REMARKS_COMN", GetType(String)).DefaultValue = ""

            ' Four branches joined by UNION ALL each put a record's CrAmount into a different
            ' column. TypeID 0 rows put it in RGAMT and take the bill net amount and received date
            ' from billmaster through the left join; both are null when no bill matches.
            ' ALBehavior RGB rows put it in RGAMT, RGP rows in RGPAID, and TypeID -1 rows in
            ' RECDAMT. UNION ALL keeps every row, so a record that meets two conditions appears
            ' once per branch.
            _SQL = "SELECT recdtrn_trans_ag.BillOrChqDate as BDT," &
                                "recdtrn_trans_ag.BillOrCheqNo AS BNO," &
                                "billmaster.RECD_DT AS RECDDT," &
                                "billmaster.NetAmount as BIL_AMT," &
                                "0 AS RECDAMT," &
                                "recdtrn_trans_ag.CrAmount AS RGAMT," &
                                 " 0 AS RGPAID,recdtrn_trans_ag.Remarks AS REMARKS " &
                                  "FROM recdtrn_trans_ag left join billmaster on (billmaster.TrnasID=recdtrn_trans_ag.BillID) " &
                                 "WHERE (recdtrn_trans_ag.TypeID=0) and (recdtrn_trans_ag.Broker=" & billid & ") UNION ALL " &
                                 "SELECT recdtrn_trans_ag.BillOrChqDate as BDT,recdtrn_trans_ag.BillOrCheqNo AS BNO,recdtrn_trans_ag.BillOrChqDate AS RECDDT, 0 as BIL_AMT," &
                                "0 AS RECDAMT,recdtrn_trans_ag.CrAmount AS RGAMT, 0 AS RGPAID,recdtrn_trans_ag.Remarks AS REMARKS " &
                                "FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.ALBehavior='RGB') and (recdtrn_trans_ag.Broker=" & billid & ") UNION ALL " &
                                "SELECT recdtrn_trans_ag.BillOrChqDate as BDT,recdtrn_trans_ag.BillOrCheqNo AS BNO," &
                                "recdtrn_trans_ag.BillOrChqDate AS RECDDT,0 as BIL_AMT,0 AS RECDAMT," &
                                "0 AS RGAMT,recdtrn_trans_ag.CrAmount AS RGPAID,recdtrn_trans_ag.Remarks AS REMARKS " &
                                  "FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.ALBehavior='RGP') and " &
                                "(recdtrn_trans_ag.Broker=" & billid & ") UNION ALL " &
                                "SELECT recdtrn_trans_ag.BillOrChqDate as BDT,recdtrn_trans_ag.BillOrCheqNo AS BNO,recdtrn_trans_ag.BillOrChqDate AS RECDDT," &
                                " 0 as BIL_AMT,recdtrn_trans_ag.crAmount AS RECDAMT,0 AS RGAMT," &
                                " 0 AS RGPAID, recdtrn_trans_ag.Remarks AS REMARKS " &
                                "FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.TypeID=-1) and " &
                                " (recdtrn_trans_ag.Broker=" & billid & ");"
            ' Only the first table of the result set is used.
            _BILLDATA = _Services.ExecuteQuery(_SQL, _CONN).Tables(0)
            If _BILLDATA.Rows.Count > 0 Then
                ' Each query row is copied column by column into the fixed result schema.
                For Each records As DataRow In _BILLDATA.Rows
                    _ROWNEW = _RESULTTABLE.NewRow
                    _ROWNEW("BNO_COMN") = records("BNO")
                    _ROWNEW("BDT_COMN") = records("BDT")
                    _ROWNEW("BIL_AMT_COMN") = records("BIL_AMT")
                    _ROWNEW("RECDAMT_COMN") = records("RECDAMT")
                    _ROWNEW("RECDDT_COMN") = records("RECDDT")
                    _ROWNEW("RGAMT_COMN") = records("RGAMT")
                    _ROWNEW("RGPAID_COMN") = records("RGPAID")
                    _ROWNEW("REMARKS_COMN") = records("REMARKS")
                    _RESULTTABLE.Rows.Add(_ROWNEW)
                Next
            End If

        Catch ex As Exception

            XtraMessageBox.Show("[GetBillDetails]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _ROWNEW = Nothing
            ' The raw query table is disposed, and the separately built _RESULTTABLE is returned
            ' with whatever rows were added before any error.
            If Not IsNothing(_BILLDATA) Then _BILLDATA.Dispose()
        End Try

        Return _RESULTTABLE
    End Function

    ''' <summary>
    ''' Runs the useractionlog stored procedure with _ReportParamPeriod and _ReportParamWhere. It
    ''' returns the rows in a table named USERLOG, or an empty USERLOG table on error.
    ''' </summary>
    Private Function GetUserActionLogReport() As DataTable
        GetUserActionLogReport = New DataTable("USERLOG")
        Try

            ' The Using block disposes only the adapter, while _CONN stays with the class. Fill
            ' opens the connection if it is closed and returns it to its prior state.
            Using _DA As New MySqlDataAdapter("useractionlog", _CONN)
                ' The command timeout reuses the connection's timeout value.
                _DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _DA.SelectCommand.CommandType = CommandType.StoredProcedure
                _DA.SelectCommand.Parameters.AddWithValue("pPERIOD", _ReportParamPeriod)
                _DA.SelectCommand.Parameters.AddWithValue("PWHERE", _ReportParamWhere)
                _DA.Fill(GetUserActionLogReport)
            End Using

        Catch ex As Exception
            XtraMessageBox.Show("[GetUserActionLogReport]" + vbCrLf + ex.Message, My.Application.Info.Title + " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function


    ''' <summary>
    ''' Passes the report where, period, title and having strings to GSTR1_BILL unchanged, with empty
    ''' group-by and order-by (the procedure's own apply). On error an empty GSTR1_BILL table is returned.
    ''' </summary>
    Private Function GetGSTR1_Bills() As DataTable
        ' Naming the table before Fill keeps the GSTR1_BILL name whether the fill succeeds or not.
        GetGSTR1_Bills = New DataTable("GSTR1_BILL")
        Try
            Using _DA As New MySqlDataAdapter("GSTR1_BILL", _CONN)
                _DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _DA.SelectCommand.CommandType = CommandType.StoredProcedure
                ' Parameters are bound by name, so these names must match the procedure's declared
                ' parameters.
                _DA.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _DA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _DA.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", _ReportParamTitle)
                _DA.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _DA.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", "")
                _DA.SelectCommand.Parameters.AddWithValue("ST_ORDERBY", "")
                _DA.Fill(GetGSTR1_Bills)
            End Using

        Catch ex As Exception
            ' The message is shown and the function returns the table it started with.
            XtraMessageBox.Show("[GetGSTR1_Bills]" + vbCrLf + ex.Message, My.Application.Info.Title + " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
