' Builds a Trading Account, a Profit and Loss Account and a Balance Sheet as two-sided reports for
' a chosen date and set of companies. It reads net account balances from MySQL and lays them out
' through SlReport. The constructor opens one connection, fills the company picker and checks for
' stock journal entries, and LoadMe checks the view-reports privilege before showing the form.
' Pressing OK runs BalanceSheet for report types 1, 2 and 3 in that order. The gross result of the
' trading run and the net result of the P&L run pass to the next run through the fields nPF and
' nGrsProfit.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Users
Imports C1.Win.C1FlexGrid
Imports MIVOTOR

Public Class frmBalanceSheetdouble
    Dim dtname As String = ""
    Dim iCompanyId As Integer = 0
    Private Services As RaldaDor.Services.Fetch
    Dim conn As MySqlConnection
    Dim strSelect As String = ""
    Dim dbConnBuildr As Common.DbConnectionStringBuilder
    ''' <summary>
    ''' Filled by BalanceSheet with accounts whose credits exceed their debits (net Cr - Dr &gt; 0),
    ''' one row per account, ordered by group schedule, group name and account name.
    ''' </summary>
    Dim mDtExpence As New DataTable
    ''' <summary>
    ''' Filled with the opposite set: accounts whose debits exceed their credits. An account with a
    ''' zero balance lands in neither table.
    ''' </summary>
    Dim mDtIncome As New DataTable
    Dim sRepName As String = ""
    ''' <summary>
    ''' Side-by-side merge of the two tables above: row n holds expense row n and income row n, with
    ''' DBNull where one side is shorter.
    ''' </summary>
    Dim mDtExpInc As New DataTable
    Dim nIncExp As Integer = 0
    ''' <summary>
    ''' Amount of the last gross or net result, kept across BalanceSheet calls so that the next
    ''' report can carry it forward.
    ''' </summary>
    Dim nGrsProfit As Decimal = 0.0
    ''' <summary>
    ''' 1 when the last result was a loss, 2 when it was a profit. It starts at 1, so a P&amp;L run
    ''' before any trading run would show a gross loss of 0.
    ''' </summary>
    Dim nPF As Integer = 1
    Dim nCtr As Integer = 1
    Dim _cPrint As Form
    Dim strComp As String = ""
    Dim strGrpMst As String = ""
    ''' <summary>
    ''' Numeric suffix for the amount columns, built in the constructor from the company's decimal
    ''' count.
    ''' </summary>
    Dim coDecimalFormat As String
    Dim dSet As New DataSet
    ''' <summary>
    ''' True when journal entries with mnutype 500 exist for the company. The balance sheet run adds
    ''' the typed closing stock only while this is False.
    ''' </summary>
    Private lFlag As Boolean = True
    Dim _gblUserID As Integer

    Public Sub New(ByVal cParent As Form, ByVal databaseName As String, ByVal companyid As Integer, gblUserID As Integer)
        _cPrint = cParent
        _gblUserID = gblUserID
        InitializeComponent()
        dtname = databaseName
        iCompanyId = companyid
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' Space(n) gives n blanks, which are then turned into zeros. With 2 decimals the format
        ' becomes "0.00", and the amount columns use "########0.00".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(iCompanyId, conn)), " ", "0")
        ShowCompany()
        ShowAcGrpMst()
        txtDate.Text = Now.Date.ToString("dd-MM-yyyy")

        'Stock Entry Checking
        dSet = Services.ExecuteQuery("select * from journaltrn where mnutype = 500 and companyid = '" & companyid.ToString & "'", conn)
        ' Both a missing result table and an empty one count as "no stock entries". When entries
        ' do exist, the closing stock box is disabled.
        If dSet.Tables.Count = 0 Then
            lFlag = False
        Else
            If dSet.Tables(0).Rows.Count = 0 Then
                lFlag = False
            End If
        End If
        If lFlag = True Then
            txtStock.Enabled = False
        End If

    End Sub

    Public Sub LoadMe()
        Using oPriv As New Privileges
            ' Without the ViewReports privilege the form is never shown.
            If oPriv.GetStandardPrivilege(_gblUserID, Privileges.StdPrivilegesTypeEnum.ViewReports, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The connection opened in the constructor is closed here, so the form should not
                ' be used after a refusal.
                conn.Close()
                Exit Sub
            End If

            Me.Show()
        End Using
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Sub BalanceSheet(ByVal nNo As Integer)
        Try
            ' Collects the report's columns and rows. In each call, Fields writes into the row
            ' last made current by InsertRow or by a change to nRowIndex.
            Dim oReport As New SlReport(dtname.ToUpper, iCompanyId, conn)
            Dim nExp As Decimal = 0.0
            Dim nInc As Decimal = 0.0
            Dim lNewRow As Boolean

            ' An empty list adds no company filter to either query, so balances of all companies
            ' are summed.
            strComp = MIVOTOR.Class1.ArrayToStrList(grdlstCompany.GetValue)

            sRepName = "Balance Sheet "

            mDtExpence.Clear()
            mDtExpence.Columns.Clear()

            ' ExpTotDebit is Cr - Dr per account, and HAVING keeps only positive balances. Only
            ' groups of type nNo that are marked show = 1 are included, and only entries up to the
            ' report date count. Because the WHERE tests garretra.AcDate, accounts with no entry
            ' up to that date drop out despite the LEFT JOIN.
            strSelect = " SELECT  SUM(garretra.DrAmount)  AS ExpTotCredit, " _
                      & " SUM(garretra.CrAmount) - SUM(garretra.DrAmount)  AS ExpTotDebit, acgroupmaster.AcGpName ExpAcGpName," _
                      & "`accountmaster`.acname ExpAcName, garretra.CompanyID IncCompanyId, acgroupmaster.`showsumery` Expshowsumery " _
                      & "       FROM(accountmaster) LEFT JOIN garretra ON (accountmaster.TrnasID = garretra.AcTrnasID) " _
                      & "LEFT JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) " _
                      & "WHERE  (garretra.AcDate <= '" & Format(CDate(txtDate.Text), "yyyy-MM-dd") & "') " _
                      & " and `acgroupmaster`.`AcGpType` = '" & nNo.ToString & "'" _
                      & " and acgroupmaster.show = 1 " _
                      & IIf(strComp <> "", " and garretra.CompanyID in " & strComp, "") _
                      & " GROUP BY `acgroupmaster`.`TrnasID`, `accountmaster`.acname,`accountmaster`.`TrnasID` " _
                      & " having SUM(garretra.CrAmount)   - SUM(garretra.DrAmount) > 0 " _
                      & " order by acgroupmaster.Schedule, acgroupmaster.AcGpName, `accountmaster`.acname "

            Using cmd As New MySqlDataAdapter(strSelect, conn)
                ' The columns were cleared above, so Fill rebuilds them from the query's aliases
                ' on every call.
                cmd.Fill(mDtExpence)
            End Using

            mDtIncome.Clear()
            mDtIncome.Columns.Clear()

            ' Mirror of the query above using Dr - Cr. The two HAVING conditions exclude each
            ' other, so each account appears in at most one table. CompanyID gets a different
            ' alias here, which keeps all twelve column names distinct when both tables are merged
            ' into mDtExpInc.
            strSelect = " SELECT  SUM(garretra.DrAmount) - SUM(garretra.CrAmount)   AS IncTotCredit,  " _
                       & "SUM(garretra.CrAmount)  AS IncTotDebit, acgroupmaster.AcGpName IncAcGpName," _
                       & "`accountmaster`.acname IncAcName, " _
                       & " garretra.CompanyID ExpCompanyId, acgroupmaster.`showsumery` Incshowsumery " _
                       & "        FROM(accountmaster) LEFT JOIN garretra ON (accountmaster.TrnasID = garretra.AcTrnasID) " _
                       & "LEFT JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) " _
                       & "WHERE  (garretra.AcDate <= '" & Format(CDate(txtDate.Text), "yyyy-MM-dd") & "') " _
                       & " and `acgroupmaster`.`AcGpType` = '" & nNo.ToString & "'" _
                       & " and acgroupmaster.show = 1 " _
                       & IIf(strComp <> "", " and garretra.CompanyID in " & strComp, "") _
                       & " GROUP BY `acgroupmaster`.`TrnasID`, `accountmaster`.acname,`accountmaster`.`TrnasID` " _
                       & " having SUM(garretra.DrAmount) - SUM(garretra.CrAmount) > 0 " _
                       & " order by acgroupmaster.Schedule, acgroupmaster.AcGpName,`accountmaster`.acname "

            Using cmd As New MySqlDataAdapter(strSelect, conn)
                cmd.Fill(mDtIncome)
            End Using

            ' Left side: DESCRIPTION and AMOUNT. A two-character separator column follows, which
            ' rows fill with "|". Right side: DESCRIPTIONS and AMOUNTS.
            oReport.AddColumn("DESCRIPTION", "DESCRIPTION", "C", 30, "", True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            oReport.AddColumn("AMOUNT", "AMOUNT", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.Sum, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            oReport.AddColumn(" ", " ", "C", 2, "", True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

            oReport.AddColumn("DESCRIPTIONS", "DESCRIPTIONS", "C", 30, "", True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            oReport.AddColumn("AMOUNTS", "AMOUNTS", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.Sum, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

            mDtExpInc.Rows.Clear()
            mDtExpInc.Columns.Clear()

            ' The merged table needs as many rows as the longer side. For example, 3 expense rows
            ' and 5 income rows give 5.
            If mDtExpence.Rows.Count > mDtIncome.Rows.Count Then
                nIncExp = mDtExpence.Rows.Count
            Else
                nIncExp = mDtIncome.Rows.Count
            End If

            ' Columns added by name alone are string-typed, so merged amounts are held as text (or
            ' DBNull) and are converted again when summed.
            For ctr = 0 To mDtExpence.Columns.Count - 1
                mDtExpInc.Columns.Add(mDtExpence.Columns(ctr).ColumnName)
            Next

            For ctr = 0 To mDtIncome.Columns.Count - 1
                mDtExpInc.Columns.Add(mDtIncome.Columns(ctr).ColumnName)
            Next

            lNewRow = True

            ' Since ctr is below the larger row count, at least one side has a row ctr. So exactly
            ' one row is added per pass, and Rows(ctr) always exists. lNewRow stops the income
            ' side from adding a second row.
            For ctr = 0 To nIncExp - 1

                If mDtExpence.Rows.Count > ctr Then
                    If lNewRow Then
                        mDtExpInc.Rows.Add()
                        lNewRow = False
                    End If
                    For ctr1 = 0 To mDtExpence.Columns.Count - 1
                        mDtExpInc.Rows(ctr)(ctr1) = mDtExpence.Rows(ctr)(ctr1)
                    Next
                End If

                If mDtIncome.Rows.Count > ctr Then
                    If lNewRow Then
                        mDtExpInc.Rows.Add()
                        lNewRow = False
                    End If
                    For ctr1 = 0 To mDtIncome.Columns.Count - 1
                        ' Income values are matched by name because their columns come after the
                        ' expense columns in the merged table.
                        mDtExpInc.Rows(ctr)(mDtIncome.Columns(ctr1).ColumnName) = mDtIncome.Rows(ctr)(ctr1)
                    Next
                End If

                lNewRow = True

            Next

            Dim GrpName As String = ""
            Dim GrpInc As String = ""
            Dim SubTotBill As Boolean = False
            Dim SubTotBillInc As Boolean = False
            Dim nSubTotal As Double = 0
            Dim nSubTotalInc As Double = 0
            Dim nSRNo As Integer = 0

            ' Balance sheet layout. The Cr - Dr accounts go down the left side with group headings
            ' and subtotals, then the Dr - Cr accounts go down the right side, reusing the rows
            ' already created.
            If nNo = 3 Then
                For ctr = 0 To mDtExpence.Rows.Count - 1

                    If nNo = 3 Then
                        If mDtExpence.Rows(ctr)("ExpAcGpName") IsNot DBNull.Value Then

                            If GrpName <> mDtExpence.Rows(ctr)("ExpAcGpName") Then

                                SubTotBill = True

                                If ctr = 0 Then
                                    ' nPF = 2 means the P&L run just before this ended in a net
                                    ' profit. That profit opens the left side and is added to its
                                    ' total.
                                    If nPF = 2 Then
                                        oReport.InsertRow()
                                        oReport.Fields("DESCRIPTION", "Net Pofit ", False, 0, "Sub.Tot.")
                                        oReport.Fields("AMOUNT", Convert.ToDouble(nGrsProfit), True, 0, "Sub.Tot.")
                                        nExp = nExp + nGrsProfit
                                    End If
                                End If

                                ' A heading row is started whenever the group name changes from
                                ' the previous row.
                                oReport.InsertRow()
                                oReport.Fields("DESCRIPTION", " " + mDtExpence.Rows(ctr)("ExpAcGpName"), True, 0, "")
                                GrpName = mDtExpence.Rows(ctr)("ExpAcGpName")
                                oReport.Fields(" ", "|", True, 0, "")

                            End If
                        End If
                    End If

                    ' Accounts are listed one by one only for groups whose showsumery is 0. Every
                    ' account's balance still counts toward the totals below.
                    If mDtExpence.Rows(ctr)("ExpShowSumery") = 0 Then
                        oReport.InsertRow()
                        oReport.Fields(" ", "|", True, 0, "")
                        oReport.Fields("DESCRIPTION", mDtExpence.Rows(ctr)("ExpAcName"), False, 0, "Sub.Tot.")
                        oReport.Fields("AMOUNT", IIf(mDtExpence.Rows(ctr)("ExpTotDebit") Is Nothing OrElse mDtExpence.Rows(ctr)("ExpTotDebit") Is DBNull.Value, 0, mDtExpence.Rows(ctr)("ExpTotDebit")), False, 0, "Sub.Tot.")
                    End If
                    nExp = nExp + IIf(mDtExpence.Rows(ctr)("ExpTotDebit") Is Nothing OrElse mDtExpence.Rows(ctr)("ExpTotDebit") Is DBNull.Value, 0, mDtExpence.Rows(ctr)("ExpTotDebit"))
                    nSubTotal = nSubTotal + IIf(mDtExpence.Rows(ctr)("ExpTotDebit") Is Nothing OrElse mDtExpence.Rows(ctr)("ExpTotDebit") Is DBNull.Value, 0, mDtExpence.Rows(ctr)("ExpTotDebit"))

                    If nNo = 3 Then
                        If ctr <> mDtExpence.Rows.Count - 1 Then
                            If SubTotBill Then
                                ' The subtotal is written when the next row belongs to another
                                ' group or has no group. SubTotBill makes sure this happens once
                                ' per heading.
                                If mDtExpence.Rows(ctr + 1)("ExpAcGpName") Is DBNull.Value OrElse GrpName <> mDtExpence.Rows(ctr + 1)("ExpAcGpName") Then
                                    SubTotBill = False
                                    ' When showsumery is nonzero, no detail rows were inserted, so
                                    ' the subtotal goes onto the heading row itself. A group such
                                    ' as Capital with two accounts then prints as a single line.
                                    ' With showsumery 0 it prints a heading, two account lines and
                                    ' a subtotal line.
                                    If mDtExpence.Rows(ctr)("ExpShowSumery") = 0 Then
                                        oReport.InsertRow()
                                    End If
                                    oReport.Fields("AMOUNT", nSubTotal, True, 0, "Sub.Tot.")
                                    oReport.Fields(" ", "|", True, 0, "")
                                    nSubTotal = 0
                                End If
                                ' nSRNo is local and starts at 0 on every call. It is advanced
                                ' only in this branch and read only in the other one.
                                nSRNo = nSRNo + 1
                            End If
                        Else
                            ' The last row always closes its group, since there is no next row to
                            ' compare against.
                            If mDtExpence.Rows(ctr)("ExpShowSumery") = 0 Then
                                oReport.InsertRow()
                            End If
                            oReport.Fields("AMOUNT", nSubTotal, True, 0, "Sub.Tot.")
                            oReport.Fields(" ", "|", True, 0, "")
                        End If
                    End If
                Next
                ' The right side is filled from the top of the same grid rows that the left side
                ' created.
                oReport.nRowIndex = 0


                ' Counts the right-hand rows written so far, so that existing rows are reused
                ' before new ones are inserted.
                Dim RowCount As Integer = 0

                For ctr = 0 To mDtIncome.Rows.Count - 1
                    If nNo = 3 Then
                        If ctr = 0 Then
                            ' nPF = 1 means the P&L run ended in a net loss. The loss opens the
                            ' right side and is added to nInc.
                            If nPF = 1 Then
                                oReport.Fields("DESCRIPTIONS", " Net Loss", True, 0, "")
                                oReport.Fields("AMOUNTS", Convert.ToDouble(nGrsProfit), True, 0, "")
                                nInc = nInc + nGrsProfit
                                RowCount = RowCount + 1

                                ' If the left side already created, say, 4 data rows (0 to 3), the
                                ' right side steps down through them. Once RowCount reaches 4, new
                                ' rows are inserted instead.
                                If oReport.oGrid.DataRows.Count - 1 >= RowCount Then
                                    oReport.nRowIndex += 1
                                Else
                                    oReport.InsertRow()
                                End If
                            End If
                            ' This writes into the current row without stepping, so the group
                            ' heading that follows moves on to the next row.
                            If Not lFlag Then
                                oReport.Fields("DESCRIPTIONS", " CLOSING STOCK", True, 0, "")
                                oReport.Fields("AMOUNTS", CDbl(txtStock.Text), True, 0, "")
                                nInc = nInc + CDbl(txtStock.Text)
                            End If

                        End If
                        If mDtIncome.Rows(ctr)("IncAcGpName") IsNot DBNull.Value Then

                            ' GrpName still holds the last left-hand group, so it is compared with
                            ' the income groups without being reset first.
                            If GrpName <> mDtIncome.Rows(ctr)("IncAcGpName") Then

                                SubTotBill = True
                                RowCount = RowCount + 1

                                If oReport.oGrid.DataRows.Count - 1 >= RowCount Then
                                    oReport.nRowIndex += 1
                                Else
                                    oReport.InsertRow()
                                End If
                                oReport.Fields("DESCRIPTIONS", " " + mDtIncome.Rows(ctr)("IncAcGpName"), True, 0, "")

                                GrpName = mDtIncome.Rows(ctr)("IncAcGpName")

                            End If
                        End If
                    End If
                    ' The same rule as the left side applies: account lines appear only for groups
                    ' with showsumery 0.
                    If mDtIncome.Rows(ctr)("IncShowSumery") = 0 Then
                        RowCount = RowCount + 1
                        If oReport.oGrid.DataRows.Count - 1 >= RowCount Then
                            oReport.nRowIndex += 1
                        Else
                            oReport.InsertRow()
                        End If

                        oReport.Fields("DESCRIPTIONS", mDtIncome.Rows(ctr)("IncAcName"), False, 0, "Sub.Tot.")
                        oReport.Fields("AMOUNTS", IIf(mDtIncome.Rows(ctr)("IncTotCredit") Is Nothing OrElse mDtIncome.Rows(ctr)("IncTotCredit") Is DBNull.Value, 0, mDtIncome.Rows(ctr)("IncTotCredit")), False, 0, "Sub.Tot.")
                    End If
                    nInc = nInc + IIf(mDtIncome.Rows(ctr)("IncTotCredit") Is Nothing OrElse mDtIncome.Rows(ctr)("IncTotCredit") Is DBNull.Value, 0, mDtIncome.Rows(ctr)("IncTotCredit"))
                    nSubTotalInc = nSubTotalInc + IIf(mDtIncome.Rows(ctr)("IncTotCredit") Is Nothing OrElse mDtIncome.Rows(ctr)("IncTotCredit") Is DBNull.Value, 0, mDtIncome.Rows(ctr)("IncTotCredit"))

                    If nNo = 3 Then
                        If ctr <> mDtIncome.Rows.Count - 1 Then
                            If SubTotBill Then
                                ' Closes a right-hand group before a different one starts. The
                                ' subtotal row is only stepped to when account lines were written,
                                ' and otherwise it lands on the heading row.
                                If mDtIncome.Rows(ctr + 1)("IncAcGpName") Is DBNull.Value OrElse GrpName <> mDtIncome.Rows(ctr + 1)("IncAcGpName") Then
                                    SubTotBill = False

                                    If mDtIncome.Rows(ctr)("IncShowSumery") = 0 Then
                                        RowCount = RowCount + 1
                                        If oReport.oGrid.DataRows.Count - 1 >= RowCount Then
                                            oReport.nRowIndex += 1
                                        Else
                                            oReport.InsertRow()
                                        End If
                                    End If

                                    oReport.Fields("AMOUNTS", nSubTotalInc, True, 0, "Sub.Tot.")
                                    nSubTotalInc = 0

                                End If
                            End If
                        End If
                    End If
                Next

                ' The loop never closes the last group, so its subtotal is written here. With no
                ' income rows, a blank row is inserted and nSubTotalInc stays 0.
                If mDtIncome.Rows.Count - 1 >= 0 Then
                    If mDtIncome.Rows(mDtIncome.Rows.Count - 1)("IncShowSumery") = 0 Then
                        RowCount = RowCount + 1
                        If oReport.oGrid.DataRows.Count - 1 >= RowCount Then
                            oReport.nRowIndex += 1
                        Else
                            oReport.InsertRow()
                        End If
                    End If
                Else
                    oReport.InsertRow()
                End If
                oReport.Fields("AMOUNTS", nSubTotalInc, True, 0, "Sub.Tot.")

            Else
                ' With no account of this kind the loop still runs once, on an empty row, so that
                ' the closing stock or the gross profit carried in below is counted.
                If mDtExpInc.Rows.Count = 0 Then mDtExpInc.Rows.Add()
                ' Trading (1) and P&L (2) layout. Merged Exp* columns (Cr - Dr accounts) fill the
                ' right-hand Income side and add to nExp. Inc* columns (Dr - Cr accounts) fill the
                ' left-hand Expense side and add to nInc.
                For ctr = 0 To mDtExpInc.Rows.Count - 1

                    If ctr = 0 Then
                        oReport.InsertRow()
                        oReport.Fields(" ", "|", True, 0, "")
                        oReport.Fields("DESCRIPTIONS", IIf(nNo = 1, " Trading :Income", "P & L  : Income"), True, 0, "")
                        oReport.Fields("DESCRIPTION", IIf(nNo = 1, " Trading :Expence", "P & L  : Expense"), True, 0, "")
                    End If

                    If nNo = 1 Then

                        ' Closing stock is always read from the text box on the trading run,
                        ' whatever the state of the stock check. Text that is not numeric makes
                        ' CDbl throw, and the run ends in the error message below.
                        If ctr = 0 Then
                            oReport.InsertRow()
                            oReport.Fields("DESCRIPTIONS", "CLOSING STOCK", True, 0, "")
                            oReport.Fields("AMOUNTS", CDbl(txtStock.Text), True, 0, "")
                            nExp = nExp + CDbl(txtStock.Text)
                            nSubTotal = nSubTotal + CDbl(txtStock.Text)
                        End If

                    ElseIf nNo = 2 Then

                        If ctr = 0 Then
                            ' Carries the trading result into the P&L. A gross profit (nPF = 2)
                            ' goes on the right and adds to nExp, and a gross loss goes on the
                            ' left and adds to nInc.
                            If nPF = 2 Then
                                oReport.InsertRow()
                                oReport.Fields("DESCRIPTIONS", "Gross Profit", False, 0, "Sub.Tot.")
                                oReport.Fields("AMOUNTS", Convert.ToDouble(nGrsProfit), False, 0, "Sub.Tot.")
                                nExp = nExp + nGrsProfit
                                nSubTotal = nSubTotal + Convert.ToDouble(nGrsProfit)
                            Else
                                oReport.InsertRow()
                                oReport.Fields("DESCRIPTION", "Gross Loss ", True, 0, "")
                                oReport.Fields("AMOUNT", Convert.ToDouble(nGrsProfit), True, 0, "")
                                nInc = nInc + nGrsProfit
                                nSubTotalInc = nSubTotalInc + Convert.ToDouble(nGrsProfit)
                            End If
                        End If
                    End If
                    oReport.InsertRow()
                    oReport.Fields(" ", "|", True, 0, "")
                    ' A merged row that came only from the income table has DBNull here, so the
                    ' right-hand cells stay empty.
                    If mDtExpInc.Rows(ctr)("ExpTotDebit") IsNot DBNull.Value Then
                        oReport.Fields("DESCRIPTIONS", mDtExpInc.Rows(ctr)("ExpAcName"), False, 0, "Sub.Tot.")
                        oReport.Fields("AMOUNTS", IIf(mDtExpInc.Rows(ctr)("ExpTotDebit") Is Nothing OrElse mDtExpInc.Rows(ctr)("ExpTotDebit") Is DBNull.Value, 0, mDtExpInc.Rows(ctr)("ExpTotDebit")), False, 0, "Sub.Tot.")
                    End If
                    ' nSRNo is still 0 in this branch, so the left side reads the same merged row
                    ' as the right side.
                    If mDtExpInc.Rows.Count - 1 >= ctr + nSRNo Then
                        If Not mDtExpInc.Rows(ctr + nSRNo)("IncAcName") Is DBNull.Value Then
                            If mDtExpInc.Rows(ctr + nSRNo)("IncAcName") <> "" Then
                                If Not mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is Nothing OrElse Not mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is DBNull.Value Then
                                    oReport.Fields("DESCRIPTION", mDtExpInc.Rows(ctr + nSRNo)("IncAcName"), False, 0, "Sub.Tot.")
                                    oReport.Fields("AMOUNT", IIf(mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is Nothing OrElse mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is DBNull.Value, 0, mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit")), False, 0, "Sub.Tot.")
                                    nInc = nInc + IIf(mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is Nothing OrElse mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is DBNull.Value, 0, mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit"))
                                    nSubTotalInc = nSubTotalInc + IIf(mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is Nothing OrElse mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit") Is DBNull.Value, 0, mDtExpInc.Rows(ctr + nSRNo)("IncTotCredit"))
                                End If
                            End If
                        End If
                    End If
                    ' A DBNull balance counts as 0, so rows that came only from the income table
                    ' add nothing to nExp.
                    nExp = nExp + IIf(mDtExpInc.Rows(ctr)("ExpTotDebit") Is Nothing OrElse mDtExpInc.Rows(ctr)("ExpTotDebit") Is DBNull.Value, 0, mDtExpInc.Rows(ctr)("ExpTotDebit"))
                    nSubTotal = nSubTotal + IIf(mDtExpInc.Rows(ctr)("ExpTotDebit") Is Nothing OrElse mDtExpInc.Rows(ctr)("ExpTotDebit") Is DBNull.Value, 0, mDtExpInc.Rows(ctr)("ExpTotDebit"))

                Next
            End If

            ' For example, with nInc = 700 and nExp = 500, a gross loss of 200 is written on the
            ' right and nPF becomes 1. With nInc = 500 and nExp = 700, a gross profit of 200 is
            ' written on the left and nPF becomes 2. Equal totals count as a profit of 0.
            If nNo = 1 Then
                oReport.InsertRow()

                If nInc - nExp > 0 Then
                    oReport.Fields("DESCRIPTIONS", "Gross Loss to P/L A/C.", False, 0, "Sub.Tot.")
                    oReport.Fields("AMOUNTS", Convert.ToDouble(nInc - nExp), True, 0, "Sub.Tot.")
                    nGrsProfit = nInc - nExp
                    nPF = 1
                Else
                    oReport.Fields("DESCRIPTION", "Gross Profit to P/L A/C.", False, 0, "Sub.Tot.")
                    oReport.Fields("AMOUNT", Convert.ToDouble(nExp - nInc), True, 0, "Sub.Tot.")
                    nGrsProfit = nExp - nInc
                    nPF = 2
                End If

            ElseIf nNo = 2 Then

                ' The net result overwrites nGrsProfit and nPF, and the balance sheet run reads
                ' them.
                nPF = 1

                oReport.InsertRow()
                If nInc - nExp > 0 Then
                    oReport.Fields("DESCRIPTIONS", "Net Loss ", False, 0, "Sub.Tot.")
                    oReport.Fields("AMOUNTS", Convert.ToDouble(nInc - nExp), True, 0, "Sub.Tot.")
                    nGrsProfit = nInc - nExp
                    nPF = 1
                Else
                    oReport.Fields("DESCRIPTION", "Net Profit ", False, 0, "Sub.Tot.")
                    oReport.Fields("AMOUNT", Convert.ToDouble(nExp - nInc), True, 0, "Sub.Tot.")
                    nGrsProfit = nExp - nInc
                    nPF = 2
                End If
            End If

            oReport.AutoLineFill("-")
            oReport.InsertRow()

            ' On the balance sheet each side shows its own total, including the net result carried
            ' in.
            If nNo = 3 Then
                oReport.Fields("AMOUNTS", Convert.ToDouble(nInc), True, 0, "Sub.Tot.")
                oReport.Fields("AMOUNT", Convert.ToDouble(nExp), True, 0, "Sub.Tot.")
            Else
                ' Both sides show the larger of the two totals, which is what the gross or net
                ' line balances to. With nInc = 700 and nExp = 500, both AMOUNT and AMOUNTS show
                ' 700.
                oReport.Fields("AMOUNTS", nExp + IIf(nInc - nExp > 0, nInc - nExp, 0), True, 0, "Sub.Tot.")
                oReport.Fields("AMOUNT", nInc + IIf(nInc - nExp < 0, nExp - nInc, 0), True, 0, "Sub.Tot.")
            End If

            oReport.AutoLineFill("-")

            ' Type 3 falls through to sRepName, which was set to "Balance Sheet " above.
            oReport.cRptCaption = IIf(nNo = 1, "Trading Accounts", IIf(nNo = 2, "P & L Account ", sRepName))
            oReport.cRptCaption2 = IIf(nNo = 1, "Trading Accounts", IIf(nNo = 2, "P & L Account ", sRepName)) & ", As on " & txtDate.Text
            oReport.ShowReport(_cPrint, nNo, True, False)

        Catch ex As Exception
            ' Any failure, such as a date or stock value that cannot be converted, shows only this
            ' message and skips the report. nPF and nGrsProfit then keep whatever values they had
            ' for the next call.
            MessageBox.Show(ex.Message, "Report Error while Generating Report ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Order matters: each call leaves nPF and nGrsProfit for the next one, so the P&L needs
        ' the trading result and the balance sheet needs the net result.
        BalanceSheet(1)
        BalanceSheet(2)
        BalanceSheet(3)

        Me.Close()
    End Sub

    Private Sub ShowCompany()
        Dim strSelect As String = ""
        Dim mdt As New DataTable

        strSelect = "select trnasid, CoName from companymaster order by CoName "

        Using cmd As New MySqlDataAdapter(strSelect, conn)
            cmd.Fill(mdt)
        End Using

        ' The company grid is filled from companymaster and given iCompanyId. Its GetValue later
        ' supplies the company list that BalanceSheet filters on.
        grdlstCompany.LoadCursor(mdt, "", False, iCompanyId, False, "", "SELECTION", "sFieldText")
    End Sub

    Private Sub ShowAcGrpMst()
        Dim strSelect As String = ""
        Dim mdt As New DataTable

        strSelect = "select * from AcGroupMaster Order by Schedule"

        Using cmd As New MySqlDataAdapter(strSelect, conn)
            cmd.Fill(mdt)
        End Using

    End Sub

    Private Sub frmBalancesheet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Exceptions from disposing are ignored, and the Finally block still closes the connection
        ' if it is open.
        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub

    Private Sub SwapRows(ByVal one As Xceed.Grid.CellRow, ByVal two As Xceed.Grid.CellRow)
        Dim oVal As Object
        ' Swaps cell values by index, so two must have at least as many cells as one.
        For nCtr As Integer = 0 To one.Cells.Count - 1
            oVal = one.Cells(nCtr).Value
            one.Cells(nCtr).Value = two.Cells(nCtr).Value
            two.Cells(nCtr).Value = oVal
        Next
    End Sub
End Class
