' Builds the data behind the bank reconciliation report from the GARRETRA ledger table, for the
' bank account and companies chosen on the form. PopulateData is the entry point: it fetches a
' company header, then calls GetBankStmtBal, GetUnclearedEntries and GetAccountBalance. Each of
' those reads cmbbnkac.Tag, cmbCompany.EditValue and the two date boxes itself, so these controls
' must hold valid values first. The results are merged into one flat BANKRECON table in which
' every uncleared entry row also carries the header, book balance and statement balance values.
' Exceptions raised inside a method's Try block are shown in a message box, and the method returns
' whatever it had built.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Utility
Imports GARRETRA.Core.Config
Imports RaldaDor.Common
Imports RaldaDor.Services
Imports DevExpress.XtraGrid.Views.Base
Imports System.text
Imports DevExpress.XtraBars

Partial Public Class xtraReconciliation
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function GetBankStmtBal() As DataTable
        GetBankStmtBal = New DataTable
        Dim DtOpBal As New DataTable
        Dim DtClgBal As New DataTable
        Dim DtTodateBal As New DataTable
        Dim drow As DataRow
        Dim Sqlstr As String = ""

        ' The account id comes from the combo's Tag. The company text is placed verbatim inside
        ' the SQL IN (...) lists, so it must be a comma-separated list of ids that MySQL accepts.
        Dim AcID As Integer = Val(cmbbnkac.Tag)

        Dim CoIDs As String = cmbCompany.EditValue.ToString

        ' These parses run before the Try, so an unparsable date goes to the caller instead of
        ' this method's message box. The yyyy/MM/dd strings are compared against ClearingDate and
        ' AcDate in SQL.
        Dim Todateord As String = Date.Parse(Me.txtToDate.Text).ToString("yyyy/MM/dd")
        Dim FromDateOrd As String = Date.Parse(Me.txtFrmDate.Text).ToString("yyyy/MM/dd")
        Dim BKRECNPERIOD As String = txtFrmDate.Text + " to " + txtToDate.Text
        Dim BKRECNDATE As String = txtToDate.Text
        Dim BKRECNBANK As String = cmbbnkac.Text

        Try
            ' The statement-balance schema. Each numeric column defaults to 0, so any value not
            ' set below stays zero.
            GetBankStmtBal.Columns.Add("RECN_PERIOD", GetType(System.String)).DefaultValue = ""
            GetBankStmtBal.Columns.Add("END_DATE", GetType(System.String)).DefaultValue = ""
            GetBankStmtBal.Columns.Add("BANK_NAME", GetType(System.String)).DefaultValue = ""
            GetBankStmtBal.Columns.Add("BNK_STMT_BAL_OP", GetType(System.Double)).DefaultValue = 0
            GetBankStmtBal.Columns.Add("BNK_STMT_BAL_DR", GetType(System.Double)).DefaultValue = 0
            GetBankStmtBal.Columns.Add("BNK_STMT_BAL_CR", GetType(System.Double)).DefaultValue = 0
            GetBankStmtBal.Columns.Add("BNK_STMT_BAL", GetType(System.Double)).DefaultValue = 0
            GetBankStmtBal.Columns.Add("OP_AS_PER_BOOK", GetType(System.Double)).DefaultValue = 0
            GetBankStmtBal.Columns.Add("OP_AS_PER_STMT_BAL", GetType(System.Double)).DefaultValue = 0
            GetBankStmtBal.Columns.Add("OP_AS_PER_RECN_TOTAL", GetType(System.Double)).DefaultValue = 0
            GetBankStmtBal.Columns.Add("OP_CLG_BAL", GetType(System.Double)).DefaultValue = 0

            Dim TotClgAmt As Double = 0
            ' OPBAL nets the BillID -100 rows. RECN_BAL nets the reconciliation rows for the
            ' same account and companies, and IFNULL turns "no reconciliation rows" into 0.
            Sqlstr = "SELECT (SUM(GARRETRA.DrAmount)-SUM(GARRETRA.CrAmount)) AS OPBAL," & _
                "GARRETRA.ALOnAmount AS STMT_BAL," & _
                "IFNULL((SELECT SUM(reconciliation.DRAMT)-SUM(reconciliation.CRAMT) FROM `reconciliation` WHERE (" & _
                "reconciliation.`ACID`=" & AcID & ") AND (reconciliation.`COID` in (" & CoIDs & "))),0) AS RECN_BAL " & _
            "FROM GARRETRA" & _
            " WHERE (AcTrnasID=" & AcID & ") AND (CompanyID in (" & CoIDs & ")) AND (GARRETRA.`BillID`=-100) GROUP BY GARRETRA.`AcTrnasID`;"
            ' Because of the AcTrnasID filter and the GROUP BY, this query yields at most one row.
            DtOpBal = _Services.ExecuteQuery(Sqlstr, _CONN).Tables(0)

            ' Pads an empty result with a single zero row, so the loop below always produces
            ' exactly one output row.
            If DtOpBal.Rows.Count <= 0 Then
                drow = DtOpBal.NewRow
                drow("OPBAL") = 0
                drow("STMT_BAL") = 0
                drow("RECN_BAL") = 0
                DtOpBal.Rows.Add(drow)
            End If

            ' Ledger movement cleared before the from-date and booked on or before it. The query
            ' excludes the BillID -100 rows, rows with Tallied '2' and rows whose ClearingDate is
            ' either of two fixed dates.
            Sqlstr = "SELECT SUM(GARRETRA.`DrAmount`)-SUM(GARRETRA.`CrAmount`) AS CLG_BAL" & _
                " FROM GARRETRA " & _
                " WHERE (GARRETRA.AcTrnasID=" & AcID & ") AND " & _
                "(GARRETRA.CompanyID in (" & CoIDs & ")) AND (GARRETRA.`ClearingDate`<'" & FromDateOrd & "') AND " & _
                " (GARRETRA.`ClearingDate`<>'1979/05/26') and (GARRETRA.`ClearingDate`<>'1979/05/21') AND (GARRETRA.`BillID`<>-100) AND (GARRETRA.`Tallied`<>'2') and (GARRETRA.`AcDate`<='" & FromDateOrd & "') GROUP BY GARRETRA.`AcTrnasID`;"
            DtClgBal = _Services.ExecuteQuery(Sqlstr, _CONN).Tables(0)

            ' Debits and credits booked by the to-date and cleared within the from/to range, with
            ' the same exclusions as the previous query.
            Sqlstr = "SELECT SUM(GARRETRA.`DrAmount`) AS DR,SUM(GARRETRA.`CrAmount`) AS CR,(SUM(GARRETRA.`DrAmount`)-SUM(GARRETRA.`CrAmount`)) AS BAL" & _
                        " FROM GARRETRA " & _
                        " WHERE (GARRETRA.AcTrnasID=" & AcID & ") AND (GARRETRA.CompanyID in (" & CoIDs & "))" & _
                        " AND (GARRETRA.`AcDate`<='" & Todateord & "') and (GARRETRA.`ClearingDate`>='" & FromDateOrd & "') AND (GARRETRA.`ClearingDate`<='" & Todateord & "')" & _
                        " AND (GARRETRA.`ClearingDate`<>'1979/05/26') and (GARRETRA.`ClearingDate`<>'1979/05/21') AND (GARRETRA.`BillID`<>-100) AND (GARRETRA.`Tallied`<>'2') GROUP BY GARRETRA.AcTrnasID;"
            DtTodateBal = _Services.ExecuteQuery(Sqlstr, _CONN).Tables(0)

            ' Runs once, because DtOpBal holds exactly one row at this point.
            For Each dr As DataRow In DtOpBal.Rows
                With GetBankStmtBal
                    drow = .NewRow
                    drow("RECN_PERIOD") = BKRECNPERIOD
                    drow("END_DATE") = BKRECNDATE
                    drow("BANK_NAME") = BKRECNBANK
                    drow("OP_AS_PER_BOOK") = Val(dr("OPBAL"))
                    drow("OP_AS_PER_STMT_BAL") = Val(dr("STMT_BAL"))
                    drow("OP_AS_PER_RECN_TOTAL") = Val(dr("RECN_BAL"))
                    ' Chooses between deriving the opening figure as OPBAL minus RECN_BAL and
                    ' taking STMT_BAL as it stands. Example: OPBAL 5000 and RECN_BAL 1200 give
                    ' 3800 on the first path.
                    If Val(dr("STMT_BAL") = 0) <> 0 Then
                        TotClgAmt = Val(dr("OPBAL")) + (Val(dr("RECN_BAL")) * -1)
                    Else
                        TotClgAmt = Val(dr("STMT_BAL"))
                    End If
                    ' Adds movement cleared before the period to the opening. Continuing the
                    ' example, CLG_BAL 700 gives BNK_STMT_BAL_OP 4500.
                    If DtClgBal.Rows.Count > 0 Then
                        drow("OP_CLG_BAL") = (DtClgBal.Rows(0).Item("CLG_BAL"))
                        TotClgAmt += (DtClgBal.Rows(0).Item("CLG_BAL"))
                        drow("BNK_STMT_BAL_OP") = TotClgAmt
                    Else
                        drow("OP_CLG_BAL") = 0
                        drow("BNK_STMT_BAL_OP") = TotClgAmt
                    End If
                    ' With no cleared movement in the period, the DR and CR columns stay 0 and the
                    ' closing equals the opening.
                    If DtTodateBal.Rows.Count > 0 Then
                        drow("BNK_STMT_BAL_DR") = Val(DtTodateBal.Rows(0).Item("DR"))
                        drow("BNK_STMT_BAL_CR") = Val(DtTodateBal.Rows(0).Item("CR"))
                        ' Closing statement balance is the opening plus period debits minus
                        ' credits. For example, 4500 + 2000 - 500 = 6000.
                        drow("BNK_STMT_BAL") = TotClgAmt + Val(DtTodateBal.Rows(0).Item("DR")) - Val(DtTodateBal.Rows(0).Item("CR"))
                    Else
                        drow("BNK_STMT_BAL_DR") = 0
                        drow("BNK_STMT_BAL_CR") = 0
                        drow("BNK_STMT_BAL") = TotClgAmt
                    End If
                    .Rows.Add(drow)
                End With
            Next
        Catch ex As Exception
            ' On failure the returned table keeps its schema but may have no rows, and
            ' PopulateData then copies no statement values.
            XtraMessageBox.Show("[GetBankStmtBal]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Only the intermediate tables are disposed. The returned table is left for the
            ' caller.
            drow = Nothing
            DtOpBal.Dispose()
            DtClgBal.Dispose()
            DtTodateBal.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Lists entries booked by the to-date that had not cleared by then, returning one row per
    ''' ledger transaction.
    ''' </summary>
    Private Function GetUnclearedEntries() As DataTable
        GetUnclearedEntries = New DataTable
        Dim AcID As Integer = Val(cmbbnkac.Tag)
        Dim CoIDs As String = cmbCompany.EditValue.ToString
        Dim Todateord As String = Date.Parse(Me.txtToDate.Text).ToString("yyyy/MM/dd")

        Dim Sqlstr As String = ""
        Try
            ' An entry counts as uncleared when its ClearingDate is after the to-date or equals
            ' either fixed date. BIL_CHQ_NO uses Bill unless it is blank, then ChequeNo. CLG_DT is
            ' blank for the first fixed date. TEMP_BAL is each transaction's own net amount,
            ' because the GROUP BY is on TrnasID. Left-padding the number to 15 zeros makes
            ' numeric strings sort by value within a date, so "99" sorts before "100".
            Sqlstr = "SELECT GARRETRA.`AcDate` AS TRN_DATE," & _
                    " TRIM(CASE WHEN LENGTH(TRIM(GARRETRA.`Bill`))=0 THEN GARRETRA.`ChequeNo` ELSE GARRETRA.`Bill` END) AS BIL_CHQ_NO," & _
                    " CAST(CASE WHEN GARRETRA.`ClearingDate`='1979/05/26' THEN '' ELSE DATE_FORMAT(GARRETRA.`ClearingDate`,'%d/%m/%Y')  END AS CHAR) AS CLG_DT," & _
                    " ACCOUNTMASTER.`AcName` AS PARTY_AC," & _
                    " TRIM(CONCAT(ACCOUNTMASTER.AcFlatNo,SPACE(1),ACCOUNTMASTER.AcStreetRd,SPACE(1),ACCOUNTMASTER.AcOthers,SPACE(1),ACCOUNTMASTER.CityName)) AS PARTY_ADD_JOINED," & _
                    " IFNULL(ACCOUNTMASTER.`AcPAN`,SPACE(1)) AS PARTY_PAN," & _
                    " IFNULL(ACCOUNTMASTER.`AcTAN`,SPACE(1)) AS PARTY_TAN," & _
                    " GARRETRA.`DrAmount` AS DRAMT," & _
                    " GARRETRA.`CrAmount` AS CRAMT," & _
                    " (SUM(GARRETRA.`DrAmount`)-SUM(GARRETRA.`CrAmount`)) AS TEMP_BAL" & _
                    " FROM GARRETRA" & _
                    " LEFT JOIN ACCOUNTMASTER" & _
                    " ON (GARRETRA.`RefAcTrnasID`=ACCOUNTMASTER.`TrnasID`)" & _
                    " WHERE " & _
                    " (GARRETRA.`AcTrnasID`=" & AcID & ") AND (GARRETRA.`CompanyID` in (" & CoIDs & ")) AND (GARRETRA.`AcDate`<='" & Todateord & "') AND (GARRETRA.ClearingDate>'" & Todateord & "' or GARRETRA.`ClearingDate`='1979/05/26' or GARRETRA.`ClearingDate`='1979/05/21') AND (GARRETRA.`BillID`<>-100) GROUP BY GARRETRA.`TrnasID` order by garretra.`AcDate`, LPAD(TRIM(CASE WHEN LENGTH(TRIM(GARRETRA.`Bill`))=0 THEN GARRETRA.`ChequeNo` ELSE GARRETRA.`Bill` END),15,'0');"
            ' On failure the empty DataTable created at the top is returned, and PopulateData then
            ' takes its no-entries branch.
            GetUnclearedEntries = _Services.ExecuteQuery(Sqlstr, _CONN).Tables(0)
        Catch ex As Exception
            XtraMessageBox.Show("[GetUnclearedEntries]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Book balance of the account up to the to-date, covering every BillID, including the -100
    ''' rows. It returns no rows when nothing is booked.
    ''' </summary>
    Private Function GetAccountBalance() As DataTable
        GetAccountBalance = New DataTable
        Dim AcID As Integer = Val(cmbbnkac.Tag)
        Dim CoIDs As String = cmbCompany.EditValue.ToString
        Dim Todateord As String = Date.Parse(Me.txtToDate.Text).ToString("yyyy/MM/dd")
        Dim Sqlstr As String = ""
        Try
            Sqlstr = "select (sum(garretra.dramount)-sum(garretra.cramount)) as ACCOUNT_BALANCE" & _
                    " from garretra" & _
                    " where" & _
                    " (garretra.actrnasid=" & AcID & ") and (garretra.companyid in (" & CoIDs & ")) and (garretra.acdate<='" & Todateord & "')" & _
                    " group by garretra.actrnasid;"
            GetAccountBalance = _Services.ExecuteQuery(Sqlstr, _CONN).Tables(0)
        Catch ex As Exception
            XtraMessageBox.Show("[GetAccountBalance]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' The returned table always has the merged schema. Its rows depend on whether uncleared
    ''' entries exist.
    ''' </summary>
    Private Function PopulateData() As DataTable
        Dim DtCompany As New DataTable
        Dim DtDrCr As New DataTable
        Dim DistDt As New DataTable
        Dim DtDtls As New DataTable("BANKRECON")
        Dim AcDtls As New DataTable
        Dim drow As DataRow
        Dim BalAmt As Double = 0
        Try
            ' Falls back to the header of _Companyid when the selected companies return none.
            ' Rows(0) of the result is read for every output row.
            AcDtls = _Services.GetCompanyXReportHeader(Me.cmbCompany.EditValue, _CONN, _Companyid)
            If AcDtls.Rows.Count = 0 Then
                AcDtls = _Services.GetCompanyXReportHeader(_Companyid, _CONN, _Companyid)
            End If
            ' These three calls each re-read the form controls and run their own queries.
            DtCompany = GetBankStmtBal()
            DtDrCr = GetUnclearedEntries()
            DistDt = GetAccountBalance()

            ' Columns are added in the order header, account balance, statement balance, then
            ' entries. A name repeated across these sources makes Columns.Add throw, which lands
            ' in the Catch below.
            For Each Col As DataColumn In AcDtls.Columns
                DtDtls.Columns.Add(Col.ColumnName, Col.DataType).DefaultValue = ""
            Next
            For Each Col As DataColumn In DistDt.Columns
                DtDtls.Columns.Add(Col.ColumnName, Col.DataType)
            Next
            For Each Col As DataColumn In DtCompany.Columns
                DtDtls.Columns.Add(Col.ColumnName, Col.DataType)
            Next
            For Each Col As DataColumn In DtDrCr.Columns
                DtDtls.Columns.Add(Col.ColumnName, Col.DataType)
            Next
            ' Extra report columns filled only in the uncleared-entries branch. Otherwise they
            ' keep the default 0.
            DtDtls.Columns.Add("RUNING_BAL", GetType(System.Double)).DefaultValue = 0
            DtDtls.Columns.Add("BALANCE", GetType(System.Double)).DefaultValue = 0

            ' Every output row repeats the first row of each summary table, so the report can bind
            ' all fields from any detail row.
            If DtDrCr.Rows.Count > 0 Then
                For Each dr As DataRow In DtDrCr.Rows
                    With DtDtls
                        drow = .NewRow
                        For Each Col As DataColumn In AcDtls.Columns
                            drow(Col.ColumnName) = AcDtls.Rows(0)(Col.ColumnName)
                        Next
                        If DistDt.Rows.Count > 0 Then
                            For Each Col As DataColumn In DistDt.Columns
                                drow(Col.ColumnName) = DistDt.Rows(0)(Col.ColumnName)
                            Next
                        End If
                        If DtCompany.Rows.Count > 0 Then
                            For Each Col As DataColumn In DtCompany.Columns
                                drow(Col.ColumnName) = DtCompany.Rows(0)(Col.ColumnName)
                            Next
                        End If
                        For Each Col As DataColumn In DtDrCr.Columns
                            drow(Col.ColumnName) = dr(Col.ColumnName)
                        Next
                        ' Cumulative net in query order. Entries DR 1000, then CR 300, give
                        ' RUNING_BAL 1000 and then 700.
                        BalAmt = BalAmt + dr("DRAMT") - dr("CRAMT")
                        drow("RUNING_BAL") = BalAmt
                        ' The grand total of all uncleared entries, so every row holds the same
                        ' BALANCE.
                        drow("BALANCE") = DtDrCr.Compute("SUM(TEMP_BAL)", "")
                        .Rows.Add(drow)
                    End With
                Next
            Else
                ' With no uncleared entries, a single row carries only the header and balance
                ' figures. It is absent if GetBankStmtBal failed.
                For Each dr As DataRow In DtCompany.Rows
                    With DtDtls
                        drow = .NewRow
                        For Each Col As DataColumn In AcDtls.Columns
                            drow(Col.ColumnName) = AcDtls.Rows(0)(Col.ColumnName)
                        Next
                        If DistDt.Rows.Count > 0 Then
                            For Each Col As DataColumn In DistDt.Columns
                                drow(Col.ColumnName) = DistDt.Rows(0)(Col.ColumnName)
                            Next
                        End If
                        If DtCompany.Rows.Count > 0 Then
                            For Each Col As DataColumn In DtCompany.Columns
                                drow(Col.ColumnName) = DtCompany.Rows(0)(Col.ColumnName)
                            Next
                        End If
                        .Rows.Add(drow)
                    End With
                Next
            End If
        Catch ex As Exception
            ' After a failure, DtDtls is returned in whatever state it reached.
            XtraMessageBox.Show("[PopulateData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drow = Nothing
            AcDtls.Dispose()
            DtCompany.Dispose()
            DtDrCr.Dispose()
            DistDt.Dispose()
        End Try
        ' The source tables were disposed in Finally, but their values have already been copied
        ' into DtDtls.
        Return DtDtls
    End Function
End Class
