' Builds a month-by-month trading analysis for one company over a chosen date range and shows it
' through an SlReport. The constructor opens a MySqlConnection that stays open for the form's
' lifetime and is disposed when the form closes. It also fills in the default dates and the
' decimal format. LoadMe checks a privilege before the form is shown. On OK, a first query splits
' trading accounts by the sign of their balance, and the resulting id lists are pasted into a
' union query that returns per-month opening balance, sales, purchases and returns. Each month's
' closing stock then becomes the next month's opening stock.
Imports MIVOTOR
Imports MIVOTOR.Class1
Imports MySql.Data.MySqlClient
Imports System.Data
Imports GARRETRA.Users
Public Class frmMonthlyReport

    ''' <summary>
    ''' Database name given to the constructor; it is upper-cased when passed to SlReport.
    ''' </summary>
    Dim dtname As String
    Dim iCompanyId As Integer = 0
    Private _AcYear As String = ""
    Private Services As RaldaDor.Services.Fetch
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Decimal part of the numeric column formats, built in the constructor and appended to
    ''' "########".
    ''' </summary>
    Private coDecimalFormat As String = ""
    Private UserId As Integer

    Dim _validate As GARRETRA.Validators.verify
    Dim frmDate As String = ""
    Dim toDate As String = ""

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim _conn As SlReport = New SlReport(dtname.ToUpper(), iCompanyId, conn)
        Dim str As String = ""
        Dim oTable As DataTable = New DataTable
        Dim rsFind As DataTable = New DataTable

        Dim StockPC As Decimal = 0
        Dim OpStock As Decimal = 0
        Dim OpTot As Double = 0
        Dim PurchTot As Double = 0
        Dim SaleRet As Double = 0
        Dim NetSale As Double = 0
        Dim AssumGP As Double = 0
        Dim ClosingStock As Decimal = 0
        Dim TtlClosingStock As Double = 0
        Dim Sales As Double = 0
        Try
            oTable.Rows.Clear()
            oTable.Columns.Clear()

            ' Fewer than four characters makes Substring throw, which the Catch below reports;
            ' repeated clicks keep the same four characters.
            _AcYear = _AcYear.Substring(0, 4)

            ' The text boxes hold dd-MM-yyyy from the constructor; Date.Parse reads them with the
            ' current culture, and unparseable text throws into the Catch.
            frmDate = Date.Parse(txtFromDate.Text).ToString("yyyy/MM/dd")
            toDate = Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd")

            Dim accIds As String = ""
            Dim respurch As String = ""

            ' For each type 1 account, this nets debits minus credits within the range, skipping
            ' BillId -100 rows, which the second query treats as opening entries; HAVING drops
            ' zero balances.
            str = "select accountmaster.acname, garretra.`AcTrnasID` as id,sum(garretra.dramount)-sum(garretra.cramount) as bal from garretra left join `accountmaster` " & _
                  "on (garretra.`AcTrnasID` = accountmaster.`TrnasID`) where accountmaster.`Actype` = 1 and garretra.BillId <> -100 " & _
                  " and garretra.`CompanyID` = @CompanyID and garretra.AcDate between @FromDate and @ToDate " & _
                  "group by garretra.`AcTrnasID` having (bal<>0);"

            Using validator As MySqlDataAdapter = New MySqlDataAdapter(str, conn)
                validator.SelectCommand.Parameters.AddWithValue("@CompanyID", iCompanyId)
                validator.SelectCommand.Parameters.AddWithValue("@FromDate", frmDate)
                validator.SelectCommand.Parameters.AddWithValue("@ToDate", toDate)
                validator.Fill(rsFind)
            End Using


            ' A credit balance (negative) puts the account in the sales list and a debit balance
            ' in the purchase list; for example, -5000 goes to accIds and 3000 goes to respurch.
            For Each col As DataRow In rsFind.Rows

                If Val(col("bal")) < 0 Then
                    accIds = accIds & col("id") & ","
                Else
                    respurch = respurch & col("id") & ","
                End If
            Next

            ' Without any credit-balance account there is no sales list to query, so the user is
            ' warned and no report is built.
            If accIds.Trim.Length = 0 Then
                MessageBox.Show("Please check the accounts like SALES, PURCHASE, etc is in TRADING ACCOUNT type !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' Drops the trailing comma, so "12,15," becomes "12,15", ready for the IN clause.
            If accIds.Contains(",") Then
                accIds = Mid(accIds, 1, accIds.Length - 1)
            End If
            ' With no debit accounts, "IN (NULL)" matches no rows, so the purchase branch adds
            ' nothing but the SQL stays valid.
            If respurch.Contains(",") Then
                respurch = Mid(respurch, 1, respurch.Length - 1)
            Else
                respurch = "NULL"
            End If

            ' Four branches are unioned. The first is an opening row from BillId -100 entries,
            ' labelled @AcYear and '04 April', with no date filter. Then come sales from accIds,
            ' purchases from respurch, and returns (type 1, MenuType 701-799, RecType 1). The
            ' outer GROUP BY merges rows with the same Years and Months, so the opening row folds
            ' into April if April has activity. Months are zero-padded, like "04 April", so text
            ' ordering follows calendar order within a year. Every amount passes through abs, so
            ' signs are lost.
            str = " SELECT ifnull(x.Years,'') Years, ifnull(x.Months,'') Months, Sum(ifnull(x.OpBal,0)) OpBal, " & _
                  "       sum(ifnull(x.Sales,0)) Sales, sum(ifnull(x.Purchase,0)) Purchase, sum(ifnull(x.SaleRet,0)) SalesRet " & _
                  "        from ( " & _
                  "     SELECT @AcYear Years, '04 April' Months, abs(SUM(A.`DrAmount`) - SUM(A.`CrAmount`)) OpBal, " & _
                  "    0 Sales, " & _
                  "    0 Purchase,0 SaleRet " & _
                  "    FROM `GARRETRA` A " & _
                  "    LEFT JOIN `accountmaster` b on a.`AcTrnasID` = b.`TrnasID`" & _
                  "    where  b.`AcType` = 1 " & _
                  "    and a.`CompanyID` = @CompanyID and a.BillId = -100 " & _
                  "        union all " & _
                  "  SELECT cast(year(a.`AcDate`) as char) Years, concat(case when LENGTH(cast(month(a.AcDate) as char)) = 1 then concat('0', cast(month(a.AcDate) as char)) " & _
                  " else cast(month(a.AcDate) as char) end, ' ', MONTHNAME(a.AcDate) ) Months, 0 OpBal, abs(IFNULL(sum(a.DrAmount),0)-IFNULL(sum(a.CrAmount),0)) Sales, 0 Purchase, 0 salesRet FROM garretra a " & _
                  "  left join `accountmaster` b on a.`AcTrnasID` = b.`TrnasID` where (a.AcTrnasID in (" & accIds & ")) and a.BillId <> -100 " & _
                  " and a.`CompanyID` = @CompanyID   and a.AcDate between @FromDate and @ToDate group by Years, Months" & _
                  " union all " & _
                  " SELECT cast(year(a.`AcDate`) as char) Years, concat(case when LENGTH(cast(month(a.AcDate) as char)) = 1 then concat('0', cast(month(a.AcDate) as char)) " & _
                  " else cast(month(a.AcDate) as char) end, ' ', MONTHNAME(a.AcDate) ) Months, 0 OpBal, 0 Sales, abs(IFNULL(sum(a.DrAmount),0)-IFNULL(sum(a.CrAmount),0)) Purchase, 0 salesRet FROM garretra a  " & _
                  " left join `accountmaster` b on a.`AcTrnasID` = b.`TrnasID` where (a.AcTrnasID in (" & respurch & ")) and (a.BillId <> -100) " & _
                  " and (a.`CompanyID` = @CompanyID)  " & _
                  " and (a.AcDate between @FromDate and @ToDate) group by Years, Months" & _
                  " union all" & _
                   " SELECT cast(year(a.`AcDate`) as char) Years, concat(case when LENGTH(cast(month(a.AcDate) as char)) = 1 then concat('0', cast(month(a.AcDate) as char)) " & _
                  " else cast(month(a.AcDate) as char) end, ' ', MONTHNAME(a.AcDate) ) Months, 0 OpBal, 0, 0 Purchase," & _
                  "abs(IFNULL(sum(a.DrAmount),0) - IFNULL(sum(a.crAmount),0)) SalesRet FROM garretra a " & _
                  "left join `accountmaster` b on a.`AcTrnasID` = b.`TrnasID` where (b.`Actype` = 1) " & _
                  "and (a.BillId <> -100) and (a.`CompanyID` = @CompanyID) " & _
                  "and (a.`MenuType` between 701 and 799) and (a.`RecType` = 1) and (a.AcDate between @FromDate and @ToDate) " & _
                  "Group by  Years, Months" & _
                  " ) x  group by x.Years, x.Months   order by x.Years, x.Months "

            Using Adp As MySqlDataAdapter = New MySqlDataAdapter(str, conn)
                Adp.SelectCommand.Parameters.AddWithValue("@AcYear", _AcYear)
                Adp.SelectCommand.Parameters.AddWithValue("@CompanyID", iCompanyId)
                Adp.SelectCommand.Parameters.AddWithValue("@FromDate", frmDate)
                Adp.SelectCommand.Parameters.AddWithValue("@ToDate", toDate)
                Adp.Fill(oTable)
            End Using

            ' Each column key given here must match the key used in the later Fields calls.
            _conn.AddColumn("Months", "Months", "C", 12, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE,
                           SlReport.PRINTTYPE.NONE)
            _conn.AddColumn("OpStock", "OpStock", "N", 12, "########" & coDecimalFormat, True,
                            SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                           SlReport.PRINTTYPE.NONE)
            _conn.AddColumn("PurchTot", "PurchTot", "N", 12, "########" & coDecimalFormat, True,
                            SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                           SlReport.PRINTTYPE.NONE)
            _conn.AddColumn("SalesTot", "SalesTot", "N", 12, "########" & coDecimalFormat, True,
                           SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                           SlReport.PRINTTYPE.NONE)
            _conn.AddColumn("RG+RD", "RG+RD", "N", 12, "########" & coDecimalFormat, True,
                           SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                           SlReport.PRINTTYPE.NONE)
            _conn.AddColumn("NetSale", "NetSale", "N", 12, "########" & coDecimalFormat, True,
                           SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                           SlReport.PRINTTYPE.NONE)
            ' The header embeds the percentage text, e.g. txtStock "20" gives "AssumGP20@"; the
            ' Fields calls rebuild the same key from txtStock.Text.
            _conn.AddColumn("AssumGP" & txtStock.Text & "@", "AssumGP" & txtStock.Text & "@", "N", 12, "########" & coDecimalFormat, True,
                          SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                          SlReport.PRINTTYPE.NONE)
            _conn.AddColumn("CostSale", "CostSale", "N", 12, "########" & coDecimalFormat, True,
                        SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                       SlReport.PRINTTYPE.NONE)
            _conn.AddColumn("ClosingStock", "ClosingStock", "N", 12, "########" & coDecimalFormat, True,
                        SummaryOption.Summation, SlReport.TEXTALIGN.NONE,
                       SlReport.PRINTTYPE.NONE)

            If oTable.Rows.Count > 0 Then
                For i As Integer = 0 To oTable.Rows.Count - 1
                    _conn.InsertRow()
                    _conn.Fields("Months", oTable.Rows(i)("Months"), False, 0, "")
                    ' Only the first month takes the queried opening balance; later months carry
                    ' forward the previous closing stock, so the OpBal of later rows is ignored.
                    If i = 0 Then
                        OpStock = oTable.Rows(i)("OpBal")
                    Else
                        OpStock = ClosingStock
                    End If

                    _conn.Fields("OpStock", OpStock, False, 0, "Sub.Tot.")

                    TtlClosingStock += OpStock
                    _conn.Fields("PurchTot", oTable.Rows(i)("Purchase"), False, 0, "Sub.Tot.")
                    PurchTot += oTable.Rows(i)("Purchase")
                    _conn.Fields("SalesTot", oTable.Rows(i)("Sales"), False, 0, "Sub.Tot.")
                    Sales += oTable.Rows(i)("Sales")
                    _conn.Fields("RG+RD", CDec(oTable.Rows(i)("SalesRet")), False, 0, "Sub.Tot.")
                    SaleRet += oTable.Rows(i)("SalesRet")
                    _conn.Fields("NetSale", oTable.Rows(i)("Sales") - oTable.Rows(i)("SalesRet"), False, 0, "Sub.Tot.")
                    NetSale += oTable.Rows(i)("Sales") - oTable.Rows(i)("SalesRet")

                    ' The percentage text is converted implicitly to Decimal; non-numeric text
                    ' throws into the Catch.
                    StockPC = txtStock.Text
                    _conn.Fields("AssumGP" & txtStock.Text & "@", (oTable.Rows(i)("Sales") - oTable.Rows(i)("SalesRet")) * (StockPC / 100), False, 0, "Sub.Tot.")
                    AssumGP += (oTable.Rows(i)("Sales") - oTable.Rows(i)("SalesRet")) * (StockPC / 100)
                    ' Cost of sale is gross Sales less the percentage, and closing stock is
                    ' opening plus purchases minus that cost. Example: opening 10000, purchase
                    ' 4000, sales 5000 at 20 gives cost 5000-1000=4000 and closing
                    ' 10000+4000-4000=10000. Returns reduce the assumed GP and net sale but are
                    ' not used here.
                    ClosingStock = OpStock + oTable.Rows(i)("Purchase") - (oTable.Rows(i)("Sales") - (oTable.Rows(i)("Sales") * (StockPC / 100)))

                    _conn.Fields("CostSale", (oTable.Rows(i)("Sales") - (oTable.Rows(i)("Sales") * (StockPC / 100))), False, 0, "Sub.Tot.")
                    _conn.Fields("ClosingStock", ClosingStock, False, 0, "Sub.Tot.")
                    OpTot += ClosingStock
                Next

                ' Totals row: OpStock is the first month's OpBal and ClosingStock is the last
                ' month's closing value, while the other columns are running sums. CostSale is
                ' recomputed from total sales using the percentage.
                _conn.InsertRow()


                _conn.Fields("OpStock", oTable.Rows(0)("OpBal"), True, 0, "Sub.Tot.")
                _conn.Fields("PurchTot", PurchTot, True, 0, "Sub.Tot.")
                _conn.Fields("SalesTot", Sales, True, 0, "Sub.Tot.")
                _conn.Fields("RG+RD", SaleRet, True, 0, "Sub.Tot.")
                _conn.Fields("NetSale", NetSale, True, 0, "Sub.Tot.")
                _conn.Fields("AssumGP" & txtStock.Text & "@", AssumGP, True, 0, "Sub.Tot.")
                _conn.Fields("CostSale", Sales - (Sales * (StockPC / 100)), False, 0, "Sub.Tot.")
                _conn.Fields("ClosingStock", ClosingStock, True, 0, "Sub.Tot.")

                _conn.cRptCaption = "Monthly Analysis"
                _conn.cRptCaption2 = "Monthly Analysis, As on " & txtToDate.Text

                ' Shows the report inside the form's MDI parent.
                _conn.ShowReport(Me.MdiParent, 0, True, False)
            Else
                ' Reached when the union query returns no rows, for example when the range has no
                ' entries and there is no opening balance.
                MessageBox.Show("No Report found", "GARRETRA Message")
            End If

            oTable.Dispose()

        Catch ex As Exception
            ' Any failure, including bad dates or percentage text, ends in a message box; rsFind
            ' is disposed either way.
            MessageBox.Show(ex.Message, "GARRETRA Error")
        Finally
            rsFind.Dispose()
        End Try
    End Sub

    Public Sub New(ByVal databaseName As String, ByVal companyid As Integer, ByVal AcYear As String, ByVal gblUserID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        iCompanyId = companyid
        UserId = gblUserID
        Me._AcYear = AcYear
        ' The connection string comes from the service for this database name; the opened
        ' connection is reused by every query and by LoadMe.
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        Me.txtToDate.Text = Now.Date.ToString("dd-MM-yyyy")

        _validate = New GARRETRA.Validators.verify
        ' Space(n) with its spaces replaced by zeros gives n zeros, so 2 decimals produces "0.00"
        ' and 0 produces "0.".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(iCompanyId, conn)), " ", "0", 1)

        ' Defaults the range to the company period start through today; the dd-MM-yyyy text is
        ' what btnOk parses later.
        Me.txtFromDate.Text = _validate.GetCompanyPediodStart(iCompanyId, conn, 0, "").ToString("dd-MM-yyyy")
        frmDate = Date.Parse(txtFromDate.Text).ToString("yyyy/MM/dd")
        toDate = Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd")
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmMonthlyReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the connection opened in the constructor.
        conn.Dispose()
    End Sub
    Public Sub LoadMe()
        Using p As New Privileges
            ' Without the monthly-report privilege, the connection is closed and the method
            ' returns before Show, so the form never appears.
            If p.GetStandardPrivilege(UserId, Privileges.StdPrivilegesTypeEnum.MenuMonthlyReport, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Return
            End If
        End Using
        Me.Show()
    End Sub
End Class
