' Builds a one-line stock summary for either the grey-and-mill group or the finish-and-job group
' and passes it to an SlReport for display. AllStkRpt assembles a MySQL query: an inner UNION ALL
' returns one row per bill for the chosen group, filtered by company, account lists, item-code
' list, menu-type ranges and the From/To dates, and an outer query totals those rows by their
' literal Type label. The unit radio buttons (pieces, meters, kilograms or, when none is checked,
' amount) decide the report columns and which opening-balance text boxes are read. The stock-type
' radio buttons decide which quantity and amount columns feed the inward, outward and
' running-balance figures. Any conversion, query or report error is caught and shown in a message
' box.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient


Imports MIVOTOR.Class1

Partial Public Class frmStockReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes all its input from form state: iCompanyid, the connection conn, the account and
    ''' item-code list strings, the date text boxes and the radio buttons. It returns nothing; the
    ''' result is either a shown report or a message box. The steps run in a fixed order: the query
    ''' is filled first, columns are declared once rows exist, openings are loaded, and only then
    ''' are rows written.
    ''' </summary>
    Private Sub AllStkRpt()

        ' The report is built from the upper-cased dtname, the company id and the connection.
        ' Every key later passed to Fields is one of the column keys added to this object before
        ' the first InsertRow.
        Dim oSLReport As New SlReport(dtname.ToUpper, iCompanyid, conn)
        Dim strSql As String = ""
        ' dOpgQty and dOpgAmt start as the opening balance and are carried forward as the running
        ' quantity and value. In amount mode dOpgQty holds a value, not a quantity.
        Dim dOpgQty As Double = 0, dOpgAmt As Double = 0
        Dim strTitle As String = ""

        Dim dtReport As New System.Data.DataTable
        Dim dtEntry As New System.Data.DataTable

        ' Running quantity that the amount-mode branch uses as the divisor for its average cost.
        ' The other modes add to it but never read it.
        Dim dKgOpgQt As Decimal = 0


        Dim cnt As Integer = 0

        Try
            dtReport.Clear()

            ' The outer query sums the per-bill rows by Type. Each xxAmt column equals the summed
            ' amount when the matching quantity total is non-zero and 0 otherwise. For example,
            ' inwamt 5000 and PPCS 40 give (5000/40)*40 = 5000, while a PPCS total of 0 takes the
            ' CASE branch, so no division by zero happens. PP and PQ use inward amounts; the SP,
            ' SQ, CONP, CONQ, DP and DQ columns use outward amounts.
            strSql = "SELECT Type,
                       sum(IFNULL(StockReport.ppcs,0))   AS ppcs,
                       sum(IFNULL(StockReport.spcs,0))   AS spcs,
                       sum(IFNULL(StockReport.pqty,0))   AS pqty,
                       sum(IFNULL(StockReport.sqty,0))   AS sqty,
                       sum(IFNULL(StockReport.short,0))  AS short,
                       sum(IFNULL(StockReport.conpcs,0)) AS conpcs,
                       sum(IFNULL(StockReport.conqty,0)) AS conqty,
                       sum(IFNULL(StockReport.dpcs,0))   AS dpcs,
                       sum(IFNULL(StockReport.dqty,0))   AS dqty,
                       sum(IFNULL(StockReport.inwamt,0))   AS inwamt,
                       sum(IFNULL(StockReport.outamt,0))   AS outamt,
                   case when sum(StockReport.PPCS) = 0 then 0 else (sum(StockReport.inwamt)/sum(StockReport.PPCS)) * sum(StockReport.PPCS) end PPAmt,
                   case when sum(StockReport.PQTY) = 0 then 0 else (sum(StockReport.inwamt)/sum(StockReport.PQTY)) * sum(StockReport.PQTY) end PQAmt,
                   case when sum(StockReport.SPCS) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.SPCS)) * sum(StockReport.SPCS) end SPAmt,
                   Case when sum(StockReport.SQTY) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.SQTY)) * sum(StockReport.SQTY) end SQAmt,
                   case when sum(StockReport.CONPCS) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.CONPCS)) * sum(StockReport.CONPCS) end CONPAmt,
                   Case when sum(StockReport.CONQTY) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.CONQTY)) * sum(StockReport.CONQTY) end CONQAmt,
                   case when sum(StockReport.DPCS) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.DPCS)) * sum(StockReport.DPCS) end DPAmt,
                   Case when sum(StockReport.DQTY) = 0 then 0 else (sum(StockReport.outamt)/sum(StockReport.DQTY)) * sum(StockReport.DQTY) end DQAmt 
from ( "
            ' Each branch adds two SELECTs joined by UNION ALL, both labelled with the same
            ' literal Type, so the outer GROUP BY type yields at most one row. UNION ALL keeps
            ' duplicates: a bill whose menutype lies in both halves' ranges and whose account
            ' passes both account filters is summed twice.
            If rbGreyMillStock.Checked Then
                ' First grey-mill half: one row per bill date, account name and bill, holding
                ' quantity totals. The bill's amount goes into inwamt when the menu's trans_type
                ' is INWARD and into outamt otherwise, so each group lands wholly on one side.
                ' conqty is summed from btrans.qty.
                strSql = strSql & "SELECT 'Grey-Mill'             Type,
       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs,0))   AS ppcs,
                       sum(IFNULL(btrans.spcs,0))   AS spcs,
                       sum(IFNULL(btrans.pqty,0))   AS pqty,
                       sum(IFNULL(btrans.sqty,0))   AS sqty,
                       sum(IFNULL(btrans.short,0))  AS short,
                       sum(IFNULL(btrans.conpcs,0)) AS conpcs,
                       sum(IFNULL(btrans.qty,0)) AS conqty,
                       sum(IFNULL(btrans.dpcs,0))   AS dpcs,
                       sum(IFNULL(btrans.dqty,0))   AS dqty
                      ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD'
                           THEN IFNULL(sum(btrans.`AMOUNT`), 0)
                           ELSE 0
                         end )            AS inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           ELSE IFNULL(sum(btrans.`AMOUNT`), 0)
                         end )            AS outamt

                FROM   btrans
                       LEFT JOIN billmaster
                              ON ( billmaster.`trnasid` = btrans.`billtransid` )
                       LEFT JOIN menumaster
                              ON ( menumaster.`menutype` = billmaster.`menutype` )
                       LEFT JOIN accountmaster
                              ON ( accountmaster.`trnasid` = billmaster.`mnuAcTransID` )
                                WHERE  ( 1 = 1 )  "
                ' Unless all companies are requested, rows are limited to iCompanyid, which is
                ' concatenated into the SQL text as a number.
                If chkAllCompany.Checked = False Then strSql = strSql & " and billmaster.`CoID` = " & iCompanyid

                ' Optional filters, each skipped when its string is blank: strs limits bill
                ' accounts and StrQty limits item codes. The text supplies "in " and the closing
                ' bracket of the condition, so each string must carry its own parenthesised list,
                ' such as (12,15).
                strSql = strSql + IIf(strs.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & strs & ") ", "") & IIf(StrQty.Trim.Length <> 0, " and (btrans.`ITEMCODE` in " & StrQty & ") ", "")

                ' The menu-type ranges choose which bills enter this half. The dates are parsed
                ' from the text boxes by CDate under the current culture and rewritten as
                ' yyyy-MM-dd for MySQL; an unparseable date throws and ends in the Catch.
                strSql = strSql & " AND ( billmaster.menutype BETWEEN 101 AND 199
                              OR billmaster.menutype BETWEEN 201 AND 299
                              OR billmaster.menutype BETWEEN 601 AND 699
                              OR billmaster.menutype BETWEEN 1101 AND 1199
                              OR billmaster.menutype BETWEEN 3201 AND 3299
                              OR billmaster.menutype BETWEEN 4101 AND 4199
                              OR billmaster.menutype BETWEEN 5201 AND 5299 )
                    and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                    group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID`
               UNION ALL
                SELECT 'Grey-Mill'             Type,
                       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs,0))   AS ppcs,
                       sum(IFNULL(btrans.spcs,0))   AS spcs,
                       sum(IFNULL(btrans.pqty,0))   AS pqty,
                       sum(IFNULL(btrans.sqty,0))   AS sqty,
                       sum(IFNULL(btrans.short,0))  AS short,
                       sum(IFNULL(btrans.conpcs,0)) AS conpcs,
                       sum(IFNULL(btrans.qty,0)) AS conqty,
                       sum(IFNULL(btrans.dpcs,0))   AS dpcs,
                       sum(IFNULL(btrans.dqty,0))   AS dqty
                       ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN sum(IFNULL(btrans.`AMOUNT`, 0))
                           ELSE 0
                         end )            AS inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           ELSE sum(IFNULL(btrans.`AMOUNT`, 0))
                         end )            AS outamt

                FROM   btrans
                       LEFT JOIN billmaster
                              ON ( billmaster.`trnasid` = btrans.`billtransid` )
                       LEFT JOIN menumaster
                              ON ( menumaster.`menutype` = billmaster.`menutype` )
                       LEFT JOIN accountmaster
                              ON ( accountmaster.`trnasid` = billmaster.`mnuAcTransID` )
                WHERE  ( 1 = 1 )"

                If chkAllCompany.Checked = False Then strSql = strSql & " and billmaster.`CoID` = " & iCompanyid

                ' Second grey-mill half: same columns and joins, but the account filter comes from
                ' StrMill, with StrQty still limiting item codes.
                strSql = strSql + IIf(StrMill.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & StrMill & ") ", "") & IIf(StrQty.Trim.Length <> 0, " and (btrans.`ITEMCODE` in " & StrQty & ") ", "")

                ' Only the 3201-3299 and 4101-4199 ranges are taken here; the first half includes
                ' both ranges as well.
                strSql = strSql & " AND ( billmaster.menutype BETWEEN 3201 AND 3299
                              OR billmaster.menutype BETWEEN 4101 AND 4199 )
                    and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                        group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID` "
            Else
                ' First finish-job half, built the same way as the grey-mill SELECTs, with the
                ' same INWARD split of the bill amount into inwamt or outamt.
                strSql = strSql & "Select 'Finish-Job'             Type,
                       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs, 0))   As ppcs,
                       sum(IFNULL(btrans.spcs, 0))   As spcs,
                       sum(IFNULL(btrans.pqty, 0))   As pqty,
                       sum(IFNULL(btrans.sqty, 0))   As sqty,
                       sum(IFNULL(btrans.short, 0))  As Short,
                       sum(IFNULL(btrans.conpcs, 0)) As conpcs,
                       sum(IFNULL(btrans.qty, 0)) As conqty,
                       sum(IFNULL(btrans.dpcs, 0))   As dpcs,
                       sum(IFNULL(btrans.dqty, 0))   As dqty
                       ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN sum(IFNULL(btrans.`AMOUNT`, 0))
                           Else 0
                         End )            As inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           Else sum(IFNULL(btrans.`AMOUNT`, 0))
                         End )            As outamt
                From btrans
                       Left Join billmaster
                              On ( billmaster.`trnasid` = btrans.`billtransid` )
                       Left Join menumaster
                              On ( menumaster.`menutype` = billmaster.`menutype` )
                       Left Join accountmaster
                              On ( accountmaster.`trnasid` = billmaster.`mnuactransid` )
                WHERE(1 = 1)  "
                If chkAllCompany.Checked = False Then strSql = strSql & " and billmaster.`CoID` = " & iCompanyid

                ' The account filter here comes from StrJob; StrQty again limits item codes, and
                ' either filter is skipped when blank.
                strSql = strSql + IIf(StrJob.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & StrJob & ") ", "") & IIf(StrQty.Trim.Length <> 0, " and (btrans.`ITEMCODE` in " & StrQty & ") ", "")

                ' Ranges 4201-4299, 6101-6199, 8201-8299 and 7101-7199 form this half; the dates
                ' are converted as in the grey-mill query.
                strSql = strSql & " And ( billmaster.menutype between 4201 And 4299 Or billmaster.menutype between 6101 And 6199 Or
                          billmaster.menutype between 8201 And 8299 Or billmaster.menutype between 7101 And 7199)
                    and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                    group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID`
            UNION ALL
                Select 'Finish-Job'             Type,
                       `accountmaster`.`acname`,
                       sum(IFNULL(btrans.ppcs, 0))   As ppcs,
                       sum(IFNULL(btrans.spcs, 0))   As spcs,
                       sum(IFNULL(btrans.pqty, 0))   As pqty,
                       sum(IFNULL(btrans.sqty, 0))   As sqty,
                       sum(IFNULL(btrans.short, 0))  As Short,
                       sum(IFNULL(btrans.conpcs, 0)) As conpcs,
                       sum(IFNULL(btrans.qty, 0)) As conqty,
                       sum(IFNULL(btrans.dpcs, 0))   As dpcs,
                       sum(IFNULL(btrans.dqty, 0))   As dqty
                       ,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN sum(IFNULL(btrans.`AMOUNT`, 0))
                           Else 0
                         End )            As inwamt,
                       ( CASE
                           WHEN menumaster.`trans_type` = 'INWARD' THEN 0
                           Else sum(IFNULL(btrans.`AMOUNT`, 0))
                         End )            As outamt

                From btrans
                       Left Join billmaster
                              On ( billmaster.`trnasid` = btrans.`billtransid` )
                       Left Join menumaster
                              On ( menumaster.`menutype` = billmaster.`menutype` )
                       Left Join accountmaster
                              On ( accountmaster.`trnasid` = billmaster.`mnuactransid` )
                WHERE(1 = 1)"
                If chkAllCompany.Checked = False Then strSql = strSql & " and billmaster.`CoID` = " & iCompanyid

                ' Second finish-job half, with its account filter taken from strings.
                strSql = strSql + IIf(strings.Trim.Length <> 0, " and (billmaster.`mnuAcTransID` in " & strings & ") ", "") & IIf(StrQty.Trim.Length <> 0, " and (btrans.`ITEMCODE` in " & StrQty & ") ", "")

                ' This range list also contains 6101-6199, which the first finish-job half
                ' includes, so the duplicate rule above applies here too.
                strSql = strSql & " And ( billmaster.menutype between 101 And 199 Or
                                billmaster.menutype between 201 And 299 Or
                                billmaster.menutype between 601 And 699 Or
                                billmaster.menutype between 801 And 899 Or
                                billmaster.menutype between 701 And 799 Or
                                billmaster.menutype between 4101 And 4199 Or
                                billmaster.menutype between 5201 And 5299 Or
                                billmaster.menutype between 6101 And 6199 Or
                                billmaster.menutype between 3201 And 3299 Or
                                billmaster.menutype between 10101 And 10199)
                            and (billmaster.billdate between '" & CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') 
                    group by billmaster.billdate,
                       `accountmaster`.`acname`,
                       `billmaster`.`TrnasID`"

            End If

            ' Closes the derived table StockReport that the outer query totals. Grouping by type
            ' collapses every per-bill row of the chosen branch into one row.
            strSql = strSql & " ) StockReport
                        group by type "

            ' Fill opens conn itself when it is closed and returns it to that state afterwards.
            ' The command timeout reuses the connection's ConnectionTimeout seconds.
            Using da As New MySqlDataAdapter(strSql, conn)
                da.SelectCommand.CommandTimeout = conn.ConnectionTimeout
                da.Fill(dtReport)

            End Using

            ' Because of the single-label GROUP BY, the table holds zero or one row. Zero rows
            ' skips the report and shows the message at the end.
            If dtReport.Rows.Count > 0 Then
                Me.pBar.Visible = True
                ' The bar runs from 1 to the row count and advances once per row, so with the
                ' single possible row it starts at its maximum.
                Me.pBar.Minimum = 1
                Me.pBar.Maximum = dtReport.Rows.Count
                Me.pBar.Value = 1
                Me.pBar.Step = 1
                ' The Account column carries the Type label, Grey-Mill or Finish-Job, not an
                ' account name.
                oSLReport.AddColumn("Account", "Account", "C", 30)
                Dim ObalInwardAmount As Decimal = 0
                Dim ObalOutwardAmt As Decimal = 0
                Dim InwardAmount As Decimal = 0
                Dim OutwardAmount As Decimal = 0
                Dim CloseinwardAmt As Decimal = 0
                Dim CloseOutwardAmt As Decimal = 0
                Dim ConPcs As Decimal = 0
                Dim dPcs As Decimal = 0
                ' The column set depends on the unit: pieces use whole-number formats, meters and
                ' kilograms format quantities with coDecimalFormat, and amount mode has four value
                ' columns. Every key added in a mode must match the keys the row loop writes for
                ' that mode.
                If rbPcs.Checked Then
                    oSLReport.AddColumn("Op.Bal", "Op.Bal", "N", 6, "#####0")
                    oSLReport.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Inward", "Inward", "N", 6, "#####0")
                    oSLReport.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Outward", "Outward", "N", 6, "#####0")
                    oSLReport.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat)
                    oSLReport.AddColumn("Dispatch", "Dispatch", "N", 6, "#####0")
                    oSLReport.AddColumn("Balance", "Balance", "N", 6, "#####0")
                    oSLReport.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat)
                ElseIf rbMeters.Checked Then
                    oSLReport.AddColumn("Op.Bal", "Op.Bal", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Inward", "Inward", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat)
                    ' Shortage is added only for mill stock, which is also the only case in which
                    ' the row loop writes a Shortage value.
                    If rbMillStock.Checked Then oSLReport.AddColumn("Shortage", "Shortage", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat)
                    oSLReport.AddColumn("Outward", "Outward", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("Balance", "Balance", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat)
                ElseIf rbKG.Checked Then
                    oSLReport.AddColumn("Op.Bal", "Op.Bal", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Inward", "Inward", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat)
                    If rbMillStock.Checked Then oSLReport.AddColumn("Shortage", "Shortage", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat)
                    oSLReport.AddColumn("Outward", "Outward", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("Balance", "Balance", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat)
                ElseIf rbJobStock.Checked AndAlso (rbPcs.Checked OrElse rbMeters.Checked OrElse rbKG.Checked) Then
                    oSLReport.AddColumn("Op.Bal", "Op.Bal", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Inward", "Inward", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Shortage", "Shortage", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat)
                    oSLReport.AddColumn("Outward", "Outward", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("Balance", "Balance", "N", 10, "#####" & coDecimalFormat)
                    oSLReport.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat)
                Else
                    ' Amount mode (no unit checked): quantities are shown as values, so all four
                    ' columns use the amount format.
                    oSLReport.AddColumn("Op.Bal", "Op.Bal", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Inward", "Inward", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Outward", "Outward", "N", 12, "########" & coDecimalFormat)
                    oSLReport.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat)
                End If

                ' Clears the running figures, then loads the opening balance for the selected unit
                ' by adding the two opening boxes of the selected group. CDbl throws on a blank or
                ' non-numeric box, which ends in the Catch message. When neither grey-mill nor
                ' finish-job is checked, the openings stay zero while the query takes the
                ' finish-job branch.
                dOpgQty = 0 : dOpgAmt = 0
                dKgOpgQt = 0
                cnt = 0
                If rbPcs.Checked Then
                    If rbGreyMillStock.Checked Then
                        ' For example, grey 120 pcs and mill 30 pcs open the running balance at
                        ' 150 pcs, and the two amount boxes are added the same way.
                        dOpgQty = CDbl(txtOpgGryPcs.Text)
                        cnt = CInt(txtOpgGryPcs.Text)
                        dOpgAmt = CDbl(txtOpgGryAmt.Text)
                        dOpgQty = dOpgQty + CDbl(txtOpgMillPcs.Text)
                        cnt = cnt + CDbl(txtOpgMillPcs.Text)
                        dOpgAmt = dOpgAmt + CDbl(txtOpgMillAmt.Text)
                    ElseIf rbFinishJobStock.Checked Then
                        dOpgQty = CDbl(txtOpgJobPcs.Text)
                        cnt = CInt(txtOpgJobPcs.Text)
                        dOpgAmt = CDbl(txtOpgJobAmt.Text)
                        dOpgQty = dOpgQty + CDbl(txtOpgFinPcs.Text)
                        cnt = cnt + CDbl(txtOpgFinPcs.Text)
                        dOpgAmt = dOpgAmt + CDbl(txtOpgFinAmt.Text)
                    End If
                ElseIf rbMeters.Checked Then
                    If rbGreyMillStock.Checked Then
                        dOpgQty = CDbl(txtOpgGryMtr.Text)
                        dOpgAmt = CDbl(txtOpgGryAmt.Text)
                        ' dKgOpgQt receives the same meter total through implicit
                        ' string-to-Decimal conversion, which also throws on non-numeric text.
                        dKgOpgQt = txtOpgGryMtr.Text
                        dOpgQty += CDbl(txtOpgMillMtr.Text)
                        dOpgAmt += CDbl(txtOpgMillAmt.Text)
                        dKgOpgQt += txtOpgMillMtr.Text
                    ElseIf rbFinishJobStock.Checked Then
                        dOpgQty = CDbl(txtOpgFinMtr.Text)
                        dOpgAmt = CDbl(txtOpgFinAmt.Text)
                        dKgOpgQt = txtOpgFinMtr.Text
                        dOpgQty += CDbl(txtOpgJobMtr.Text)
                        dOpgAmt += CDbl(txtOpgJobAmt.Text)
                        dKgOpgQt += txtOpgJobMtr.Text
                    End If
                ElseIf rbKG.Checked Then
                    If rbGreyMillStock.Checked Then
                        dOpgQty = CDbl(txtOpgGryKG.Text)
                        dOpgAmt = CDbl(txtOpgGryAmt.Text)
                        dKgOpgQt = txtOpgGryKG.Text
                        dOpgQty += CDbl(txtOpgMillKG.Text)
                        dOpgAmt += CDbl(txtOpgMillAmt.Text)
                        dKgOpgQt += txtOpgMillKG.Text
                    ElseIf rbFinishJobStock.Checked Then
                        dOpgQty = CDbl(txtOpgFinKG.Text)
                        dOpgAmt = CDbl(txtOpgFinAmt.Text)
                        dKgOpgQt = txtOpgFinKG.Text
                        dOpgQty += CDbl(txtOpgJobKG.Text)
                        dOpgAmt += CDbl(txtOpgJobAmt.Text)
                        dKgOpgQt += txtOpgJobKG.Text
                    End If
                Else
                    ' Amount mode: dOpgQty takes the opening value from the two amount boxes, and
                    ' dKgOpgQt takes the opening meters. This lets the loop divide value by
                    ' quantity to get an average cost.
                    If rbGreyMillStock.Checked Then
                        dOpgQty = CDbl(txtOpgGryAmt.Text)
                        dKgOpgQt = txtOpgGryMtr.Text
                        dOpgQty = dOpgQty + CDbl(txtOpgMillAmt.Text)
                        dKgOpgQt += txtOpgMillMtr.Text
                    ElseIf rbFinishJobStock.Checked Then
                        dOpgQty = CDbl(txtOpgFinAmt.Text)
                        dKgOpgQt = txtOpgFinMtr.Text
                        dOpgQty = dOpgQty + CDbl(txtOpgJobAmt.Text)
                        dKgOpgQt += txtOpgJobMtr.Text
                    End If
                End If


                ' Writes one report line per result row. Each branch writes Op.Bal before updating
                ' the running balance and Balance after it, so a line reads opening plus movement
                ' equals closing. Row values are Objects whose arithmetic relies on late binding;
                ' the IFNULL and CASE wrappers in the SQL keep DBNull out of it.
                For i As Integer = 0 To dtReport.Rows.Count - 1
                    pBar.PerformStep()
                    With dtReport
                        oSLReport.InsertRow()
                        ' The first field of the inserted line is the Type label held in the
                        ' Account column.
                        oSLReport.Fields("Account", .Rows(i).Item("Type").ToString)
                        If rbPcs.Checked Then
                            ' CInt rounds to the nearest whole number, with halves going to even,
                            ' so an opening of 10.5 pieces shows as 10.
                            oSLReport.Fields("Op.Bal", CInt(dOpgQty))
                            oSLReport.Fields("Op.BalAmt", CDec(dOpgAmt))
                            ' Job stock in pieces: converted pieces count as inward and dispatched
                            ' pieces as outward, and the balance moves by dPcs minus conPcs.
                            If rbJobStock.Checked Then
                                oSLReport.Fields("Inward", CInt(.Rows(i).Item("conPcs")))
                                CloseinwardAmt += .Rows(i).Item("conPcs")
                                oSLReport.Fields("InwardAmt", CDec(.Rows(i).Item("conPAmt")))
                                InwardAmount += .Rows(i).Item("conPAmt")
                                oSLReport.Fields("Outward", CInt(.Rows(i).Item("dPcs")))
                                CloseOutwardAmt += .Rows(i).Item("dPcs")
                                dOpgQty += .Rows(i).Item("dPcs") - .Rows(i).Item("conPcs")
                                cnt += .Rows(i).Item("dPcs")
                                ' The rate is dispatch amount per dispatched piece. IIf swaps a
                                ' zero count for 1 so the division cannot fail, in which case the
                                ' rate is the absolute amount itself.
                                oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("dQAmt") / IIf(.Rows(i).Item("dPcs") = 0, 1, .Rows(i).Item("dPcs"))))
                                ' If the dispatch rate comes out as 0, it is replaced by the
                                ' converted amount per converted piece, computed with the same
                                ' zero guard.
                                If Math.Abs(.Rows(i).Item("dQAmt") / IIf(.Rows(i).Item("dPcs") = 0, 1, .Rows(i).Item("dPcs"))) = 0 Then oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conPcs") = 0, 1, .Rows(i).Item("conPcs"))))
                                oSLReport.Fields("OutwardAmt", CDec(.Rows(i).Item("dPAmt")))
                                OutwardAmount += .Rows(i).Item("dPAmt")
                                oSLReport.Fields("Balance", CInt(dOpgQty))
                                dOpgAmt += .Rows(i).Item("dPAmt") - .Rows(i).Item("conPAmt")
                            Else
                                ' Other stock in pieces: purchased pieces count as inward and sold
                                ' pieces as outward.
                                oSLReport.Fields("Inward", CInt(.Rows(i).Item("PPcs")))
                                CloseinwardAmt += .Rows(i).Item("PPcs")
                                oSLReport.Fields("InwardAmt", CDec(.Rows(i).Item("PPAmt")))
                                InwardAmount += .Rows(i).Item("PPAmt")
                                oSLReport.Fields("Outward", CInt(.Rows(i).Item("SPcs")))
                                CloseOutwardAmt += .Rows(i).Item("SPcs")
                                ' Mill stock adds sales minus purchases; other stock adds
                                ' purchases minus sales. For example, an opening of 100 with PPcs
                                ' 40 and SPcs 25 gives 115 normally and 85 for mill stock.
                                If rbMillStock.Checked Then dOpgQty += .Rows(i).Item("SPcs") - .Rows(i).Item("PPcs") Else dOpgQty += .Rows(i).Item("PPcs") - .Rows(i).Item("SPcs")
                                cnt += .Rows(i).Item("PPcs")
                                ' The rate is inward amount per inward piece; PQAmt 5000 over 40
                                ' pcs gives 125.
                                oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PPcs") = 0, 1, .Rows(i).Item("PPcs"))))
                                ' For finish or mill stock only, a zero inward rate falls back to
                                ' outward amount per outward piece.
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PPcs") = 0, 1, .Rows(i).Item("PPcs"))) = 0 Then oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("SQAmt") / IIf(.Rows(i).Item("SPcs") = 0, 1, .Rows(i).Item("SPcs"))))
                                End If
                                oSLReport.Fields("OutwardAmt", CDec(.Rows(i).Item("SPAmt")))
                                OutwardAmount += .Rows(i).Item("SPAmt")
                                oSLReport.Fields("Balance", CInt(dOpgQty))

                                ' The value balance uses the same sign rule as the quantity
                                ' balance, so mill stock adds SPAmt minus PPAmt.
                                If rbMillStock.Checked Then dOpgAmt += .Rows(i).Item("SPAmt") - .Rows(i).Item("PPAmt") Else dOpgAmt += .Rows(i).Item("PPAmt") - .Rows(i).Item("SPAmt")
                            End If

                            ' BalanceAmt is written after the update, so it shows the closing
                            ' value of the line.
                            oSLReport.Fields("BalanceAmt", CDec(dOpgAmt))
                        ElseIf rbMeters.Checked Then ' Meters

                            ' Meter mode works like pieces but reads the Qty columns and keeps
                            ' decimals through CDec.
                            oSLReport.Fields("Op.Bal", CDec(dOpgQty))
                            oSLReport.Fields("Op.BalAmt", CDec(dOpgAmt))

                            If rbJobStock.Checked Then
                                ' Job stock in meters: conQty is inward and dQty is outward, with
                                ' the balance moving by dQty minus conQty.
                                oSLReport.Fields("Inward", CDec(.Rows(i).Item("conQty")))
                                CloseinwardAmt += .Rows(i).Item("conQty")
                                oSLReport.Fields("InwardAmt", CDec(.Rows(i).Item("conQAmt")))
                                InwardAmount += .Rows(i).Item("conQAmt")
                                dKgOpgQt += .Rows(i).Item("conQty")
                                dOpgQty += (.Rows(i).Item("dQty") - .Rows(i).Item("conQty"))
                                ' A zero converted quantity shows a fixed rate of 1.0; otherwise
                                ' the rate is converted amount per converted meter.
                                If .Rows(i).Item("conQty") = 0 Then
                                    oSLReport.Fields("AvgRate", 1.0)
                                Else
                                    oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))))
                                End If
                                ' This check divides by the guarded count, so with conQty 0 and
                                ' conQAmt 0 it sees 0/1 = 0 and overwrites the 1.0 with dispatch
                                ' amount per dispatched meter.
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))) = 0 Then oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("dQAmt") / IIf(.Rows(i).Item("dQty") = 0, 1, .Rows(i).Item("dQty"))))
                                End If
                                oSLReport.Fields("Outward", CDec(.Rows(i).Item("dQty")))

                                oSLReport.Fields("OutwardAmt", CDec(.Rows(i).Item("dQAmt")))

                                OutwardAmount += .Rows(i).Item("dPAmt")
                                CloseOutwardAmt += .Rows(i).Item("dQty")
                                oSLReport.Fields("Balance", CDec(dOpgQty))
                                dOpgAmt += .Rows(i).Item("dQAmt") - .Rows(i).Item("conQAmt")
                            Else
                                ' Other stock in meters: PQty is inward and SQty is outward, with
                                ' their amount columns alongside.
                                oSLReport.Fields("Inward", CDec(.Rows(i).Item("PQty")))
                                CloseinwardAmt += .Rows(i).Item("PQty")
                                oSLReport.Fields("InwardAmt", CDec(.Rows(i).Item("PQAmt")))
                                InwardAmount += .Rows(i).Item("PQAmt")
                                ' For mill stock the shortage is shown rounded to two places and
                                ' taken off the balance. With an opening of 500, PQty 200, SQty
                                ' 150 and short 5, mill stock gives 500 + 150 - 5 - 200 = 445,
                                ' while other stock gives 500 + 200 - 150 = 550.
                                If rbMillStock.Checked Then
                                    oSLReport.Fields("Shortage", Math.Round(CDec(.Rows(i).Item("short")), 2))
                                    dOpgQty += .Rows(i).Item("SQty") - .Rows(i).Item("short") - .Rows(i).Item("PQty")
                                Else
                                    dOpgQty += .Rows(i).Item("PQty") - .Rows(i).Item("SQty")
                                End If

                                dKgOpgQt += .Rows(i).Item("PQty")
                                ' Inward amount per inward meter, with the same zero guard and the
                                ' finish-or-mill fallback to the outward rate.
                                oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))))
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))) = 0 Then oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("SQAmt") / IIf(.Rows(i).Item("SQty") = 0, 1, .Rows(i).Item("SQty"))))
                                End If
                                oSLReport.Fields("Outward", CDec(.Rows(i).Item("SQty")))
                                oSLReport.Fields("OutwardAmt", CDec(.Rows(i).Item("SQAmt")))
                                OutwardAmount += .Rows(i).Item("SPAmt")
                                CloseOutwardAmt += .Rows(i).Item("SQty")
                                oSLReport.Fields("Balance", CDec(dOpgQty))
                                ' The value balance follows the same mill-versus-other sign rule
                                ' as the quantity balance.
                                If rbMillStock.Checked Then dOpgAmt += .Rows(i).Item("SQAmt") - .Rows(i).Item("PQAmt") Else dOpgAmt += .Rows(i).Item("PQAmt") - .Rows(i).Item("SQAmt")
                            End If

                            oSLReport.Fields("BalanceAmt", CDec(dOpgAmt))
                        ElseIf rbKG.Checked Then

                            ' Kilogram mode repeats the meter logic line for line and reads the
                            ' same Qty columns, because the query has no separate weight columns;
                            ' only the opening boxes differ.
                            oSLReport.Fields("Op.Bal", CDec(dOpgQty))
                            oSLReport.Fields("Op.BalAmt", CDec(dOpgAmt))

                            If rbJobStock.Checked Then
                                ' Job stock in kilograms: conQty is inward and dQty is outward,
                                ' exactly as in meter mode.
                                oSLReport.Fields("Inward", CDec(.Rows(i).Item("conQty")))
                                CloseinwardAmt += .Rows(i).Item("conQty")
                                oSLReport.Fields("InwardAmt", CDec(.Rows(i).Item("conQAmt")))
                                InwardAmount += .Rows(i).Item("conQAmt")
                                dKgOpgQt += .Rows(i).Item("conQty")
                                dOpgQty += (.Rows(i).Item("dQty") - .Rows(i).Item("conQty"))
                                If .Rows(i).Item("conQty") = 0 Then
                                    oSLReport.Fields("AvgRate", 1.0)
                                Else
                                    oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))))
                                End If
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("conQAmt") / IIf(.Rows(i).Item("conQty") = 0, 1, .Rows(i).Item("conQty"))) = 0 Then oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("dQAmt") / IIf(.Rows(i).Item("dQty") = 0, 1, .Rows(i).Item("dQty"))))
                                End If

                                oSLReport.Fields("Outward", CDec(.Rows(i).Item("dQty")))
                                oSLReport.Fields("OutwardAmt", CDec(.Rows(i).Item("dQAmt")))
                                OutwardAmount += .Rows(i).Item("dPAmt")
                                CloseOutwardAmt += .Rows(i).Item("dQty")
                                oSLReport.Fields("Balance", CDec(dOpgQty))
                                dOpgAmt += .Rows(i).Item("dQAmt") - .Rows(i).Item("conQAmt")
                            Else
                                oSLReport.Fields("Inward", CDec(.Rows(i).Item("PQty")))
                                CloseinwardAmt += .Rows(i).Item("PQty")
                                oSLReport.Fields("InwardAmt", CDec(.Rows(i).Item("PQAmt")))
                                InwardAmount += .Rows(i).Item("PQAmt")
                                If rbMillStock.Checked Then
                                    oSLReport.Fields("Shortage", Math.Round(CDec(.Rows(i).Item("short")), 2))
                                    ' The mill balance again subtracts the shortage along with
                                    ' purchases, as in meter mode.
                                    dOpgQty += .Rows(i).Item("SQty") - .Rows(i).Item("short") - .Rows(i).Item("PQty")
                                Else
                                    dOpgQty += .Rows(i).Item("PQty") - .Rows(i).Item("SQty")
                                End If

                                dKgOpgQt += .Rows(i).Item("PQty")
                                oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))))
                                If rbFinishStock.Checked = True OrElse rbMillStock.Checked = True Then
                                    If Math.Abs(.Rows(i).Item("PQAmt") / IIf(.Rows(i).Item("PQty") = 0, 1, .Rows(i).Item("PQty"))) = 0 Then oSLReport.Fields("AvgRate", Math.Abs(.Rows(i).Item("SQAmt") / IIf(.Rows(i).Item("SQty") = 0, 1, .Rows(i).Item("SQty"))))
                                End If
                                oSLReport.Fields("Outward", CDec(.Rows(i).Item("SQty")))
                                oSLReport.Fields("OutwardAmt", CDec(.Rows(i).Item("SQAmt")))
                                OutwardAmount += .Rows(i).Item("SPAmt")
                                CloseOutwardAmt += .Rows(i).Item("SQty")
                                oSLReport.Fields("Balance", CDec(dOpgQty))
                                If rbMillStock.Checked Then dOpgAmt += .Rows(i).Item("SQAmt") - .Rows(i).Item("PQAmt") Else dOpgAmt += .Rows(i).Item("PQAmt") - .Rows(i).Item("SQAmt")
                            End If

                            oSLReport.Fields("BalanceAmt", CDec(dOpgAmt))

                        Else

                            ' Amount mode values outward movement at a running average cost.
                            ' Op.Bal here is the opening value, not a quantity.
                            oSLReport.Fields("Op.Bal", CDec(dOpgQty))
                            If rbJobStock.Checked Then
                                ' The converted value is shown as inward, and converted meters
                                ' join dKgOpgQt so they count in the average.
                                oSLReport.Fields("Inward", CDec(.Rows(i).Item("conQAmt")))
                                dKgOpgQt += .Rows(i).Item("conQty")
                                ' The outward value is (running value + inward value) / running
                                ' meters * outward meters, with 1 used when the meters are zero.
                                oSLReport.Fields("Outward", CDec(Math.Abs((dOpgQty + .Rows(i).Item("conQAmt")) / IIf(dKgOpgQt = 0, 1, dKgOpgQt)) * .Rows(i).Item("dQty")))
                                ' dOpgQty on the right is still the value from before this line,
                                ' so this subtraction equals the Outward just written. Changing
                                ' one expression without the other would make Balance disagree
                                ' with the line's Outward.
                                dOpgQty += (.Rows(i).Item("conQAmt") - (Math.Abs((dOpgQty + .Rows(i).Item("conQAmt")) / IIf(dKgOpgQt = 0, 1, dKgOpgQt)) * .Rows(i).Item("dQty")))
                            Else
                                ' Non-job amount mode: PQAmt is the inward value and PQty joins
                                ' the running meters.
                                oSLReport.Fields("Inward", CDec(.Rows(i).Item("PQAmt")))
                                dKgOpgQt += .Rows(i).Item("PQty")
                                ' For example, opening 10000 over 200 m, plus PQAmt 6000 for 100
                                ' m, gives a cost of 16000/300 = 53.33 per meter; SQty 150 then
                                ' values outward at 8000, and Balance becomes 10000 + 6000 - 8000
                                ' = 8000.
                                oSLReport.Fields("Outward", CDec(Math.Abs((dOpgQty + .Rows(i).Item("PQAmt")) / IIf(dKgOpgQt = 0, 1, dKgOpgQt)) * .Rows(i).Item("SQty")))
                                dOpgQty += (.Rows(i).Item("PQAmt") - (Math.Abs((dOpgQty + .Rows(i).Item("PQAmt")) / IIf(dKgOpgQt = 0, 1, dKgOpgQt)) * .Rows(i).Item("SQty")))
                            End If
                            ' Balance is the running value after this line's inward and
                            ' average-costed outward movement.
                            oSLReport.Fields("Balance", CDec(dOpgQty))

                        End If
                    End With
                Next
                ' Clears the bar's text once all rows are written; the bar stays visible.
                pBar.ResetText()
                ' The caption uses the grey-mill or finish-job label, and falls back to Mill when
                ' neither option is checked.
                oSLReport.cRptCaption = IIf(rbGreyMillStock.Checked, "Grey && Mill ", IIf(rbFinishJobStock.Checked, "Finish && Job", "Mill")) & " Stock Report"
                ' The second caption adds Qualitywise when an item-code list is set, and shows the
                ' period in dd-MM-yyyy order.
                oSLReport.cRptCaption2 = IIf(rbGreyMillStock.Checked, "Grey && Mill ", IIf(rbFinishJobStock.Checked, "Finish && Job", "Mill")) & " Stock Report, " & IIf(StrQty <> "", " Qualitywise, ", "") & "From " & CDate(txtFrom.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtTo.Text).ToString("dd-MM-yyyy")

                ' The form's Tag is passed on when the report is shown.
                oSLReport.ShowReport(Me.Tag)

            Else
                ' Reached when the query returns no row for the chosen filters.
                MessageBox.Show("No Record are found.....")
            End If
        Catch ex As Exception
            ' Parse failures in the date and opening boxes, query errors and report errors all end
            ' here as a single error box titled with the application name.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub


End Class
