' Builds the data table behind an invoice register report. PropulateReport lays out a working
' table from three column sources: company header columns, the transaction columns returned by
' GetPaymentRegister, and the add/less columns that SetAddLessColums derives from addless_master.
' It drops each transaction's amount into the add/less column named by its ENTRY_TYPE. It then
' collapses the rows to one per BIL_HEADER, summing the add/less columns into a balance with add
' and less totals, and can swap in the latest receipt date from GetMaxDateFromRecdData or expand
' the bill into item lines with AddItemData. Every method catches its own errors, shows them in a
' message box and carries on with what it had built so far.
Imports GARRETRA.GARRETRA_Utility
Imports GARRETRA.GARRETRA_Utility.StringManipulation
Imports DevExpress.XtraReports.UI
Imports GARRETRA.GARRETRA_Utility.StringManipulation.StringFunctions
Imports GARRETRA.GARRETRA_Extensions
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraInvoiceReg
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns dtbPaymentReg with one row per distinct BIL_HEADER (or several in item mode),
    ''' carrying BALANCE, BRKAMT, TOT_ADD and TOT_LESS worked out from the summed add/less columns.
    ''' colPopulate is only passed on to GetPaymentRegister.
    ''' </summary>
    Private Function PropulateReport(colPopulate As Boolean) As DataTable
        Dim dtbreport As New DataTable
        Dim dtbGrdCrret As New DataTable
        Dim rowMain As DataRow = Nothing
        Dim rowbilData() As DataRow


        Dim valueHeading As String = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text
        Dim FormMonthHeader As Integer = 0

        Dim dtbAddLesColumns As New DataTable
        Dim dtbTrans As New DataTable
        Dim dtbPaymentReg As New DataTable("PAYREG")
        Dim dtbBillHeaders As New DataTable
        Dim total, lessCommi, payment As Double
        Dim TotalLess As Double
        Dim brkRate As Double
        Dim brkAmt As Double

        ' Both dates become quoted yyyy/MM/dd literals for the BETWEEN in GetMaxDateFromRecdData.
        ' They are parsed before the Try, so text that is not a date throws to the caller rather
        ' than reaching the message box.
        Dim chkfrmDT = "'" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "'"
        Dim chktoDT = "'" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "'"

        Dim dblTotalAdd As Double = 0.0 'add-ed 26/06/2020
        Try
            'add-ed 26/06/2020 
            Dim col As DataColumn = dtbreport.Columns.Add("PRMKEY", GetType(Integer))
            ' PRMKEY numbers the working rows 1, 2, 3 in the order they are added; being added
            ' first, it is also the first column copied into dtbPaymentReg.
            col.AutoIncrement = True
            col.AutoIncrementSeed = 1
            col.AutoIncrementStep = 1

            'Call to get company and others header info values 
            dtbGrdCrret = _Services.GetCompanyXReportHeader(CStr(CKD_CMB_COMP.EditValue), _CONN, _COMPANYID)

            dtbTrans = GetPaymentRegister(colPopulate)
            dtbAddLesColumns = SetAddLessColums()


            ' Column names from the three sources must not clash, since a repeated name makes
            ' Columns.Add throw and the catch ends the build. Add/less columns default to 0, so
            ' each transaction leaves every add/less column it does not name at 0, which keeps the
            ' per-bill SUMs below exact.
            For Each dc As DataColumn In dtbGrdCrret.Columns
                dtbreport.Columns.Add(dc.ColumnName, dc.DataType).DefaultValue = ""
            Next
            For Each dc As DataColumn In dtbTrans.Columns
                dtbreport.Columns.Add(dc.ColumnName, dc.DataType)
            Next
            For Each dc As DataColumn In dtbAddLesColumns.Columns
                dtbreport.Columns.Add(dc.ColumnName, dc.DataType).DefaultValue = 0
            Next

            For Each dr As DataRow In dtbTrans.Rows
                rowMain = dtbreport.NewRow
                'Set header values
                For Each cc As DataColumn In dtbGrdCrret.Columns
                    ' Every row repeats the first company header row; an empty header table makes
                    ' Rows(0) throw as soon as there is a transaction.
                    rowMain(cc.ColumnName) = dtbGrdCrret.Rows(0)(cc.ColumnName)
                Next

                For Each cc As DataColumn In dtbTrans.Columns
                    'For adding transation into main report
                    Select Case cc.ColumnName.ToUpper
                        Case "ENTRY_TYPE"
                            ' ENTRY_TYPE holds the name of an add/less column, such as _FREIGHT
                            ' built from a description "Freight". AMOUNT goes into that column, a
                            ' null AMOUNT becomes 0, and a type with no matching column is
                            ' dropped. The row's own ENTRY_TYPE column is not filled here.
                            If dtbreport.Columns.Contains(CStr(dr(cc.ColumnName))) Then
                                If IsDBNull(dr("AMOUNT")) Then
                                    rowMain.Item(dr(cc.ColumnName)) = 0
                                Else
                                    rowMain.Item(dr(cc.ColumnName)) = Val(dr("AMOUNT"))
                                End If
                                'onaccount amt
                                If dtbreport.Columns.Contains(CStr(dr(cc.ColumnName) & "_ONAMT")) Then
                                    ' AL_ONAMT goes in the companion _ONAMT column only when
                                    ' SetAddLessColums made one for this type.
                                    rowMain.Item(dr(cc.ColumnName) & "_ONAMT") = Val(dr("AL_ONAMT"))
                                End If
                            End If
                        Case Else
                            rowMain(cc.ColumnName) = dr(cc.ColumnName)
                    End Select
                Next

                'Add row in main report
                dtbreport.Rows.Add(rowMain)

            Next

            'For calc payments and add moreitemds
            For Each cc As DataColumn In dtbreport.Columns
                dtbPaymentReg.Columns.Add(cc.ColumnName, cc.DataType)
            Next

            ' Summary columns follow the copied ones; the ITM_ and _HSN columns stay at their
            ' defaults unless AddItemData fills them.
            dtbPaymentReg.Columns.Add("BALANCE", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("BRKAMT", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("TOT_ADD", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("TOT_LESS", GetType(Double)).DefaultValue = 0
            'added more items incl. adding row
            dtbPaymentReg.Columns.Add("ITEM", GetType(String)).DefaultValue = " "
            dtbPaymentReg.Columns.Add("ITM_PCS", GetType(Integer)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_QTY", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_RATE", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_AMOUNT", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_HSNCODE", GetType(String)).DefaultValue = " "
            dtbPaymentReg.Columns.Add("ITM_BATCHNO", GetType(String)).DefaultValue = " "
            dtbPaymentReg.Columns.Add("ITM_VATAMT", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_VATPERCENTAGE", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_LOTNO", GetType(String)).DefaultValue = ""
            dtbPaymentReg.Columns.Add("ITM_PER", GetType(String)).DefaultValue = ""
            dtbPaymentReg.Columns.Add("ACC_VALUE_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("IGST_RATE_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("IGST_AMT_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("CGST_RATE_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("CGST_AMT_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("SGST_RATE_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("SGST_AMT_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("GST_CESS_RATE_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("GST_CESS_HSN", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_GROSSAMT", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_GRPNAME", GetType(String)).DefaultValue = " "
            dtbPaymentReg.Columns.Add("ITM_RSHORT", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("ITM_DESG", GetType(String)).DefaultValue = " "
            dtbPaymentReg.Columns.Add("ITM_SHRT_PER", GetType(Double)).DefaultValue = 0
            dtbPaymentReg.Columns.Add("HSN_TYPE", GetType(String)).DefaultValue = ""
            dtbPaymentReg.Columns.Add("HSNCODE", GetType(String)).DefaultValue = ""
            dtbPaymentReg.Columns.Add("GST_PERCENTAGE", GetType(Double)).DefaultValue = 0

            ' Distinct BIL_HEADER values in order of first appearance; each becomes one bill in
            ' the result.
            dtbBillHeaders = dtbreport.DefaultView.ToTable(True, "BIL_HEADER")

            'For Each row tot all records where header is same in report add and less amounts will also get added here
            For Each dr As DataRow In dtbBillHeaders.Rows

                ' The accumulators restart for each bill.
                total = 0
                lessCommi = 0
                brkAmt = 0
                payment = 0
                dblTotalAdd = 0
                TotalLess = 0

                ' Single quotes in the header are doubled so the value stays one literal in the
                ' filter expression; the same filter is reused in every SUM below.
                rowbilData = dtbreport.Select("BIL_HEADER='" & dr("BIL_HEADER").ToString.Replace("'", "''") & "'")
                If rowbilData.Length > 0 Then
                    ' The loop runs once, so every column that is not summed, and RG_PAID and
                    ' BRK_PERC below, come from the first row of the bill only.
                    For c = 0 To 0

                        rowMain = dtbPaymentReg.NewRow

                        For Each cc As DataColumn In dtbreport.Columns


                            ' Add/less columns, named with a leading underscore, are summed over
                            ' all rows of the bill rather than copied.
                            If cc.ColumnName.StartsWith("_") Then


                                ' _BILLAMT assigns total instead of adding to it, so any
                                ' underscore column summed before it would be lost;
                                ' SetAddLessColums adds it ahead of the other add/less columns.
                                If cc.ColumnName.ToUpper = "_BILLAMT" Then
                                    total = Val(dtbreport.Compute("SUM([" & cc.ColumnName & "])", "BIL_HEADER='" & dr("BIL_HEADER").ToString.Replace("'", "''") & "'"))
                                    lessCommi = total
                                ElseIf (cc.ColumnName.ToUpper = "_BROKERAGE") Or (cc.ColumnName.ToUpper = "_DALALI") Then
                                    ' Subtracting lessCommi * -1 adds the sum with its sign, so a
                                    ' brokerage stored as -200 lowers total by 200 and adds 200 to
                                    ' TotalLess. Brokerage and dalali never count toward TOT_ADD,
                                    ' and brkAmt keeps whichever of the two is summed last.
                                    lessCommi = Val(dtbreport.Compute("SUM([" & cc.ColumnName & "])", "BIL_HEADER='" & dr("BIL_HEADER").ToString.Replace("'", "''") & "'"))
                                    total = total - (lessCommi * -1)

                                    brkAmt = lessCommi
                                    If lessCommi < 0 Then TotalLess += lessCommi * -1

                                ElseIf cc.ColumnName.ToUpper = "_PAYMENT" Then
                                    ' Payment is added with its sign too but kept out of both
                                    ' TOT_ADD and TOT_LESS; its absolute value drives the
                                    ' brokerage check below.
                                    payment = Val(dtbreport.Compute("SUM([" & cc.ColumnName & "])", "BIL_HEADER='" & dr("BIL_HEADER").ToString.Replace("'", "''") & "'"))
                                    lessCommi = payment
                                    total = total - (lessCommi * -1)
                                ElseIf cc.ColumnName.ToUpper.EndsWith("_ONAMT") Then
                                    ' The amount an add/less line was worked on is shown, not
                                    ' added to the balance.
                                    lessCommi = Val(dtbreport.Compute("SUM([" & cc.ColumnName & "])", "BIL_HEADER='" & dr("BIL_HEADER").ToString.Replace("'", "''") & "'"))
                                Else
                                    If cc.ColumnName.Contains("_T.D") Then
                                        lessCommi = Val(dtbreport.Compute("SUM([" & cc.ColumnName & "])", "BIL_HEADER='" & dr("BIL_HEADER").ToString.Replace("'", "''") & "'"))
                                    Else
                                        lessCommi = Val(dtbreport.Compute("SUM([" & cc.ColumnName & "])", "BIL_HEADER='" & dr("BIL_HEADER").ToString.Replace("'", "''") & "'"))
                                    End If
                                    ' Any other add/less column moves the balance by its signed
                                    ' sum and lands in TOT_LESS if negative or TOT_ADD if
                                    ' positive; a sum of exactly 0 lands in neither.
                                    total = total - (lessCommi * -1)
                                    'added 26/06/2020
                                    If lessCommi < 0 Then
                                        TotalLess += lessCommi * -1
                                    End If
                                    If lessCommi > 0 Then
                                        dblTotalAdd += lessCommi
                                    End If
                                End If

                                ' Each underscore column of the summary row gets its bill sum.
                                rowMain(cc.ColumnName) = lessCommi
                            ElseIf cc.ColumnName.ToUpper = "RECD_DT" Then
                                ' With CHK_RECD_DTW ticked, the row shows the latest receipt date
                                ' in the chosen range for the first row's BILID, falling back to
                                ' that row's own RECD_DT.
                                If CHK_RECD_DTW.Checked Then
                                    rowMain(cc.ColumnName) = GetMaxDateFromRecdData(CInt(rowbilData(c)("BILID")), chkfrmDT, chktoDT, CStr(rowbilData(c)("RECD_DT")))
                                Else
                                    rowMain(cc.ColumnName) = rowbilData(c)(cc.ColumnName)
                                End If
                            Else
                                rowMain(cc.ColumnName) = rowbilData(c)(cc.ColumnName)

                            End If


                        Next

                        ' RG_PAID is taken from the first row only, not summed. Example: _BILLAMT
                        ' 10000, _BROKERAGE -200, _PAYMENT -5000, a freight column +300 and
                        ' RG_PAID 0 give total 10000 - 200 - 5000 + 300 = 5100, TotalLess 200 and
                        ' dblTotalAdd 300.
                        total -= Val(rowbilData(c)("RG_PAID"))

                        'set brokerage percentage
                        If Math.Abs(payment) > 0.0 Then
                            If Not IsDBNull(rowbilData(c)("BRK_PERC")) Then
                                brkRate = Val(rowbilData(c)("BRK_PERC"))

                                ' BRKAMT is the brokerage booked less the brokerage due on the
                                ' payment at BRK_PERC, both taken as absolute values, with the due
                                ' part rounded to 2 places. With the numbers above and BRK_PERC 2:
                                ' 200 - round(5000 * 2 / 100, 2) = 200 - 100 = 100. With no
                                ' payment or no rate it is 0.
                                brkAmt = Math.Abs(brkAmt) - Math.Round((Math.Abs(payment) * brkRate) / 100, 2)
                            Else
                                brkAmt = 0.0
                            End If
                        Else
                            brkAmt = 0.0
                        End If

                        rowMain("BALANCE") = total
                        rowMain("BRKAMT") = brkAmt
                        rowMain("TOT_ADD") = dblTotalAdd
                        ' TOT_LESS is stored negative (-200 in the example), while TOT_ADD stays
                        ' positive.
                        rowMain("TOT_LESS") = TotalLess * -1


                        ' In item mode AddItemData adds rowMain itself with the first item line.
                        ' Later item rows carry only item fields and default totals of 0, so
                        ' summing totals across rows counts each bill once. A bill with no btrans
                        ' lines is added without item fields.
                        If CHK_INC_ITEM.Checked = True Then
                            ' The bill's id, header and month fields are passed so AddItemData can
                            ' stamp them on the extra item rows, which would otherwise carry only
                            ' defaults.
                            AddItemData(rowMain, dtbPaymentReg, CInt(Val(rowbilData(c).Item("BILID"))), CStr(dr("BIL_HEADER")), CInt(rowbilData(c).Item("MONTH_HEADER")), CStr(rowbilData(c).Item("MONTHS")))
                        Else
                            'Add row in main report
                            dtbPaymentReg.Rows.Add(rowMain)
                        End If


                    Next


                End If

            Next

        Catch ex As Exception
            ' After an error the Finally still runs, and dtbPaymentReg is returned holding the
            ' bills completed so far.
            DevExpress.XtraEditors.XtraMessageBox.Show("[PropulateReport]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            rowMain = Nothing
            rowbilData = Nothing
            ' Only the working tables are disposed; dtbPaymentReg goes back to the caller.
            dtbGrdCrret.Dispose()
            dtbreport.Dispose()
            dtbAddLesColumns.Dispose()
            dtbTrans.Dispose()
            dtbBillHeaders.Dispose()
        End Try

        Return dtbPaymentReg
    End Function
    ''' <summary>
    ''' Adds dRow, the bill's summary row, filled with the first btrans line by srno, then one new
    ''' row per further line. dRow is passed ByVal, so pointing it at a new row leaves the caller's
    ''' variable alone. The bill id is joined into the SQL as an Integer.
    ''' </summary>
    Private Sub AddItemData(dRow As DataRow, pTble As DataTable, billid As Integer, billHeader As String, monthheader As Integer, month As String)

        Dim sqlprocedure As String = ""
        Dim dtb As New DataTable
        Dim cnt As Integer = 0

        Try
            sqlprocedure = "select * from btrans where (billtransid=" & billid & ") order by srno;"
            dtb = _Services.ExecuteQuery(sqlprocedure, _CONN).Tables(0)
            For Each dr As DataRow In dtb.Rows
                ' From the second line on, a fresh row with default totals of 0 is used, because
                ' cnt becomes 1 after the first Add.
                If cnt = 1 Then
                    dRow = pTble.NewRow
                End If

                'add tranaction 
                dRow("MONTH_HEADER") = monthheader
                dRow("MONTHS") = month
                dRow("ITEM") = dr("desc1")
                dRow("ITM_PCS") = dr("pcs")
                dRow("ITM_QTY") = Val(dr("qty"))
                dRow("ITM_RATE") = Val(dr("rate"))
                dRow("ITM_AMOUNT") = Val(dr("amount"))
                dRow("ITM_HSNCODE") = dr("HSNCODE")
                dRow("ITM_BATCHNO") = dr("BATCHNO")
                dRow("ITM_VATAMT") = Val(dr("VATAMT"))
                dRow("ITM_VATPERCENTAGE") = Val(dr("VATPERCENTAGE"))
                dRow("ITM_LOTNO") = dr("LOTNO") 'Added 10/03/2020
                dRow("ITM_PER") = dr("PER") 'Added 10/03/2020
                dRow("ITM_GROSSAMT") = Val(dr("GROSSAMT")) 'added 15/06/2020
                dRow("ITM_GRPNAME") = dr("GRPNAME") 'added 15/06/2020
                dRow("ITM_RSHORT") = Val(dr("RSHORT")) 'added 15/06/2020 
                dRow("ITM_DESG") = dr("DESG") 'added 15/06/2020
                dRow("ITM_SHRT_PER") = Val(dr("SHRT_PER")) 'added 15/06/2020
                dRow("ACC_VALUE_HSN") = Val(dr("ACC_VALUE"))
                dRow("IGST_RATE_HSN") = Val(dr("IGST_RATE"))
                dRow("IGST_AMT_HSN") = Val(dr("IGST_AMT"))
                dRow("CGST_RATE_HSN") = Val(dr("CGST_RATE"))
                dRow("CGST_AMT_HSN") = Val(dr("CGST_AMT"))
                dRow("SGST_RATE_HSN") = Val(dr("SGST_RATE"))
                dRow("SGST_AMT_HSN") = Val(dr("SGST_AMT"))
                dRow("GST_CESS_RATE_HSN") = Val(dr("GST_CESS_RATE"))
                dRow("GST_CESS_HSN") = Val(dr("GST_CESS"))
                ' GST_PERCENTAGE sums the three rates; for example CGST 9 and SGST 9 with IGST 0
                ' give 18.
                dRow("GST_PERCENTAGE") = Val(dr("IGST_RATE")) + Val(dr("CGST_RATE")) + Val(dr("SGST_RATE"))

                dRow("HSNCODE") = dr("HSNCODE")

                ' The first two characters of the trimmed HSN code pick the category: "99" gives
                ' INPUT SERVICES, "84" gives CAPITAL GOODS, and anything else, including codes
                ' shorter than 2 characters, gives INPUTS.
                If dr("HSNCODE").ToString.Trim.Length >= 2 Then
                    Select Case dr("HSNCODE").ToString.Trim.Substring(0, 2)
                        Case "99"
                            dRow("HSN_TYPE") = "INPUT SERVICES"
                        Case "84"
                            dRow("HSN_TYPE") = "CAPITAL GOODS"
                        Case Else
                            dRow("HSN_TYPE") = "INPUTS"

                    End Select
                Else
                    dRow("HSN_TYPE") = "INPUTS"
                End If

                dRow("BIL_HEADER") = billHeader
                pTble.Rows.Add(dRow)
                cnt = 1
            Next
            ' A bill with no btrans lines still gets its summary row. If the query itself throws,
            ' the catch is reached first and the bill's row is not added.
            If cnt = 0 Then pTble.Rows.Add(dRow)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddItemData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtb.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the latest recdtrn TransDate between frmDate and toDate for slips linked to billid,
    ''' formatted dd/MM/yyyy. The dates must arrive already quoted, as PropulateReport builds them,
    ''' because they are joined straight into the SQL. No match, a blank result or an error leaves
    ''' bilrecdDt.
    ''' </summary>
    Private Function GetMaxDateFromRecdData(billid As Integer, frmDate As String, toDate As String, bilrecdDt As String) As String
        Dim rtnDate = bilrecdDt
        Dim sqlprocedure As String = ""
        Dim dtb As New DataTable
        Try
            ' Grouping by the single BillID yields at most one row; IFNULL turns a missing maximum
            ' into one space, which the Trim test below treats as no date.
            sqlprocedure = "SELECT cast(IFNULL(date_format(max(recdtrn.`TransDate`),'%d/%m/%Y') ,SPACE(1)) as char) as RECD_DT FROM `recdtrn` LEFT JOIN `recdtrn_trans` ON (recdtrn_trans.`SlipID`=recdtrn.`TrnasID`) WHERE (recdtrn.TransDate between " & frmDate & " and " & toDate & ") AND (recdtrn_trans.`BillID`=" & billid & ") GROUP BY recdtrn_trans.`BillID`;"
            dtb = _Services.ExecuteQuery(sqlprocedure, _CONN).Tables(0)
            If dtb.Rows.Count > 0 Then
                If dtb.Rows(0)("RECD_DT").ToString.Trim.Length > 0 Then
                    rtnDate = CStr(dtb.Rows(0)("RECD_DT"))
                End If
            End If
            If rtnDate.Trim.Length = 0 Then
                rtnDate = bilrecdDt
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetMaxDateFromRecdData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtb.Dispose()
        End Try
        Return rtnDate

    End Function
    ''' <summary>
    ''' For get add less column
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetAddLessColums() As DataTable
        Dim dtb As New DataTable
        Dim sqlQuery As String = ""
        Dim colName As String = ""
        Try
            ' Column names come from addless_master descriptions: trimmed, upper-cased, spaces
            ' turned to underscores and prefixed with '_', so "Trade Discount" becomes
            ' _TRADE_DISCOUNT with a companion _TRADE_DISCOUNT_ONAMT. PropulateReport matches
            ' ENTRY_TYPE against these names.
            sqlQuery = "select ALDescptn as ALDESC from addless_master order by ALDESC;"

            ' _BILLAMT is added before the master columns and _PAYMENT after them; PropulateReport
            ' relies on _BILLAMT leading.
            dtb.Columns.Add("_BILLAMT", GetType(Double)).DefaultValue = 0
            For Each dr As DataRow In _Services.ExecuteQuery(sqlQuery, _CONN).Tables(0).Rows


                colName = "_" & dr("ALDESC").ToString.Trim.ToUpper.Replace(" ", "_")
                ' Two descriptions that normalise to the same name, or one giving _BILLAMT or
                ' _PAYMENT, make Columns.Add throw; the catch then returns the columns added so
                ' far.
                dtb.Columns.Add(colName, GetType(Double)).DefaultValue = 0

                colName = "_" & dr("ALDESC").ToString.Trim.ToUpper.Replace(" ", "_") & "_ONAMT"
                dtb.Columns.Add(colName, GetType(Double)).DefaultValue = 0

            Next
            dtb.Columns.Add("_PAYMENT", GetType(Double)).DefaultValue = 0

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetAddLessColums]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dtb
    End Function
End Class
