' Builds three linked accounting statements from MySQL ledger data for one company, up to the date
' in txtDate: a trading account, a profit and loss account and a balance sheet, each shown through
' an SlReport. The constructor opens one connection that the privilege check, every query and
' every report share. LoadMe checks the reports privilege before showing the form, and closing the
' form disposes the services and closes the connection. Clicking OK runs BalanceSheet for account
' group types 1, 2 and 3 in that order, because each step reads a form field left by the one
' before: the gross result goes from 1 to 2, and the net result from 2 to 3. The closing stock
' typed into txtStock feeds reports 1 and 3.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports MIVOTOR.txts
Imports PrintSample
Imports GARRETRA.Users

Public Class frmBalanceSheet
    ''' <summary>
    ''' Database name given to the constructor; each report receives it upper-cased.
    ''' </summary>
    Dim dtname As String = ""
    Dim iCompanyId As Integer = 0
    Dim Services As Fetch
    ''' <summary>
    ''' Opened once in the constructor and kept open for the life of the form. LoadMe closes it when
    ''' the privilege check fails, and FormClosed closes it if it is still open.
    ''' </summary>
    Dim conn As MySqlConnection
    Dim strSelect As String = ""
    Dim dbConnBuildr As Data.Common.DbConnectionStringBuilder
    ''' <summary>
    ''' Query result for the current report, reused by all three reports. Its rows and columns are
    ''' both cleared before each fill, so the columns always come from the current query.
    ''' </summary>
    Dim mDtTrading As New DataTable
    Dim sRepName As String = ""
    ''' <summary>
    ''' Gross result of report 1, read by report 2: a profit above zero, a loss below it. It starts
    ''' at zero and keeps its earlier value if report 1 fails before setting it.
    ''' </summary>
    Dim nGross1 As Decimal = 0.0
    Dim iCtr As Integer = 1
    ''' <summary>
    ''' Net result of report 2, read by report 3: a profit above zero, a loss at or below it.
    ''' </summary>
    Dim nExpTotDebitSum As Decimal = 0.0
    Dim coDecimalFormat As String
    Dim _gblUserID As Integer

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Order matters, since reports 2 and 3 read values left by the call before. Each call
        ' catches its own errors, so a failure in one still lets the next run with whatever
        ' carried value remains.
        BalanceSheet(1)
        BalanceSheet(2)
        BalanceSheet(3)
    End Sub

    Public Sub New(ByVal databaseName As String, ByVal _iCompanyId As Integer, ByVal gblUserID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        dtname = databaseName
        _gblUserID = gblUserID
        Services = New Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        iCompanyId = _iCompanyId
        ' Add any initialization after the InitializeComponent() call.
        Me.txtDate.Text = Now.Date.ToString("dd-MM-yyyy")
        ' Builds "0." followed by one zero for each decimal place the company uses. For 2
        ' decimals, Space(2) gives two blanks that become "00", so the format is "0.00".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(_iCompanyId, conn)), " ", "0")
    End Sub

    Public Sub LoadMe()
        'Checking Permissions
        Using _Privileges As New Privileges
            ' Without the Reports privilege the form is never shown, and its connection is closed
            ' here.
            If _Privileges.GetStandardPrivilege(_gblUserID, Privileges.StdPrivilegesTypeEnum.Reports, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using

        Me.Show()
    End Sub

    Private Sub frmBalancesheet_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Errors from disposal are swallowed, so the Finally block still closes the connection.
        Try
            Services.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds and shows one statement. nNo both selects the account group type in the query and
    ''' picks which layout below is used. Reports 2 and 3 depend on fields set by earlier calls, in
    ''' the order btnOk_Click uses.
    ''' </summary>
    Private Sub BalanceSheet(ByVal nNo As Integer)
        Dim nGross As Decimal = 0.0
        Dim SL As SlReport
        Try
            SL = New SlReport(dtname.ToUpper, iCompanyId, conn)
            Dim TotalExpTotDebit As Decimal = 0.0
            Dim TotalExpTotCredit As Decimal = 0.0
            sRepName = "Balance Sheet "
            mDtTrading.Clear()
            mDtTrading.Columns.Clear()
            'Expenses
            strSelect = " SELECT  CASE WHEN sub_transactions.OpeningBalance > 0 THEN SUM(garretra.DrAmount) - sub_transactions.OpeningBalance ELSE SUM(garretra.DrAmount) END  AS ExpTotDebit, " & _
                        " CASE WHEN sub_transactions.OpeningBalance < 0 THEN SUM(garretra.CrAmount) + sub_transactions.OpeningBalance ELSE SUM(garretra.CrAmount) END AS ExpTotCredit, " & _
                        "acgroupmaster.AcGpName ExpAcGpName,`accountmaster`.acname ExpAcName, " & _
                        " garretra.CompanyID ExpCompanyId, sum(sub_transactions.OpeningBalance) ExpOpBal       " & _
                        " FROM(accountmaster) LEFT JOIN garretra ON (accountmaster.TrnasID = garretra.AcTrnasID) LEFT JOIN sub_transactions ON (accountmaster.TrnasID = sub_transactions.AcTrnasID)    " & _
                        " AND garretra.CompanyID = sub_transactions.`CompanyID`" & _
                        " LEFT JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID)" & _
                        " WHERE  (garretra.AcDate <= @AcDate) and `acgroupmaster`.`AcGpType` = @AcGpType and garretra.CompanyID = @CompanyID" & _
                        " GROUP BY `acgroupmaster`.`TrnasID`, `accountmaster`.acname "
            ' The WHERE clause filters on garretra columns, so accounts with no garretra rows up to the
            ' closing date are not listed. The CASE columns take a positive opening balance off
            ' the debit sum and a negative one off the credit sum. For example, debits 500 with an
            ' opening balance of 100 give 400.
            Using da As New MySqlDataAdapter(strSelect, conn)
                ' The date text is converted to a Date using the current culture and sent in the
                ' yyyy-MM-dd form MySQL expects. Text that cannot be parsed raises an exception,
                ' which the Catch below handles.
                da.SelectCommand.Parameters.AddWithValue("@AcDate", Format(CType(txtDate.Text, Date), "yyyy-MM-dd"))
                da.SelectCommand.Parameters.AddWithValue("@AcGpType", nNo)
                da.SelectCommand.Parameters.AddWithValue("@CompanyID", iCompanyId)
                da.Fill(mDtTrading)
            End Using

            SL.AddColumn("Name of Account", "Name of Account", "C", 30)
            ' Numeric columns print with the company's decimals, for example "########0.00" for
            ' two. The TotalSum argument asks for a summed column.
            SL.AddColumn("Present Debit", "Present Debit", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.TotalSum)
            SL.AddColumn("Balance Credit", "Balance Credit", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.TotalSum)

            If nNo = 1 Then
                SL.InsertRow()
                Dim str As String = ""
                Dim nDrPresent As Boolean = False
                Dim nSubTotalDr, nSubTotalCr As Decimal
                nSubTotalDr = 0 : nSubTotalCr = 0
                ' Groups are found by comparing each row's group name with the previous one. A new
                ' name writes a bold header row, and a different name on the next row writes that
                ' group's subtotal and resets it. Rows of one group get a single header only when
                ' they come in a run. The last group gets no subtotal row here, because the check
                ' needs a following row.
                For Rn As Integer = 0 To mDtTrading.Rows.Count - 1
                    If str <> mDtTrading.Rows(Rn).Item("ExpAcGpName") Then
                        nDrPresent = True
                        SL.InsertRow()
                        SL.Fields("Name of Account", mDtTrading.Rows(Rn).Item("ExpAcGpName"), True, , "Sub.Tot.")
                        str = mDtTrading.Rows(Rn).Item("ExpAcGpName")
                    End If
                    SL.InsertRow()
                    SL.Fields("Name of Account", mDtTrading.Rows(Rn).Item("ExpAcName"), , , "Sub.Tot.")
                    SL.Fields("Present Debit", CType(IIf(mDtTrading.Rows(Rn).Item("ExpTotDebit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotDebit")), Decimal), , , "Sub.Tot.")
                    SL.Fields("Balance Credit", CType(IIf(mDtTrading.Rows(Rn).Item("ExpTotCredit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotCredit")), Decimal), , , "Sub.Tot.")
                    TotalExpTotDebit += IIf(mDtTrading.Rows(Rn).Item("ExpTotDebit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotDebit"))
                    TotalExpTotCredit += IIf(mDtTrading.Rows(Rn).Item("ExpTotCredit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotCredit"))
                    nSubTotalDr += IIf(mDtTrading.Rows(Rn).Item("ExpTotDebit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotDebit"))
                    nSubTotalCr += IIf(mDtTrading.Rows(Rn).Item("ExpTotCredit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotCredit"))

                    If Rn < mDtTrading.Rows.Count - 1 Then
                        If str <> mDtTrading.Rows(Rn + 1).Item("ExpAcGpName") Then
                            nDrPresent = False
                            SL.InsertRow()
                            SL.Fields("Present Debit", CType(nSubTotalDr, Decimal), True, , "Sub.Tot.")
                            SL.Fields("Balance Credit", CType(nSubTotalCr, Decimal), True, , "Sub.Tot.")
                            nSubTotalDr = 0 : nSubTotalCr = 0
                        End If
                    End If
                Next
                SL.InsertRow()
                SL.Fields("Present Debit", CType(TotalExpTotDebit, Decimal), True, , "Sub.Tot.")
                SL.Fields("Balance Credit", CType(TotalExpTotCredit, Decimal), True, , "Sub.Tot.")
                SL.InsertRow()
                SL.Fields("Name of Account", "Closing Stock", , , "Sub.Tot.")
                ' txtStock must hold a number. Empty or non-numeric text makes this conversion
                ' throw, and the statement is abandoned through the Catch.
                SL.Fields("Balance Credit", CType(txtStock.Text, Decimal), , , "Sub.Tot.")
                SL.InsertRow()
                ' The gross result is credits plus closing stock minus debits. For credits 1000,
                ' stock 200 and debits 900 it is 300, a profit shown on the debit side. Adding it
                ' to the debit total gives 1200, which matches credits plus stock.
                If (TotalExpTotCredit + CType(txtStock.Text, Double)) - TotalExpTotDebit > 0 Then
                    SL.Fields("Name of Account", "Gross Profit to P/L A/C. ", , , "Sub.Tot.")
                    SL.Fields("Present Debit", CType(((TotalExpTotCredit + CType(txtStock.Text, Double)) - TotalExpTotDebit), Decimal), , , "Sub.Tot.")
                    nGross += (TotalExpTotCredit + CType(txtStock.Text, Double)) - TotalExpTotDebit
                    TotalExpTotDebit += (TotalExpTotCredit + CType(txtStock.Text, Double)) - TotalExpTotDebit
                Else
                    ' A gross loss goes on the credit side and is carried to the P&L as a negative.
                    SL.Fields("Name of Account", "Gross Loss to P/L A/C. ", , , "Sub.Tot.")
                    SL.Fields("Balance Credit", CType(Math.Abs((TotalExpTotCredit + CType(txtStock.Text, Double)) - TotalExpTotDebit), Decimal), , , "Sub.Tot.")
                    nGross += (TotalExpTotCredit + CType(txtStock.Text, Double)) - TotalExpTotDebit
                    ' Subtracting the negative result raises the credit total. For credits 500,
                    ' stock 100 and debits 900 the loss is 300, and credits become 800. With stock
                    ' added, the final credit total is 900, equal to the debits.
                    TotalExpTotCredit -= (TotalExpTotCredit + CType(txtStock.Text, Double)) - TotalExpTotDebit
                End If
                ' Only report 1 sets nGross1 (a gross loss below zero), which report 2 carries forward.
                nGross1 = nGross
                SL.InsertRow()
                ' Shows the gross figure on its side next to the stock. A profit of 300 with stock
                ' 200 shows 300 and 200; a loss of 300 with stock 100 shows 0 and 400.
                SL.Fields("Present Debit", CType(Math.Max(nGross, 0D), Decimal), True, , "Sub.Tot.")
                SL.Fields("Balance Credit", CType(txtStock.Text, Decimal) + Math.Max(-nGross, 0D), True, , "Sub.Tot.")

                SL.InsertRow()
                SL.Fields("Present Debit", CType(TotalExpTotDebit, Decimal), True, , "Sub.Tot.")
                SL.Fields("Balance Credit", CType(TotalExpTotCredit + CType(txtStock.Text, Decimal), Decimal), True, , "Sub.Tot.")

                SL.cRptCaption2 = sRepName
                SL.ShowReport(Me.MdiParent, , True)
            ElseIf nNo = 2 Then
                SL.InsertRow()
                ' The trading result opens the P&L on the side opposite to report 1: a gross loss
                ' as a debit, a gross profit as a credit. A zero result takes the profit branch.
                If nGross1 < 0 Then
                    SL.Fields("Name of Account", "Gross Loss Trading A/c ", True, , "Sub.Tot.")
                    SL.Fields("Present Debit", CType(-nGross1, Decimal), True, , "Sub.Tot.")
                Else
                    SL.Fields("Name of Account", "Gross Profit Trading A/c ", True, , "Sub.Tot.")
                    SL.Fields("Balance Credit", CType(nGross1, Decimal), True, , "Sub.Tot.")
                End If
                SL.InsertRow()
                ' With nNo fixed at 2 in this branch, the nested IIf yields "P&L A/C".
                SL.Fields("Name of Account", IIf(nNo = 1, "Trading A/C", IIf(nNo = 2, "P&L A/C", "Balance Sheet")), True, , "Sub.Tot.")
                ' Unlike reports 1 and 3, this report lists accounts without group headers or
                ' subtotals.
                For Rn As Integer = 0 To mDtTrading.Rows.Count - 1
                    SL.InsertRow()
                    SL.Fields("Name of Account", mDtTrading.Rows(Rn).Item("ExpAcName"), , , "Sub.Tot.")
                    SL.Fields("Present Debit", CType(IIf(mDtTrading.Rows(Rn).Item("ExpTotDebit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotDebit")), Decimal), , , "Sub.Tot.")
                    SL.Fields("Balance Credit", CType(IIf(mDtTrading.Rows(Rn).Item("ExpTotCredit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotCredit")), Decimal), , , "Sub.Tot.")
                    TotalExpTotDebit += IIf(mDtTrading.Rows(Rn).Item("ExpTotDebit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotDebit"))
                    TotalExpTotCredit += IIf(mDtTrading.Rows(Rn).Item("ExpTotCredit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotCredit"))
                Next
                SL.InsertRow()
                SL.Fields("Present Debit", CType(TotalExpTotDebit, Decimal), True, , "Sub.Tot.")
                SL.Fields("Balance Credit", CType(TotalExpTotCredit, Decimal), True, , "Sub.Tot.")

                SL.InsertRow()
                ' The net result is credits plus gross result minus debits. Credits 400, a gross
                ' profit of 300 and debits 500 give a net profit of 200. It is stored in
                ' nExpTotDebitSum for report 3 and added to the debits, making them 700.
                If ((TotalExpTotCredit + nGross1) - TotalExpTotDebit) > 0 Then
                    SL.Fields("Name of Account", "Net Profit C/D. ", , , "Sub.Tot.")
                    SL.Fields("Present Debit", CType(((TotalExpTotCredit + nGross1) - TotalExpTotDebit), Decimal), , , "Sub.Tot.")
                    nExpTotDebitSum = ((TotalExpTotCredit + nGross1) - TotalExpTotDebit)
                    TotalExpTotDebit += ((TotalExpTotCredit + nGross1) - TotalExpTotDebit)
                Else
                    SL.Fields("Name of Account", "Net Loss C/D. ", , , "Sub.Tot.")
                    SL.Fields("Balance Credit", CType(Math.Abs((TotalExpTotCredit + nGross1) - TotalExpTotDebit), Decimal), , , "Sub.Tot.")
                    nExpTotDebitSum = ((TotalExpTotCredit + nGross1) - TotalExpTotDebit)
                    ' For a loss the absolute value goes to credits. Credits 400, a gross loss of
                    ' 300 and debits 500 give -400, so credits become 800.
                    TotalExpTotCredit += Math.Abs(((TotalExpTotCredit + nGross1) - TotalExpTotDebit))
                End If

                SL.InsertRow()
                ' The gross figure shown in the first row is added back on its own side, so the
                ' totals agree. In the profit example they are 700 and 400+300; in the loss
                ' example, 500+300 and 800.
                SL.Fields("Present Debit", CType(TotalExpTotDebit + Math.Max(-nGross1, 0D), Decimal), True, , "Sub.Tot.")
                SL.Fields("Balance Credit", CType(TotalExpTotCredit + Math.Max(nGross1, 0D), Decimal), True, , "Sub.Tot.")
                SL.cRptCaption2 = sRepName
                SL.ShowReport(Me.MdiParent, , True)
            ElseIf nNo = 3 Then
                'Closing Stock
                SL.InsertRow()
                SL.Fields("Name of Account", "Closing Stock ", True, , "Sub.Tot.")
                SL.Fields("Balance Credit", CType(txtStock.Text, Decimal), True, , "Sub.Tot.")
                SL.InsertRow()
                ' Report 2 leaves the net result in nExpTotDebitSum: a profit above zero, a loss
                ' below it.
                If nExpTotDebitSum > 0 Then
                    SL.Fields("Name of Account", "Net Profit C/D. ", , , "Sub.Tot.")
                    SL.Fields("Present Debit", CType(nExpTotDebitSum, Decimal), , , "Sub.Tot.")
                    TotalExpTotDebit += nExpTotDebitSum
                Else
                    SL.Fields("Name of Account", "Net Loss C/D. ", , , "Sub.Tot.")
                    SL.Fields("Balance Credit", CType(Math.Abs(nExpTotDebitSum), Decimal), , , "Sub.Tot.")
                    ' A zero net result also takes this branch and adds nothing.
                    TotalExpTotCredit += Math.Abs(nExpTotDebitSum)
                End If
                Dim str As String = ""
                Dim nDrPresent As Boolean = False
                Dim nSubTotalDr, nSubTotalCr As Decimal
                nSubTotalDr = 0 : nSubTotalCr = 0
                For Rn As Integer = 0 To mDtTrading.Rows.Count - 1
                    If str <> mDtTrading.Rows(Rn).Item("ExpAcGpName") Then
                        nDrPresent = True
                        SL.InsertRow()
                        SL.Fields("Name of Account", mDtTrading.Rows(Rn).Item("ExpAcGpName"), True, , "Sub.Tot.")
                        str = mDtTrading.Rows(Rn).Item("ExpAcGpName")
                    End If
                    SL.InsertRow()
                    ' The balance sheet lists each account's balance on its side: a credit balance
                    ' with the net profit (Present Debit), a debit balance with the closing stock.
                    Dim nBal As Decimal = CDec(IIf(mDtTrading.Rows(Rn).Item("ExpTotDebit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotDebit"))) - CDec(IIf(mDtTrading.Rows(Rn).Item("ExpTotCredit") Is Nothing, 0, mDtTrading.Rows(Rn).Item("ExpTotCredit")))

                    SL.Fields("Name of Account", mDtTrading.Rows(Rn).Item("ExpAcName"), , , "Sub.Tot.")
                    ' For debits 150 and credits 400, nBal is -250, so 250 goes in Present Debit
                    ' and 0 in Balance Credit. Each account shows an amount on at most one side.
                    SL.Fields("Present Debit", Math.Max(-nBal, 0D), , , "Sub.Tot.")
                    SL.Fields("Balance Credit", Math.Max(nBal, 0D), , , "Sub.Tot.")
                    TotalExpTotDebit += Math.Max(-nBal, 0D)
                    TotalExpTotCredit += Math.Max(nBal, 0D)
                    nSubTotalDr += Math.Max(-nBal, 0D)
                    nSubTotalCr += Math.Max(nBal, 0D)

                    If Rn < mDtTrading.Rows.Count - 1 Then
                        If str <> mDtTrading.Rows(Rn + 1).Item("ExpAcGpName") Then
                            nDrPresent = False
                            SL.InsertRow()
                            SL.Fields("Present Debit", CType(nSubTotalDr, Decimal), True, , "Sub.Tot.")
                            SL.Fields("Balance Credit", CType(nSubTotalCr, Decimal), True, , "Sub.Tot.")
                            nSubTotalDr = 0 : nSubTotalCr = 0
                        End If
                    End If
                Next
                ' Writes the last group's subtotal, which the check inside the loop skips because
                ' no row follows it. With no rows at all it writes zeros.
                SL.InsertRow()
                SL.Fields("Present Debit", CType(nSubTotalDr, Decimal), True, , "Sub.Tot.")
                SL.Fields("Balance Credit", CType(nSubTotalCr, Decimal), True, , "Sub.Tot.")
                nSubTotalDr = 0 : nSubTotalCr = 0

                SL.InsertRow()
                SL.Fields("Present Debit", CType(TotalExpTotDebit, Decimal), True, , "Sub.Tot.")
                ' The closing stock, listed apart from the accounts, is added to the credit total
                ' only here.
                SL.Fields("Balance Credit", CType(TotalExpTotCredit + CType(txtStock.Text, Double), Decimal), True, , "Sub.Tot.")
                SL.cRptCaption2 = sRepName
                SL.ShowReport(Me.MdiParent, , True)
            End If
        Catch ex As Exception
            ' Any failure, including bad date or stock text, is shown in a message, and building
            ' this statement stops.
            MessageBox.Show(ex.Message, "Report Error while Generating Report ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Restores the default cursor whether or not the report succeeded.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
