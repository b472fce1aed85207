' Builds a stock movement report from bill data in MySQL and shows it through one SlReport
' instance. StkRpt first runs a detail query, grouped by bill date or by month and account, and
' then a summary query with the same filters. It then walks the detail rows, writes a totals row,
' and walks the summary rows, all into the same report. Opening quantity and value are read from
' the form's text boxes for the chosen stock type and unit. They are carried as running balances
' from row to row and reset to the opening figures before the summary rows. Radio buttons choose
' the grouping, the unit layout and the stock type, while form-level strings supply account and
' quality filters that are spliced into the SQL as ready-made lists.
Imports GARRETRA.Users.Manager
Imports System.Drawing.Drawing2D
Imports Excel = Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports MIVOTOR.Class1

Partial Public Class frmStockReport
    Inherits System.Windows.Forms.Form

#Region "Print Button"
    ''' <summary>
    ''' cstrs is placed right after an AND in both queries, so a caller must pass a complete SQL
    ''' condition. Every other setting is read from the form's controls and fields: grouping, unit,
    ''' stock type, date range, filter lists and opening balances. Errors raised inside the Try
    ''' block end in the message box of the Catch below. They do not reach the caller.
    ''' </summary>
    Private Sub StkRpt(Optional ByVal cstrs As String = "")
        ' oPl is the single report builder for the run. Columns are added to it once, and then
        ' detail rows, an optional totals row and the summary rows are appended in that order
        ' before ShowReport displays it.
        Dim oPl As ReportDesignerIxvezo.SlReport
        Dim strSql As String
        Dim dtstkrpt As DataTable
        Dim dtstkrpt2 As DataTable
        ' Built from the form's dtname in upper case, the company id and the form's connection.
        ' This line sits before the Try, so an exception thrown while constructing the report is
        ' not handled by this method's Catch.
        oPl = New SlReport(dtname.ToUpper, iCompanyid, conn)

        strSql = ""
        ' mOpgBlc carries the running quantity balance, or the running value in the amount layout.
        ' mOpgAmtBlc carries the running value balance. mOpgDat holds the last month heading
        ' written; it starts empty, so the first month-wise row always differs from it and prints
        ' a heading.
        Dim mOpgBlc, mOpgAmtBlc As Double
        Dim mOpgDat As String = ""

        ' dtstkrpt receives the detail rows and dtstkrpt2 the summary rows. Each is filled once by
        ' its own adapter further down.
        dtstkrpt = New DataTable
        dtstkrpt2 = New DataTable

        ' mOpgMtr is the running stock quantity that the amount layout divides into the value
        ' balance to get an average cost per unit.
        Dim mOpgMtr As Decimal
        mOpgMtr = 0
        Dim opgbal As Integer
        opgbal = 0
        ' Everything from the first query to ShowReport runs inside this Try. Date text CDate
        ' cannot parse, non-numeric opening values, SQL errors or an unexpected column value
        ' therefore stop the whole report, and only the error message appears.
        Try
            dtstkrpt.Clear()
            strSql = "select "
            ' The leading select columns depend on the grouping. Date-wise rows carry only
            ' billdate, and month-wise rows carry year, month number, month name and account name.
            ' These must stay in step with the GROUP BY built below and with the names the row
            ' loop reads: BillDate, Months and AcName.
            If rbDatewise.Checked = True Then
                strSql = strSql & " b.`billdate`, "
            Else
                ' Months is the month name with a space in front. The loop compares this text to
                ' decide when to print a new month heading and also writes it into the Month
                ' column. ORDER BY 1, 2 later sorts on Years and Mths, which gives calendar order
                ' rather than alphabetical month names.
                strSql = strSql & " year(b.`BillDate`) Years,  month(b.`BillDate`) Mths, CONCAT( ' ' , cast(monthname(b.`billdate`) as  char )) as Months, c.`AcName`, "
            End If
            ' Subquery a totals each bill's lines, keeping only items whose STOCK flag is 1 (and of
            ' the chosen qualities, when some are chosen; a bill without such lines then drops out).
            ' Because that filter sits in WHERE, lines with no matching item drop out even though
            ' the join is LEFT. ACC_VALUE goes to inwamt when the bill's menu type is 'INWARD',
            ' and to outamt otherwise, including when no menu row matches. Each *Amt column such
            ' as PPAmt is (amount / qty) * qty. That gives back the amount when qty is non-zero
            ' and 0 when it is zero. E.g. inwamt 5000 over PPCS 50 gives 100 * 50 = 5000, while
            ' PPCS 0 gives 0 instead of a division error. With no quality chosen the outer LEFT
            ' JOIN keeps bills with no stock lines; their a columns are NULL and ifnull turns them
            ' into 0.
            strSql = strSql & "sum(ifnull(a.PPCS,0)) PPcs, sum(ifnull(a.SPcs,0)) SPcs,sum(ifnull(a.PQTY,0)) PQty, sum(ifnull(a.sqty,0)) SQty, sum(ifnull(a.short,0)) SShort, sum(ifnull(a.conpcs,0))  conpcs,
                    sum(ifnull(a.qty,0))  conqty,
                    sum(ifnull(a.dpcs,0))  dpcs,
                    sum(ifnull(a.dqty,0))  dqty,
                    sum(ifnull(a.inwamt,0)) inwamt,
                    sum(ifnull(a.outamt,0)) outamt,case when sum(ifnull(a.PPCS,0)) = 0 then 0 else (sum(ifnull(a.inwamt,0))/sum(ifnull(a.PPCS,0))) * sum(ifnull(a.PPCS,0)) end PPAmt,case when sum(ifnull(a.PQTY,0)) = 0 then 0 else (sum(ifnull(a.inwamt,0))/sum(ifnull(a.PQTY,0))) * sum(ifnull(a.PQTY,0)) end PQAmt,case when sum(ifnull(a.SPCS,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.SPCS,0))) * sum(ifnull(a.SPCS,0)) end SPAmt,case when sum(ifnull(a.SQTY,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.SQTY,0))) * sum(ifnull(a.SQTY,0)) end SQAmt, case when sum(ifnull(a.CONPCS,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.CONPCS,0))) * sum(ifnull(a.CONPCS,0)) end CONPAmt,case when sum(ifnull(a.QTY,0)) = 0 then 0 else (sum(ifnull(a.inwamt,0))/sum(ifnull(a.QTY,0))) * sum(ifnull(a.QTY,0)) end CONQAmt, case when sum(ifnull(a.DPCS,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.DPCS,0))) * sum(ifnull(a.DPCS,0)) end DPAmt,case when sum(ifnull(a.DQTY,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.DQTY,0))) * sum(ifnull(a.DQTY,0)) end DQAmt from billmaster b left join (select btrans.`billtransid` as id,sum(ifnull(btrans.ppcs,0)) as ppcs,sum(ifnull(btrans.spcs,0)) as spcs,sum(ifnull(btrans.pqty,0)) as pqty,sum(ifnull(btrans.sqty,0)) as sqty,sum(ifnull(btrans.short,0)) as short,  sum(ifnull(btrans.conpcs,0))   AS conpcs,
                     sum(ifnull(btrans.qty,0))   AS qty,
                     sum(ifnull(btrans.dpcs,0))     AS dpcs,
                     sum(ifnull(btrans.dqty,0))     AS dqty,(case WHEN menumaster.`trans_type`='INWARD' THEN sum(ifnull(btrans.`ACC_VALUE`,0)) else 0 end) as inwamt, (case WHEN menumaster.`trans_type`='INWARD' THEN 0 else sum(ifnull(btrans.`ACC_VALUE`,0)) end) as outamt from btrans left join billmaster on (billmaster.`TrnasID`=btrans.`BILLTRANSID`) left join menumaster on (menumaster.`menutype`=billmaster.`MenuType`)  LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID`  WHERE `itemmaster`.`STOCK` = 1" & IIf(StrQty.Trim.Length <> 0, " and btrans.ITEMCODE in " & StrQty, "") & " group by btrans.billtransid) a on (a.id=b.TrnasID) left join accountmaster c on (c.`TrnasID` = b.`mnuAcTransID`) left join menumaster on (menumaster.`menutype`=b.`menutype`)  where (1=1) "
            ' The query text so far ends in where (1=1), so every optional filter below can simply
            ' append another ' and ...'. With the all-company box unchecked, only bills whose CoID
            ' equals iCompanyid are read. With it checked, bills of every company feed the same
            ' sums and balances.
            If chkAllCompany.Checked = False Then strSql &= " and (b.CoID=" & iCompanyid & ") "
            ' The extra condition cstrs, the quality guard, the account list StrAcc and the date
            ' range are appended in that order. StrAcc is spliced straight after IN, so it must
            ' already be a bracketed SQL list; a blank StrAcc adds no account filter. The dates
            ' are parsed from the text boxes with CDate and rewritten as yyyy-MM-dd for MySQL, and
            ' BETWEEN keeps both bounds.
            strSql += " and " + cstrs & IIf(StrQty.Trim.Length <> 0, " and (a.id is not null) ", "") & IIf(StrAcc.Trim.Length <> 0, " and (b.mnuAcTransID in " & StrAcc & ") ", "") + " and (b.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') "
            ' At most one stock-type branch adds its account list: strs for grey, strings for
            ' finish, StrMill for mill and StrJob for job. Each list is appended directly after IN
            ' and must carry its own brackets. A blank list, or no stock type checked, leaves the
            ' accounts unrestricted.
            If rbGreyStock.Checked Then
                strSql += IIf(strs.Trim.Length <> 0, " and b.`mnuAcTransID` in " & strs, "")
            ElseIf rbFinishStock.Checked Then
                strSql += IIf(strings.Trim.Length <> 0, " and b.`mnuAcTransID` in " & strings, "")
            ElseIf rbMillStock.Checked Then
                strSql += IIf(StrMill.Trim.Length <> 0, " and b.`mnuAcTransID` in " & StrMill, "")
            ElseIf rbJobStock.Checked Then
                strSql += IIf(StrJob.Trim.Length <> 0, " and b.`mnuAcTransID` in " & StrJob, "")
            End If
            ' The GROUP BY must name every non-aggregated column selected above. Date-wise that is
            ' billdate alone, giving one row per bill date. Month-wise it is year, month, month
            ' name and account, giving one row per account per month.
            strSql = strSql & " group by "
            If rbDatewise.Checked = True Then
                strSql = strSql & " b.`billdate` "
            Else
                strSql = strSql & " year(b.`BillDate`),month(b.`BillDate`), monthname(b.`billdate`),c.`AcName` "
            End If
            ' ORDER BY uses select positions. Date-wise the rows sort by billdate, and month-wise
            ' by Years and then Mths, so all rows of one month arrive together and the heading
            ' check in the loop fires once per month. The order of accounts within a month is left
            ' to the server.
            If rbDatewise.Checked = True Then
                strSql += " Order by 1 "
            Else
                strSql += " Order by 1, 2 "
            End If

            ' The adapter runs the detail query into dtstkrpt. Fill opens the connection itself if
            ' it is closed and closes it again afterwards, and the Using block disposes the
            ' adapter even when Fill throws.
            Using da As New MySqlDataAdapter(strSql, conn)
                ' The command timeout copies the connection's timeout value, so the query is
                ' allowed the same number of seconds that a connection attempt gets.
                da.SelectCommand.CommandTimeout = conn.ConnectionTimeout
                da.Fill(dtstkrpt)
            End Using

            strSql = "select "
            ' The second query produces the summary rows. Its Months column is the literal
            ' 'Summary', which the summary loop below prints once as a month heading. Date-wise it
            ' also returns a one-space AcName, so both groupings carry the same column names.
            If rbDatewise.Checked = True Then
                strSql = strSql & " 'Summary' as Months, space(1) as AcName, "
            Else
                ' Month-wise the account name is kept, and the later GROUP BY c.AcName then gives
                ' one summary row per account name over the whole date range. Accounts that share
                ' a name therefore share one summary row.
                strSql = strSql & " 'Summary' as Months, c.`AcName`, "
            End If
            ' This uses the same per-bill totals subquery as the detail query: stock items only,
            ' the optional quality list, and the INWARD split of ACC_VALUE, with id wrapped in
            ' ifnull. The outer sums here run over every matching bill in the range instead of per
            ' date or per month.
            strSql = strSql & "sum(ifnull(a.PPCS,0)) PPcs, sum(ifnull(a.SPcs,0)) SPcs,sum(ifnull(a.PQTY,0)) PQty, sum(ifnull(a.sqty,0)) SQty, sum(ifnull(a.short,0)) SShort, sum(ifnull(a.conpcs,0))  conpcs,                               
                    sum(ifnull(a.qty,0))  conqty,
                    sum(ifnull(a.dpcs,0))  dpcs,
                    sum(ifnull(a.dqty,0))  dqty,
                    sum(ifnull(a.inwamt,0)) inwamt,
                    sum(ifnull(a.outamt,0)) outamt,case when sum(ifnull(a.PPCS,0)) = 0 then 0 else (sum(ifnull(a.inwamt,0))/sum(ifnull(a.PPCS,0))) * sum(ifnull(a.PPCS,0)) end PPAmt,case when sum(ifnull(a.PQTY,0)) = 0 then 0 else (sum(ifnull(a.inwamt,0))/sum(ifnull(a.PQTY,0))) * sum(ifnull(a.PQTY,0)) end PQAmt,case when sum(ifnull(a.SPCS,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.SPCS,0))) * sum(ifnull(a.SPCS,0)) end SPAmt,case when sum(ifnull(a.SQTY,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.SQTY,0))) * sum(ifnull(a.SQTY,0)) end SQAmt, case when sum(ifnull(a.CONPCS,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.CONPCS,0))) * sum(ifnull(a.CONPCS,0)) end CONPAmt,case when sum(ifnull(a.QTY,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.QTY,0))) * sum(ifnull(a.QTY,0)) end CONQAmt, case when sum(ifnull(a.DPCS,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.DPCS,0))) * sum(ifnull(a.DPCS,0)) end DPAmt,case when sum(ifnull(a.DQTY,0)) = 0 then 0 else (sum(ifnull(a.outamt,0))/sum(ifnull(a.DQTY,0))) * sum(ifnull(a.DQTY,0)) end DQAmt from billmaster b left join (select ifnull(btrans.`billtransid`,0) as id,sum(ifnull(btrans.ppcs,0)) as ppcs,sum(ifnull(btrans.spcs,0)) as spcs,sum(ifnull(btrans.pqty,0)) as pqty,sum(ifnull(btrans.sqty,0)) as sqty,sum(ifnull(btrans.short,0)) as short, sum(ifnull(btrans.conpcs,0)) as conpcs, sum(ifnull(btrans.qty,0)) as qty,sum(ifnull(btrans.dpcs,0)) as dpcs,sum(ifnull(btrans.dqty,0)) as dqty,(case WHEN menumaster.`trans_type`='INWARD' THEN sum(ifnull(btrans.`ACC_VALUE`,0)) else 0 end) as inwamt, (case WHEN menumaster.`trans_type`='INWARD' THEN 0 else sum(ifnull(btrans.`ACC_VALUE`,0)) end) as outamt from btrans left join billmaster on (billmaster.`TrnasID`=btrans.`BILLTRANSID`) left join menumaster on (menumaster.`menutype`=billmaster.`MenuType`)  LEFT JOIN `itemmaster` ON `btrans`.`ITEMCODE` = `itemmaster`.`TRNASID`  WHERE `itemmaster`.`STOCK` = 1" & IIf(StrQty.Trim.Length <> 0, " and btrans.ITEMCODE in " & StrQty, "") & " group by btrans.billtransid ) a on (a.id=b.TrnasID) left join accountmaster c on (c.`TrnasID` = b.`mnuAcTransID`) left join menumaster on (menumaster.`menutype`=b.`menutype`)  where (1=1) "
            ' This company rule matches the detail query. Both queries must filter identically, or
            ' the summary figures will not cover the same bills as the detail rows above them.
            If chkAllCompany.Checked = False Then strSql &= " and b.`CoID` = " & iCompanyid
            ' This is the same condition chain as for the detail rows: cstrs, the quality guard,
            ' StrAcc and the inclusive date range, built from the same text boxes.
            strSql += " and " + cstrs & IIf(StrQty.Trim.Length <> 0, " and (a.id is not null) ", "") & IIf(StrAcc.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & StrAcc & ") ", "") + " and (b.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') "
            ' The stock-type account lists are appended again, here wrapped in an extra pair of
            ' brackets, which SQL reads as the same condition.
            If rbGreyStock.Checked Then
                strSql += IIf(strs.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & strs & ") ", "")
            ElseIf rbFinishStock.Checked Then
                strSql += IIf(strings.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & strings & ") ", "")
            ElseIf rbMillStock.Checked Then
                strSql += IIf(StrMill.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & StrMill & ") ", "")
            ElseIf rbJobStock.Checked Then
                strSql += IIf(StrJob.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & StrJob & ") ", "")
            End If
            ' Date-wise there is no GROUP BY, so the aggregates fold every matching bill into a
            ' single summary row, and ORDER BY 1 sorts on the constant 'Summary'. Month-wise,
            ' three months of bills for one account collapse into one row holding the three
            ' months' sums.
            If rbDatewise.Checked = True Then
                strSql += " Order by 1 "
            Else
                ' The GROUP BY text must come after all WHERE conditions and before ORDER BY. New
                ' filters therefore have to be added above this point.
                strSql += " group by "
                strSql += " c.`AcName` "
                strSql += " Order by 1, 2 "
            End If

            ' The summary table is filled even when the detail query returned nothing. In that
            ' case its rows are never read.
            Using da As New MySqlDataAdapter(strSql, conn)
                da.SelectCommand.CommandTimeout = conn.ConnectionTimeout
                da.Fill(dtstkrpt2)
            End Using

            ' A report is built only when the detail query returned rows; summary rows alone never
            ' produce one. The progress bar runs from 1 to the detail row count. The summary
            ' loop's extra PerformStep calls stop at Maximum, because a ProgressBar never steps
            ' past it.
            If dtstkrpt.Rows.Count > 0 Then
                pBar.Visible = True
                pBar.Minimum = 1
                pBar.Maximum = dtstkrpt.Rows.Count
                pBar.Value = 1
                pBar.Step = 1

                ' The first columns identify each row: a date column for date-wise output, or
                ' account plus month for month-wise. The first argument of AddColumn is the same
                ' name that every later Fields call passes, for example "Op.Bal", so a renamed
                ' column must be renamed in both places.
                If rbDatewise.Checked = True Then
                    oPl.AddColumn("Date", "Date", "D", 10, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Else
                    oPl.AddColumn("Account", "Account", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Month", "Month", "C", 12, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If

                ' These totals feed the single totals row after the detail pass. mDayPcs and
                ' mDayPAmt collect inward quantity and value, and mOpgOWPcs and mOpgOWPAmt collect
                ' outward quantity and value.
                Dim mDayPcs, mDayPAmt, mOpgOWPcs, mOpgOWPAmt As Decimal

                mDayPcs = 0 : mDayPAmt = 0 : mOpgOWPcs = 0 : mOpgOWPAmt = 0

                ' The value columns depend on the unit buttons, tested in the order pieces,
                ' meters, kilograms and then the job-stock button. If none of these is checked,
                ' the four-column amount layout is used. Piece quantities use the whole-number
                ' format #####0, and the other layouts append coDecimalFormat.
                If rbPcs.Checked Then
                    '--------- ObalQty  ---------
                    oPl.AddColumn("Op.Bal", "Op.Bal", "N", 6, "#####0", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Inward", "Inward", "N", 6, "#####0", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Outward", "Outward", "N", 6, "#####0", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Dispatch", "Dispatch", "N", 6, "#####0", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Balance", "Balance", "N", 6, "#####0", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ElseIf rbMeters.Checked Then
                    '--------- ObalQty  ---------
                    oPl.AddColumn("Op.Bal", "Op.Bal", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Inward", "Inward", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    ' Shortage is added for mill stock only, matching the row loop, which writes
                    ' Shortage only in its mill branches.
                    If rbMillStock.Checked Then
                        oPl.AddColumn("Shortage", "Shortage", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    End If
                    oPl.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Outward", "Outward", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Balance", "Balance", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ElseIf rbKG.Checked Then
                    '--------- ObalQty  ---------
                    oPl.AddColumn("Op.Bal", "Op.Bal", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Inward", "Inward", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    If rbMillStock.Checked Then
                        oPl.AddColumn("Shortage", "Shortage", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    End If
                    oPl.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Outward", "Outward", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Balance", "Balance", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ElseIf rbJobStock.Checked Then
                    '--------- ObalQty  ---------
                    oPl.AddColumn("Op.Bal", "Op.Bal", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Inward", "Inward", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Shortage", "Shortage", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Outward", "Outward", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Balance", "Balance", "N", 10, "#####" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Else
                    '--------- ObalQty  ---------
                    oPl.AddColumn("Op.Bal", "Op.Bal", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Inward", "Inward", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Outward", "Outward", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    oPl.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If

                ' Opening values come from the text boxes for the selected stock type and unit.
                ' Text that is not a number makes CDbl or CDec throw, and the report stops in the
                ' Catch block. mOpgBlc is the running balance, mOpgAmtBlc its running value, and
                ' mOpgMtr the running quantity in stock used by the amount layout.
                mOpgBlc = 0
                mOpgAmtBlc = 0
                mOpgMtr = 0
                opgbal = 0
                If rbPcs.Checked = True Then
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryPcs.Text)
                        opgbal = CInt(txtOpgGryPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgGryAmt.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinPcs.Text)
                        opgbal = CInt(txtOpgFinPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgFinAmt.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillPcs.Text)
                        opgbal = CInt(txtOpgFinPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgMillAmt.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobPcs.Text)
                        opgbal = CInt(txtOpgJobPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgJobAmt.Text)
                    End If

                ElseIf rbMeters.Checked = True Then
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgGryAmt.Text)
                        mOpgMtr = CDec(txtOpgGryMtr.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgFinAmt.Text)
                        mOpgMtr = CDec(txtOpgFinMtr.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgMillAmt.Text)
                        mOpgMtr = CDec(txtOpgMillMtr.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgJobAmt.Text)
                        mOpgMtr = CDec(txtOpgJobMtr.Text)
                    End If

                ElseIf rbKG.Checked = True Then
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgGryAmt.Text)
                        mOpgMtr = CDec(txtOpgGryKG.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgFinAmt.Text)
                        mOpgMtr = CDec(txtOpgFinKG.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgMillAmt.Text)
                        mOpgMtr = CDec(txtOpgMillKG.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgJobAmt.Text)
                        mOpgMtr = CDec(txtOpgJobKG.Text)
                    End If

                Else
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryAmt.Text)
                        mOpgMtr = CDec(txtOpgGryMtr.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinAmt.Text)
                        mOpgMtr = CDec(txtOpgFinMtr.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillAmt.Text)
                        mOpgMtr = CDec(txtOpgMillMtr.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobAmt.Text)
                        mOpgMtr = CDec(txtOpgJobMtr.Text)
                    End If
                End If

                ' The detail rows are walked in query order. Each row prints the current balance
                ' as Op.Bal, adds the row's movement, and prints the new balance as Balance. Each
                ' row's Balance therefore equals the next row's Op.Bal, and BalanceAmt likewise
                ' equals the next row's Op.BalAmt.
                For i As Integer = 0 To dtstkrpt.Rows.Count - 1 Step 1
                    ' The step happens before the row is written. With Minimum 1 and one step per
                    ' row, the bar reaches its Maximum by the last detail row.
                    pBar.PerformStep()
                    With dtstkrpt
                        If rbMonthwise.Checked = True Then
                            ' Only the month name is compared, not the year. If two consecutive
                            ' row groups are the same month of different years, for example
                            ' January 2023 followed directly by January 2024, no new heading is
                            ' written between them.
                            If mOpgDat <> .Rows(i).Item("Months") Then
                                mOpgDat = .Rows(i).Item("Months")

                                oPl.AutoWord("Month : " + mOpgDat, "Autoword", 1)

                            End If
                        End If
                        oPl.InsertRow()
                        ' Date-wise the date is read as BillDate although the SQL names it
                        ' billdate; DataTable column lookup by name falls back to a
                        ' case-insensitive match. Month-wise AcName goes through ToString, which
                        ' turns a NULL account from the LEFT JOIN into an empty string instead of
                        ' failing.
                        If rbDatewise.Checked = True Then
                            oPl.Fields("Date", .Rows(i).Item("BillDate"), False, 0, "Sub.Tot.")
                        Else
                            oPl.Fields("Account", .Rows(i).Item("AcName").ToString, False, 0, "Sub.Tot.")
                            oPl.Fields("Month", .Rows(i).Item("Months"), False, 0, "Sub.Tot.")
                        End If

                        ' Piece layout. Op.Bal and Op.BalAmt show the balances before this row.
                        ' CInt rounds the quantity only for display, while the running value keeps
                        ' any fraction.
                        If rbPcs.Checked = True Then
                            oPl.Fields("Op.Bal", CInt(mOpgBlc), False, 0, "Sub.Tot.")
                            oPl.Fields("Op.BalAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                            ' Job stock counts conPcs as inward and dPcs as outward, and the
                            ' balance moves by dPcs minus conPcs. For example, a balance of 100
                            ' with conPcs 30 and dPcs 10 becomes 100 + 10 - 30 = 80.
                            If rbJobStock.Checked Then
                                oPl.Fields("Inward", CInt(.Rows(i).Item("conPcs")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(i).Item("conPcs")
                                oPl.Fields("InwardAmt", CDec(.Rows(i).Item("conPAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(i).Item("conPAmt")

                                '------------ Outward -------------
                                oPl.Fields("Outward", CInt(.Rows(i).Item("dPcs")), False, 0, "Sub.Tot.")
                                mOpgOWPcs += .Rows(i).Item("dPcs")

                                mOpgBlc = mOpgBlc + (.Rows(i).Item("dPcs") - .Rows(i).Item("conPcs"))
                                opgbal = opgbal + .Rows(i).Item("dPcs")

                                ' AvgRate is the outward value per outward piece, dQAmt / dPcs.
                                ' The IIf divides by 1 when dPcs is 0, so the division cannot
                                ' fail, and Math.Abs keeps the rate positive.
                                oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("dQAmt") / IIf(.Rows(i).Item("dPcs") = 0, 1, .Rows(i).Item("dPcs"))), False, 0, "Sub.Tot.")

                                ' When that rate is 0, for example because there is no outward
                                ' value, it is overwritten with the inward rate conQAmt / conPcs.
                                ' For example, 600 over 20 pieces gives 30.
                                If Math.Abs(.Rows(i).Item("dQAmt") / IIf(.Rows(i).Item("dPcs") = 0, 1, .Rows(i).Item("dPcs"))) = 0 Then
                                    oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conPcs") = 0, 1, .Rows(i).Item("conPcs"))), False, 0, "Sub.Tot.")
                                End If
                                oPl.Fields("OutwardAmt", CDec(.Rows(i).Item("dPAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(i).Item("dPAmt")

                                oPl.Fields("Balance", CInt(mOpgBlc), False, 0, "Sub.Tot.")
                                ' The value balance moves by dPAmt minus conPAmt, in the same
                                ' direction as the piece balance above. It is written to
                                ' BalanceAmt after the job and non-job branches rejoin.
                                mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("dPAmt") - .Rows(i).Item("conPAmt"))

                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CInt(.Rows(i).Item("PPcs")), False, 0, "Sub.Tot.")
                                ' The other stock types use PPcs as inward pieces with PPAmt as
                                ' their value, and SPcs as outward pieces with SPAmt.
                                mDayPcs += .Rows(i).Item("PPcs")
                                oPl.Fields("InwardAmt", CDec(.Rows(i).Item("PPAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(i).Item("PPAmt")

                                ' ----------- For OutWard ------------
                                oPl.Fields("Outward", CInt(.Rows(i).Item("SPcs")), False, 0, "Sub.Tot.")
                                mOpgOWPcs += .Rows(i).Item("SPcs")
                                ' Mill stock runs the balance the other way round: outward adds
                                ' and inward subtracts. For example, a balance of 100 with PPcs 30
                                ' and SPcs 10 becomes 80 for mill, and 120 for the other types.
                                If rbMillStock.Checked Then
                                    mOpgBlc = mOpgBlc + (.Rows(i).Item("SPcs") - .Rows(i).Item("PPcs"))
                                Else
                                    mOpgBlc = mOpgBlc + (.Rows(i).Item("PPcs") - .Rows(i).Item("SPcs"))
                                End If
                                opgbal = opgbal + .Rows(i).Item("PPcs")
                                ' AvgRate is inward value per inward piece, PQAmt / PPcs. PQAmt is
                                ' 0 when the row has no inward quantity, so such rows give a rate
                                ' of 0. For example, PQAmt 5000 over PPcs 50 gives 100.
                                oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PPcs") = 0, 1, .Rows(i).Item("PPcs"))), False, 0, "Sub.Tot.")
                                ' For finish and mill stock only, a zero inward rate falls back to
                                ' the outward rate SQAmt / SPcs, again dividing by 1 when SPcs is
                                ' 0.
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PPcs") = 0, 1, .Rows(i).Item("PPcs"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("SQAmt") / IIf(.Rows(i).Item("SPcs") = 0, 1, .Rows(i).Item("SPcs"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("OutwardAmt", CDec(.Rows(i).Item("SPAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(i).Item("SPAmt")

                                oPl.Fields("Balance", CInt(mOpgBlc), False, 0, "Sub.Tot.")
                                ' The value balance follows the same sign rule as the piece
                                ' balance. Mill adds outward value and subtracts inward value, and
                                ' the other types do the opposite.
                                If rbMillStock.Checked Then
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("SPAmt") - .Rows(i).Item("PPAmt"))
                                Else
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("PPAmt") - .Rows(i).Item("SPAmt"))
                                End If

                            End If

                            ' BalanceAmt is written after the value balance has moved, so it
                            ' closes this row and becomes the next row's Op.BalAmt.
                            oPl.Fields("BalanceAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                        ElseIf rbMeters.Checked = True Then
                            ' Meter layout. Quantities come from the Qty columns instead of the
                            ' piece columns and are shown with decimals.
                            oPl.Fields("Op.Bal", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                            oPl.Fields("Op.BalAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                            ' Job stock in meters uses conQty as inward, and the balance moves by
                            ' sQty minus conQty. For example, a balance of 300 with conQty 50 and
                            ' sQty 20 becomes 270.
                            If rbJobStock.Checked Then
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(i).Item("conQty")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(i).Item("conQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(i).Item("conQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(i).Item("conQAmt")

                                ' ----------- For OutWard ------------
                                mOpgMtr += .Rows(i).Item("conQty")
                                mOpgBlc = mOpgBlc + (.Rows(i).Item("sQty") - .Rows(i).Item("conQty"))

                                ' A zero inward quantity prints an AvgRate of exactly 1.0.
                                ' Otherwise the rate is conQAmt / conQty; for example, 4500 over
                                ' 90 metres gives 50.
                                If .Rows(i).Item("conQty") = 0 Then
                                    oPl.Fields("AvgRate", 1.0, False, 0, "Sub.Tot.")
                                Else
                                    oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))), False, 0, "Sub.Tot.")
                                End If
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("sQAmt") / IIf(.Rows(i).Item("sQty") = 0, 1, .Rows(i).Item("sQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("Outward", CDec(.Rows(i).Item("sQty")), False, 0, "Sub.Tot.")
                                oPl.Fields("OutwardAmt", CDec(.Rows(i).Item("sQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(i).Item("dPAmt")
                                mOpgOWPcs += .Rows(i).Item("sQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                ' The value balance moves by sQAmt minus conQAmt, in the same
                                ' direction as the quantity balance above.
                                mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("sQAmt") - .Rows(i).Item("conQAmt"))
                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(i).Item("PQty")), False, 0, "Sub.Tot.")
                                ' The other stock types take PQty as inward quantity and PQAmt as
                                ' its value.
                                mDayPcs += .Rows(i).Item("PQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(i).Item("PQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(i).Item("PQAmt")

                                ' ----------- For OutWard ------------
                                If rbMillStock.Checked = True Then
                                    oPl.Fields("Shortage", Math.Round(CDec(.Rows(i).Item("SShort")), 2), False, 0, "Sub.Tot.")
                                    mOpgBlc = mOpgBlc + (.Rows(i).Item("SQty") - .Rows(i).Item("SShort") - .Rows(i).Item("PQty"))
                                Else
                                    mOpgBlc = mOpgBlc + (.Rows(i).Item("PQty") - .Rows(i).Item("SQty"))
                                End If
                                mOpgMtr += .Rows(i).Item("PQty")
                                ' AvgRate is inward value per inward metre, PQAmt / PQty; for
                                ' example, 10000 over 200 gives 50. For finish and mill stock, a
                                ' zero result is replaced by SQAmt / SQty.
                                oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))), False, 0, "Sub.Tot.")
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("SQAmt") / IIf(.Rows(i).Item("SQty") = 0, 1, .Rows(i).Item("SQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("Outward", CDec(.Rows(i).Item("SQty")), False, 0, "Sub.Tot.")
                                oPl.Fields("OutwardAmt", CDec(.Rows(i).Item("SQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(i).Item("SPAmt")
                                mOpgOWPcs += .Rows(i).Item("SQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                ' The value balance uses the same sign rule as the quantity
                                ' balance: mill adds SQAmt and subtracts PQAmt, and the others do
                                ' the reverse.
                                If rbMillStock.Checked = True Then
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("SQAmt") - .Rows(i).Item("PQAmt"))
                                Else
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("PQAmt") - .Rows(i).Item("SQAmt"))
                                End If

                            End If

                            oPl.Fields("BalanceAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")
                        ElseIf rbKG.Checked = True Then
                            ' The kilogram layout follows the meter branch step for step, reading
                            ' the same Qty columns. The only difference is in its job branch.
                            oPl.Fields("Op.Bal", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                            oPl.Fields("Op.BalAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                            If rbJobStock.Checked Then
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(i).Item("conQty")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(i).Item("conQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(i).Item("conQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(i).Item("conQAmt")

                                ' ----------- For OutWard ------------
                                mOpgMtr += .Rows(i).Item("conQty")
                                ' In the kilogram job branch, the balance moves by dQty minus
                                ' conQty, and a zero inward rate falls back to dQAmt / dQty. For
                                ' example, a balance of 300 with conQty 50 and dQty 20 becomes
                                ' 270.
                                mOpgBlc = mOpgBlc + (.Rows(i).Item("dQty") - .Rows(i).Item("conQty"))

                                If .Rows(i).Item("conQty") = 0 Then
                                    oPl.Fields("AvgRate", 1.0, False, 0, "Sub.Tot.")
                                Else
                                    oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))), False, 0, "Sub.Tot.")
                                End If
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("dQAmt") / IIf(.Rows(i).Item("dQty") = 0, 1, .Rows(i).Item("dQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("Outward", CDec(.Rows(i).Item("sQty")), False, 0, "Sub.Tot.")
                                oPl.Fields("OutwardAmt", CDec(.Rows(i).Item("sQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(i).Item("dPAmt")
                                mOpgOWPcs += .Rows(i).Item("sQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("sQAmt") - .Rows(i).Item("conQAmt"))
                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(i).Item("PQty")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(i).Item("PQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(i).Item("PQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(i).Item("PQAmt")

                                ' ----------- For OutWard ------------
                                If rbMillStock.Checked = True Then
                                    oPl.Fields("Shortage", Math.Round(CDec(.Rows(i).Item("SShort")), 2), False, 0, "Sub.Tot.")
                                    mOpgBlc = mOpgBlc + (.Rows(i).Item("SQty") - .Rows(i).Item("SShort") - .Rows(i).Item("PQty"))
                                Else
                                    mOpgBlc = mOpgBlc + (.Rows(i).Item("PQty") - .Rows(i).Item("SQty"))
                                End If
                                mOpgMtr += .Rows(i).Item("PQty")
                                oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))), False, 0, "Sub.Tot.")
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(i).Item("SQAmt") / IIf(.Rows(i).Item("SQty") = 0, 1, .Rows(i).Item("SQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("Outward", CDec(.Rows(i).Item("SQty")), False, 0, "Sub.Tot.")
                                oPl.Fields("OutwardAmt", CDec(.Rows(i).Item("SQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(i).Item("SPAmt")
                                mOpgOWPcs += .Rows(i).Item("SQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                If rbMillStock.Checked = True Then
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("SQAmt") - .Rows(i).Item("PQAmt"))
                                Else
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(i).Item("PQAmt") - .Rows(i).Item("SQAmt"))
                                End If

                            End If

                            oPl.Fields("BalanceAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")
                        Else
                            ' Amount layout. Op.Bal is the value balance before the row, and only
                            ' Op.Bal, Inward, Outward and Balance are filled.
                            oPl.Fields("Op.Bal", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                            ' Job stock adds conQty to the running quantity first. It then values
                            ' the outward quantity sQty at (value balance + conQAmt) / running
                            ' quantity, dividing by 1 when that quantity is 0.
                            If rbJobStock.Checked = True Then
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(i).Item("conQAmt")), False, 0, "Sub.Tot.")
                                mOpgMtr += .Rows(i).Item("conQty")
                                oPl.Fields("Outward", CDec(Math.Abs((mOpgBlc + .Rows(i).Item("conQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(i).Item("sQty")), False, 0, "Sub.Tot.")
                                ' The right side is worked out in full before the assignment, so
                                ' this update and the Outward field use the same old balance. For
                                ' example: balance 6000, conQAmt 2000, running quantity 100 + 60 =
                                ' 160, rate 50, sQty 40, outward 2000, new balance 6000.
                                mOpgBlc = mOpgBlc + (.Rows(i).Item("conQAmt") - (Math.Abs((mOpgBlc + .Rows(i).Item("conQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(i).Item("sQty")))
                                ' The issued quantity leaves the running quantity last, so it was
                                ' still part of the divisor: 160 - 40 = 120 in the example above.
                                mOpgMtr -= .Rows(i).Item("sQty")
                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(i).Item("PQAmt")), False, 0, "Sub.Tot.")
                                ' mOpgMtr takes this row's inward quantity before the rate is
                                ' worked out, so the divisor includes it; the row's outward
                                ' quantity is taken off it afterwards.
                                mOpgMtr += .Rows(i).Item("PQty")
                                ' Outward value = (value balance + this row's inward value) /
                                ' running quantity * SQty, with a zero quantity replaced by
                                ' 1 so the division never fails. E.g. balance 10000, mOpgMtr 200,
                                ' PQAmt 5000, PQty 100: mOpgMtr becomes 300, the rate is 15000 /
                                ' 300 = 50, and SQty 80 gives outward 4000.
                                oPl.Fields("Outward", CDec(Math.Abs((mOpgBlc + .Rows(i).Item("PQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(i).Item("SQty")), False, 0, "Sub.Tot.")
                                ' Continuing the example above, the new value balance is 10000 +
                                ' 5000 - 4000 = 11000.
                                mOpgBlc = mOpgBlc + (.Rows(i).Item("PQAmt") - (Math.Abs((mOpgBlc + .Rows(i).Item("PQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(i).Item("SQty")))
                                ' mOpgMtr drops by the outward quantity, 300 - 80 = 220, which
                                ' leaves 11000 / 220 = 50 per unit for the next row.
                                mOpgMtr -= .Rows(i).Item("SQty")
                            End If
                            ' Balance closes the row with the value balance after both the inward
                            ' and outward steps.
                            oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                        End If
                    End With
                Next

                ' After the detail rows, one totals row is added for the meter, kilogram and piece
                ' layouts; the amount layout gets none. The totals cover detail rows only, because
                ' the summary pass comes afterwards.
                If rbMeters.Checked = True Then
                    oPl.InsertRow()
                    ' Month-wise, the totals row takes the last detail row's month and puts 'Total
                    ' : ' in the Account column.
                    If rbMonthwise.Checked = True Then
                        oPl.Fields("Month", dtstkrpt.Rows(dtstkrpt.Rows.Count - 1).Item("Months"), True, 0, "Sub.Tot.")
                        oPl.Fields("Account", "Total : ", True, 0, "Sub.Tot.")
                    End If
                    oPl.Fields("Inward", mDayPcs, True, 0, "Sub.Tot.")
                    oPl.Fields("InwardAmt", mDayPAmt, True, 0, "Sub.Tot.")
                    ' The total AvgRate is total inward value over total inward quantity, with 1
                    ' as the divisor for zero. For example, 15000 over 300 gives 50, while 15000
                    ' over 0 prints 15000.
                    oPl.Fields("AvgRate", CDec(mDayPAmt / IIf(mDayPcs = 0, 1, mDayPcs)), True, 0, "Sub.Tot.")
                    oPl.Fields("Outward", mOpgOWPcs, True, 0, "Sub.Tot.")
                    oPl.Fields("OutwardAmt", mOpgOWPAmt, True, 0, "Sub.Tot.")
                    ' Balance is the closing quantity balance after the last detail row.
                    oPl.Fields("Balance", mOpgBlc, True, 0, "Sub.Tot.")
                ElseIf rbKG.Checked = True Then
                    oPl.InsertRow()
                    If rbMonthwise.Checked = True Then
                        oPl.Fields("Month", dtstkrpt.Rows(dtstkrpt.Rows.Count - 1).Item("Months"), True, 0, "Sub.Tot.")
                        oPl.Fields("Account", "Total : ", True, 0, "Sub.Tot.")
                    End If
                    oPl.Fields("Inward", mDayPcs, True, 0, "Sub.Tot.")
                    oPl.Fields("InwardAmt", mDayPAmt, True, 0, "Sub.Tot.")
                    oPl.Fields("AvgRate", CDec(mDayPAmt / IIf(mDayPcs = 0, 1, mDayPcs)), True, 0, "Sub.Tot.")
                    oPl.Fields("Outward", mOpgOWPcs, True, 0, "Sub.Tot.")
                    oPl.Fields("OutwardAmt", mOpgOWPAmt, True, 0, "Sub.Tot.")
                    oPl.Fields("Balance", mOpgBlc, True, 0, "Sub.Tot.")
                ElseIf rbPcs.Checked = True Then
                    oPl.InsertRow()
                    If rbDatewise.Checked = False Then
                        oPl.Fields("Month", dtstkrpt.Rows(dtstkrpt.Rows.Count - 1).Item("Months"), True, 0, "Sub.Tot.")
                        oPl.Fields("Account", "Total : ", True, 0, "Sub.Tot.")
                    End If
                    oPl.Fields("Inward", Convert.ToInt32(mDayPcs), True, 0, "Sub.Tot.")
                    oPl.Fields("InwardAmt", mDayPAmt, True, 0, "Sub.Tot.")
                    oPl.Fields("AvgRate", CDec(mDayPAmt / IIf(mDayPcs = 0, 1, mDayPcs)), True, 0, "Sub.Tot.")
                    oPl.Fields("Outward", Convert.ToInt32(mOpgOWPcs), True, 0, "Sub.Tot.")
                    oPl.Fields("OutwardAmt", mOpgOWPAmt, True, 0, "Sub.Tot.")
                End If

                ' The balances are set back to the opening figures, parsed again from the same
                ' boxes, so the summary rows start from the same opening as the detail rows. The
                ' inward and outward totals are not reset.
                If rbPcs.Checked = True Then
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryPcs.Text)
                        opgbal = CInt(txtOpgGryPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgGryAmt.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinPcs.Text)
                        opgbal = CInt(txtOpgFinPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgFinAmt.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillPcs.Text)
                        opgbal = CInt(txtOpgFinPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgMillAmt.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobPcs.Text)
                        opgbal = CInt(txtOpgJobPcs.Text)
                        mOpgAmtBlc = CDbl(txtOpgJobAmt.Text)
                    End If

                ElseIf rbMeters.Checked = True Then
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgGryAmt.Text)
                        mOpgMtr = CDec(txtOpgGryMtr.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgFinAmt.Text)
                        mOpgMtr = CDec(txtOpgFinMtr.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgMillAmt.Text)
                        mOpgMtr = CDec(txtOpgMillMtr.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobMtr.Text)
                        mOpgAmtBlc = CDbl(txtOpgJobAmt.Text)
                        mOpgMtr = CDec(txtOpgJobMtr.Text)
                    End If

                ElseIf rbKG.Checked = True Then
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgGryAmt.Text)
                        mOpgMtr = CDec(txtOpgGryKG.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgFinAmt.Text)
                        mOpgMtr = CDec(txtOpgFinKG.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgMillAmt.Text)
                        mOpgMtr = CDec(txtOpgMillKG.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobKG.Text)
                        mOpgAmtBlc = CDbl(txtOpgJobAmt.Text)
                        mOpgMtr = CDec(txtOpgJobKG.Text)
                    End If

                Else
                    If rbGreyStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgGryAmt.Text)
                        mOpgMtr = CDec(txtOpgGryMtr.Text)
                    ElseIf rbFinishStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgFinAmt.Text)
                        mOpgMtr = CDec(txtOpgFinMtr.Text)
                    ElseIf rbMillStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgMillAmt.Text)
                        mOpgMtr = CDec(txtOpgMillMtr.Text)
                    ElseIf rbJobStock.Checked = True Then
                        mOpgBlc = CDbl(txtOpgJobAmt.Text)
                        mOpgMtr = CDec(txtOpgJobMtr.Text)
                    End If
                End If

                ' The summary rows go through the same per-unit logic as the detail pass.
                ' Month-wise, the first summary row's 'Summary' text differs from the last month
                ' seen, so one 'Month : Summary' heading is written. The balance carries from one
                ' summary row to the next, so each account's row starts where the previous one
                ' ended.
                For j As Integer = 0 To dtstkrpt2.Rows.Count - 1 Step 1
                    pBar.PerformStep()
                    With dtstkrpt2
                        If rbMonthwise.Checked = True Then
                            If mOpgDat <> .Rows(j).Item("Months") Then
                                mOpgDat = .Rows(j).Item("Months")
                                oPl.AutoWord("Month : " + mOpgDat, "Autoword", 1)
                            End If
                        End If
                        oPl.InsertRow()
                        ' Date-wise summary rows set no Date field, so that column stays empty for
                        ' them.
                        If rbDatewise.Checked = True Then
                        Else
                            oPl.Fields("Account", .Rows(j).Item("AcName").ToString, False, 0, "Sub.Tot.")
                            oPl.Fields("Month", .Rows(j).Item("Months"), False, 0, "Sub.Tot.")
                        End If

                        ' The piece layout for summary rows follows the detail pass. Job stock
                        ' uses conPcs in and dPcs out, and mill reverses the direction of both
                        ' balances.
                        If rbPcs.Checked = True Then
                            oPl.Fields("Op.Bal", CInt(mOpgBlc), False, 0, "Sub.Tot.")
                            oPl.Fields("Op.BalAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                            If rbJobStock.Checked Then
                                oPl.Fields("Inward", CInt(.Rows(j).Item("conPcs")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(j).Item("conPcs")
                                oPl.Fields("InwardAmt", CDec(.Rows(j).Item("conPAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(j).Item("conPAmt")

                                oPl.Fields("Outward", CInt(.Rows(j).Item("dPcs")), False, 0, "Sub.Tot.")
                                mOpgOWPcs += .Rows(j).Item("dPcs")

                                mOpgBlc = mOpgBlc + (.Rows(j).Item("dPcs") - .Rows(j).Item("conPcs"))
                                opgbal = opgbal + .Rows(j).Item("dPcs")

                                oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("dQAmt") / IIf(.Rows(j).Item("dPcs") = 0, 1, .Rows(j).Item("dPcs"))), False, 0, "Sub.Tot.")

                                If Math.Abs(.Rows(j).Item("dQAmt") / IIf(.Rows(j).Item("dPcs") = 0, 1, .Rows(j).Item("dPcs"))) = 0 Then
                                    oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("conQAmt") / IIf(.Rows(j).Item("conPcs") = 0, 1, .Rows(j).Item("conPcs"))), False, 0, "Sub.Tot.")
                                End If
                                oPl.Fields("OutwardAmt", CDec(.Rows(j).Item("dPAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(j).Item("dPAmt")

                                oPl.Fields("Balance", CInt(mOpgBlc), False, 0, "Sub.Tot.")
                                mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("dPAmt") - .Rows(j).Item("conPAmt"))

                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CInt(.Rows(j).Item("PPcs")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(j).Item("PPcs")
                                oPl.Fields("InwardAmt", CDec(.Rows(j).Item("PPAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(j).Item("PPAmt")

                                ' ----------- For OutWard ------------
                                oPl.Fields("Outward", CInt(.Rows(j).Item("SPcs")), False, 0, "Sub.Tot.")
                                mOpgOWPcs += .Rows(j).Item("SPcs")
                                If rbMillStock.Checked Then
                                    mOpgBlc = mOpgBlc + (.Rows(j).Item("SPcs") - .Rows(j).Item("PPcs"))
                                Else
                                    mOpgBlc = mOpgBlc + (.Rows(j).Item("PPcs") - .Rows(j).Item("SPcs"))
                                End If
                                opgbal = opgbal + .Rows(j).Item("PPcs")
                                oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("PQAmt") / IIf(.Rows(j).Item("PPcs") = 0, 1, .Rows(j).Item("PPcs"))), False, 0, "Sub.Tot.")
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(j).Item("PQAmt") / IIf(.Rows(j).Item("PPcs") = 0, 1, .Rows(j).Item("PPcs"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("SQAmt") / IIf(.Rows(j).Item("SPcs") = 0, 1, .Rows(j).Item("SPcs"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("OutwardAmt", CDec(.Rows(j).Item("SPAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(j).Item("SPAmt")

                                oPl.Fields("Balance", CInt(mOpgBlc), False, 0, "Sub.Tot.")
                                If rbMillStock.Checked Then
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("SPAmt") - .Rows(j).Item("PPAmt"))
                                Else
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("PPAmt") - .Rows(j).Item("SPAmt"))
                                End If

                            End If

                            oPl.Fields("BalanceAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                        ElseIf rbMeters.Checked = True Then
                            ' The meter layout for summary rows follows the detail pass except in
                            ' its job branch.
                            oPl.Fields("Op.Bal", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                            oPl.Fields("Op.BalAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                            ' In this job branch the rate is always conQAmt / conQty, dividing by
                            ' 1 for a zero quantity, with no fixed 1.0 rate.
                            If rbJobStock.Checked Then
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(j).Item("conQty")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(j).Item("conQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(j).Item("conQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(j).Item("conQAmt")

                                ' ----------- For OutWard ------------
                                mOpgMtr += .Rows(j).Item("conQty")
                                mOpgBlc = mOpgBlc + (.Rows(j).Item("sQty") - .Rows(j).Item("conQty"))

                                oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("conQAmt") / IIf(.Rows(j).Item("conQty") = 0, 1, .Rows(j).Item("conQty"))), False, 0, "Sub.Tot.")
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(j).Item("conQAmt") / IIf(.Rows(j).Item("conQty") = 0, 1, .Rows(j).Item("conQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("sQAmt") / IIf(.Rows(j).Item("sQty") = 0, 1, .Rows(j).Item("sQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If

                                If rbJobStock.Checked = True Then
                                    oPl.Fields("Outward", CDec(.Rows(j).Item("sQty")), False, 0, "Sub.Tot.")
                                Else
                                    oPl.Fields("Outward", CDec(.Rows(j).Item("dQty")), False, 0, "Sub.Tot.")
                                End If
                                ' OutwardAmt here is dQAmt, and the value balance below moves by
                                ' dQAmt minus conQAmt.
                                oPl.Fields("OutwardAmt", CDec(.Rows(j).Item("dQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(j).Item("sPAmt")
                                mOpgOWPcs += .Rows(j).Item("sQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("dQAmt") - .Rows(j).Item("conQAmt"))
                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(j).Item("PQty")), False, 0, "Sub.Tot.")
                                ' Non-job meter summary rows match the detail pass. Mill prints
                                ' and deducts the shortage, and it reverses the direction of both
                                ' balances.
                                mDayPcs += .Rows(j).Item("PQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(j).Item("PQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(j).Item("PQAmt")

                                ' ----------- For OutWard ------------
                                If rbMillStock.Checked = True Then
                                    oPl.Fields("Shortage", Math.Round(CDec(.Rows(j).Item("SShort")), 2), False, 0, "Sub.Tot.")
                                    mOpgBlc = mOpgBlc + (.Rows(j).Item("SQty") - .Rows(j).Item("SShort") - .Rows(j).Item("PQty"))
                                Else
                                    mOpgBlc = mOpgBlc + (.Rows(j).Item("PQty") - .Rows(j).Item("SQty"))
                                End If
                                mOpgMtr += .Rows(j).Item("PQty")
                                oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("PQAmt") / IIf(.Rows(j).Item("PQty") = 0, 1, .Rows(j).Item("PQty"))), False, 0, "Sub.Tot.")
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(j).Item("PQAmt") / IIf(.Rows(j).Item("PQty") = 0, 1, .Rows(j).Item("PQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("SQAmt") / IIf(.Rows(j).Item("SQty") = 0, 1, .Rows(j).Item("SQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("Outward", CDec(.Rows(j).Item("SQty")), False, 0, "Sub.Tot.")
                                oPl.Fields("OutwardAmt", CDec(.Rows(j).Item("SQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(j).Item("SQty")
                                mOpgOWPcs += .Rows(j).Item("SQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                If rbMillStock.Checked = True Then
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("SQAmt") - .Rows(j).Item("PQAmt"))
                                Else
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("PQAmt") - .Rows(j).Item("SQAmt"))
                                End If

                            End If

                            oPl.Fields("BalanceAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")
                        ElseIf rbKG.Checked = True Then
                            ' Kilogram summary rows repeat the kilogram detail steps, including
                            ' the dQty balance movement and the dQAmt / dQty fallback rate for job
                            ' stock.
                            oPl.Fields("Op.Bal", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                            oPl.Fields("Op.BalAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")

                            If rbJobStock.Checked Then
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(j).Item("conQty")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(j).Item("conQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(j).Item("conQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(j).Item("conQAmt")

                                ' ----------- For OutWard ------------
                                mOpgMtr += .Rows(j).Item("conQty")
                                mOpgBlc = mOpgBlc + (.Rows(j).Item("dQty") - .Rows(j).Item("conQty"))

                                If .Rows(j).Item("conQty") = 0 Then
                                    oPl.Fields("AvgRate", 1.0, False, 0, "Sub.Tot.")
                                Else
                                    oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("conQAmt") / IIf(.Rows(j).Item("conQty") = 0, 1, .Rows(j).Item("conQty"))), False, 0, "Sub.Tot.")
                                End If
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(j).Item("conQAmt") / IIf(.Rows(j).Item("conQty") = 0, 1, .Rows(j).Item("conQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("dQAmt") / IIf(.Rows(j).Item("dQty") = 0, 1, .Rows(j).Item("dQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("Outward", CDec(.Rows(j).Item("sQty")), False, 0, "Sub.Tot.")
                                oPl.Fields("OutwardAmt", CDec(.Rows(j).Item("sQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(j).Item("dPAmt")
                                mOpgOWPcs += .Rows(j).Item("sQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("sQAmt") - .Rows(j).Item("conQAmt"))
                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(j).Item("PQty")), False, 0, "Sub.Tot.")
                                mDayPcs += .Rows(j).Item("PQty")
                                oPl.Fields("InwardAmt", CDec(.Rows(j).Item("PQAmt")), False, 0, "Sub.Tot.")
                                mDayPAmt += .Rows(j).Item("PQAmt")

                                ' ----------- For OutWard ------------
                                If rbMillStock.Checked = True Then
                                    oPl.Fields("Shortage", Math.Round(CDec(.Rows(j).Item("SShort")), 2), False, 0, "Sub.Tot.")
                                    mOpgBlc = mOpgBlc + (.Rows(j).Item("SQty") - .Rows(j).Item("SShort") - .Rows(j).Item("PQty"))
                                Else
                                    mOpgBlc = mOpgBlc + (.Rows(j).Item("PQty") - .Rows(j).Item("SQty"))
                                End If
                                mOpgMtr += .Rows(j).Item("PQty")
                                oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("PQAmt") / IIf(.Rows(j).Item("PQty") = 0, 1, .Rows(j).Item("PQty"))), False, 0, "Sub.Tot.")
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(j).Item("PQAmt") / IIf(.Rows(j).Item("PQty") = 0, 1, .Rows(j).Item("PQty"))) = 0 Then
                                        oPl.Fields("AvgRate", Math.Abs(.Rows(j).Item("SQAmt") / IIf(.Rows(j).Item("SQty") = 0, 1, .Rows(j).Item("SQty"))), False, 0, "Sub.Tot.")
                                    End If
                                End If
                                oPl.Fields("Outward", CDec(.Rows(j).Item("SQty")), False, 0, "Sub.Tot.")
                                oPl.Fields("OutwardAmt", CDec(.Rows(j).Item("SQAmt")), False, 0, "Sub.Tot.")
                                mOpgOWPAmt += .Rows(j).Item("SPAmt")
                                mOpgOWPcs += .Rows(j).Item("SQty")

                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                                If rbMillStock.Checked = True Then
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("SQAmt") - .Rows(j).Item("PQAmt"))
                                Else
                                    mOpgAmtBlc = mOpgAmtBlc + (.Rows(j).Item("PQAmt") - .Rows(j).Item("SQAmt"))
                                End If

                            End If

                            oPl.Fields("BalanceAmt", CDec(mOpgAmtBlc), False, 0, "Sub.Tot.")
                        Else
                            ' In the amount layout, summary rows start from the reloaded opening
                            ' value, and mOpgMtr carries on from where the detail pass left it.
                            oPl.Fields("Op.Bal", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                            ' Job stock in this pass issues dQty at the running average cost, and
                            ' dQty also leaves the running quantity.
                            If rbJobStock.Checked = True Then
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(j).Item("conQAmt")), False, 0, "Sub.Tot.")
                                mOpgMtr += .Rows(j).Item("conQty")
                                oPl.Fields("Outward", CDec(Math.Abs((mOpgBlc + .Rows(j).Item("conQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(j).Item("dQty")), False, 0, "Sub.Tot.")
                                mOpgBlc = mOpgBlc + (.Rows(j).Item("conQAmt") - (Math.Abs((mOpgBlc + .Rows(j).Item("conQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(j).Item("dQty")))
                                mOpgMtr -= .Rows(j).Item("dQty")
                            Else
                                ' ----------- For INWARD ------------
                                oPl.Fields("Inward", CDec(.Rows(j).Item("PQAmt")), False, 0, "Sub.Tot.")
                                ' This is the same average-cost step as in the detail pass, with
                                ' Balance written inside this branch.
                                mOpgMtr += .Rows(j).Item("PQty")
                                oPl.Fields("Outward", CDec(Math.Abs((mOpgBlc + .Rows(j).Item("PQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(j).Item("SQty")), False, 0, "Sub.Tot.")
                                mOpgBlc = mOpgBlc + (.Rows(j).Item("PQAmt") - (Math.Abs((mOpgBlc + .Rows(j).Item("PQAmt")) / IIf(mOpgMtr = 0, 1, mOpgMtr)) * .Rows(j).Item("SQty")))
                                mOpgMtr -= .Rows(j).Item("SQty")
                                oPl.Fields("Balance", CDec(mOpgBlc), False, 0, "Sub.Tot.")
                            End If
                        End If
                    End With
                Next

                ' Month-wise, the Month column is passed to GroupText and then hidden, so it is
                ' not printed as a column of its own.
                If rbDatewise.Checked = False Then
                    oPl.GroupText("Month")
                    oPl.HideColumn("Month")

                End If

                pBar.ResetText()
                ' The nested IIf tests Grey, Finish and Job in that order and falls back to Mill,
                ' so the caption reads Mill whenever none of the first three is checked.
                oPl.cRptCaption = IIf(rbGreyStock.Checked, "Grey", IIf(rbFinishStock.Checked, "Finish", IIf(rbJobStock.Checked = True, "Job", "Mill"))) & " Stock Report"
                ' The second caption adds ' Qualitywise, ' when a quality list is set and prints
                ' the date range as dd-MM-yyyy, parsing the text boxes again.
                oPl.cRptCaption2 = IIf(rbGreyStock.Checked, "Grey", IIf(rbFinishStock.Checked, "Finish", IIf(rbJobStock.Checked = True, "Job", "Mill"))) & " Stock Report, " & IIf(StrQty <> "", " Qualitywise, ", "") & "From " & CDate(txtFrom.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtTo.Text).ToString("dd-MM-yyyy")
                ' The finished report is handed to SlReport for display, together with the form's
                ' Tag.
                oPl.ShowReport(Me.Tag, 0, True, False)
            Else
                ' Reached when the detail query returned no rows. No columns are added, and the
                ' report object is not used.
                MessageBox.Show("No Record are found.....")
            End If

        Catch ex As Exception
            ' Shows the exception text under the application's title. Nothing is rethrown, so the
            ' caller cannot tell that the report failed.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try

    End Sub

#End Region
End Class
