' Builds a scratch MariaDB database holding one trading year through DeltaYearDb, then drives the
' report windows the way a user would. It sets their text boxes and private fields by reflection
' through the ReportYearDb helpers, runs their OK or show handlers, and reads the resulting
' SlReport grids, XtraReport pages or FlexGrids back as text. DeltaYearDb's constructor loads the
' schema and seed scripts and then inserts the year's postings. Some cases change or add postings
' before opening a window, and Dispose drops the database. Each case runs inside InGB, so dates
' typed day first parse correctly and the thread culture is put back afterwards. The expected
' figures all follow from the one set of postings inserted by the constructor.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The year of DELTA TRADERS as its entry windows leave it (company 1, 2026-2027): ALPHA FABRICS (7,
''' sundry debtors) and BETA MILLS (8, sundry creditors); purchase BM-101 from BETA 6000 (10 COTTON
''' SAREE at 400, 20 SILK DUPATTA at 100), sale 2 to ALPHA 2000 (5 COTTON SAREE), sale 4 to BETA 2500
''' (16 SILK DUPATTA), cash receipt from ALPHA 1500, cash payment to BETA 3000, journal Dr ALPHA / Cr
''' BETA 500. Closing stock at cost 2400, gross and net profit 900, ALPHA 1000 Dr, BETA 1000 Cr, CASH
''' 1500 Cr. table.sql and tabledata.sql on MariaDB 127.0.0.1:3310; dropped by Dispose.
''' </summary>
Friend NotInheritable Class DeltaYearDb
    Implements IDisposable

    ''' <summary>
    ''' The connection text names no database, so every statement names its own, either through USE
    ''' or through a database-qualified table name.
    ''' </summary>
    Public Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' The database name is fixed per case. Some cases build the same name again, which works
    ''' because the constructor drops any database of that name first.
    ''' </summary>
    Public ReadOnly Name As String

    Public Sub New(ByVal dbName As String)
        Name = dbName
        ' Dropping first lets a database left behind by an earlier run be rebuilt from scratch.
        Exec("DROP DATABASE IF EXISTS " & Name & "; CREATE DATABASE " & Name & ";")
        For Each f As String In {"table.sql", "tabledata.sql"}
            ' Each script is piped to the mysql command-line client, found through the PATH,
            ' against the same server and the new database; redirecting stdin passes the script
            ' text in without a temporary file.
            Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Name)
            psi.UseShellExecute = False
            psi.RedirectStandardInput = True
            psi.RedirectStandardError = True
            Using p As Process = Process.Start(psi)
                p.StandardInput.Write(IO.File.ReadAllText(ReportYearDb.DatabaseFile(f)))
                ' Closing stdin ends the client's input, so it runs the script and exits.
                p.StandardInput.Close()
                ' stderr is read to the end before WaitForExit, so a full error pipe cannot stall
                ' the client, and the text goes into the assertion message.
                Dim err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                Assert.True(p.ExitCode = 0, f & " does not load: " & err)
            End Using
        Next
        ' Inserts one company (id 1), two parties, two items, three bills and twelve ledger rows.
        ' The ledger rows come in pairs, one pair per voucher, with account and reference account
        ' swapped and the amount on the debit side of one row and the credit side of the other.
        ' Bill menutype 101 is the purchase and 201 the two sales, and the ledger uses 401, 301
        ' and 501 for the receipt of 1 June, the payment of 5 June and the journal of 10 June.
        Exec("USE " & Name & ";" &
             "INSERT INTO companymaster (trnasid,coname,coshtname,coayear,fromdt,todate,visible,decimals) VALUES (1,'DELTA TRADERS','DEL','2026-2027','2026-04-01','2027-03-31','1','2');" &
             "INSERT INTO accountmaster (trnasid,acname,accode,acgpname,acgptype,actype,actypegrpid,acflatno,cityname) VALUES " &
             "(7,'ALPHA FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,'12 RING ROAD','SURAT'),(8,'BETA MILLS','SC1','SUNDRY CREDITORS','BALANCE SHEET',3,10,'4 UDHNA ESTATE','SURAT');" &
             "INSERT INTO itemmaster (trnasid,itemname,gpname,itemrate,stock) VALUES (1,'COTTON SAREE','SAREE',400,1),(2,'SILK DUPATTA','DUPATTA',100,1);" &
             "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid) VALUES " &
             "(1,1,101,'2026-04-15','1','BM-101',8),(2,1,201,'2026-05-02','2','2',7),(3,1,201,'2026-05-10','4','4',8);" &
             "INSERT INTO btrans (trnasid,billtransid,itemcode,desc1,pcs,qty,pqty,sqty,rate,amount) VALUES " &
             "(1,1,1,'COTTON SAREE',10,10,10,0,400,4000),(2,1,2,'SILK DUPATTA',20,20,20,0,100,2000)," &
             "(3,2,1,'COTTON SAREE',5,5,0,5,400,2000),(4,3,2,'SILK DUPATTA',16,16,0,16,156.25,2500);" &
             "INSERT INTO garretra (trnasid,rectype,voucherno,billid,bill,companyid,acdate,postingdate,menutype,actrnasid,refactrnasid,dramount,cramount,clearingdate) VALUES " &
             "(1,1,'1',1,'BM-101',1,'2026-04-15','2026-04-15',101,2,8,6000,0,'1979-05-26'),(2,1,'1',1,'BM-101',1,'2026-04-15','2026-04-15',101,8,2,0,6000,'1979-05-26')," &
             "(3,1,'2',2,'2',1,'2026-05-02','2026-05-02',201,7,3,2000,0,'1979-05-26'),(4,1,'2',2,'2',1,'2026-05-02','2026-05-02',201,3,7,0,2000,'1979-05-26')," &
             "(5,1,'4',3,'4',1,'2026-05-10','2026-05-10',201,8,3,2500,0,'1979-05-26'),(6,1,'4',3,'4',1,'2026-05-10','2026-05-10',201,3,8,0,2500,'1979-05-26')," &
             "(7,1,'1',1,'',1,'2026-06-01','2026-06-01',401,1,7,1500,0,'1979-05-26'),(8,1,'1',1,'',1,'2026-06-01','2026-06-01',401,7,1,0,1500,'1979-05-26')," &
             "(9,1,'1',1,'',1,'2026-06-05','2026-06-05',301,8,1,3000,0,'1979-05-26'),(10,1,'1',1,'',1,'2026-06-05','2026-06-05',301,1,8,0,3000,'1979-05-26')," &
             "(11,1,'1',1,'',1,'2026-06-10','2026-06-10',501,7,8,500,0,'1979-05-26'),(12,1,'1',1,'',1,'2026-06-10','2026-06-10',501,8,7,0,500,'1979-05-26');")
    End Sub

    ''' <summary>
    ''' Opens a fresh connection for each call and runs the whole text as one command, so several
    ''' semicolon-separated statements can go in one call.
    ''' </summary>
    Public Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ServerText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The report windows (SlReport) a report opened in the MDI parent, in opening order.</summary>
    Public Shared Function Reports(ByVal parent As Form) As List(Of ReportDesignerIxvezo.SlReport)
        ' Only SlReport children count, in the order the MDI parent lists them; the balance sheet
        ' cases index this list as trading account, P&L account and balance sheet.
        Return parent.MdiChildren.OfType(Of ReportDesignerIxvezo.SlReport).ToList()
    End Function

    ''' <summary>The text of a report's column, row by row.</summary>
    Public Shared Function Column(ByVal rpt As ReportDesignerIxvezo.SlReport, ByVal cCol As String) As List(Of String)
        ' Cells are reached by column title through late binding on Object, and a Nothing value
        ' becomes an empty string, so callers can drop blank cells with <> "".
        Return rpt.oGrid.DataRows.Cast(Of Object).Select(Function(r) If(r.Cells(cCol).Value Is Nothing, "", r.Cells(cCol).Value.ToString)).ToList()
    End Function

    ''' <summary>The value in column cCol of the row whose column cKey reads cText (trimmed).</summary>
    Public Shared Function ValueBeside(ByVal rpt As ReportDesignerIxvezo.SlReport, ByVal cKey As String, ByVal cText As String, ByVal cCol As String) As Decimal
        Dim keys = Column(rpt, cKey)
        ' The first row whose trimmed key matches wins, so indented account names still match.
        Dim i As Integer = keys.FindIndex(Function(s) s.Trim = cText)
        ' On a miss, the assertion message lists every key in the column, showing what the report
        ' did write.
        Assert.True(i >= 0, cText & " is not in " & cKey & ": " & String.Join("|", keys))
        ' Val reads the leading number with a dot as the decimal point whatever the culture, so
        ' "1000.40" gives 1000.4 and an empty cell gives 0.
        Return CDec(Val(Column(rpt, cCol)(i)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' IF EXISTS keeps Dispose from failing when the database is already gone.
        Exec("DROP DATABASE IF EXISTS " & Name)
    End Sub
End Class

''' <summary>
''' The final reports of 046 (balance sheet, final accounts, ledgers) on DELTA TRADERS' year,
''' through the report windows' own code; each report opens as an SlReport in the MDI parent.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class FinalReportsTests

    ''' <summary>
    ''' Runs body with the thread culture set to en-GB, so dates typed as 31-03-2027 read day first,
    ''' and inside the scope returned by ReportYearDb.CloseDialogsSoon, which is disposed before the
    ''' culture is restored. The old culture is put back in Finally even when an assertion inside
    ''' body fails.
    ''' </summary>
    Private Shared Function InGB(ByVal body As Action) As Boolean
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            Using ReportYearDb.CloseDialogsSoon()
                body()
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
        Return True
    End Function

    <Fact>
    Public Sub BalanceSheet_CarriesTheNetProfitOfThePLAccount()
        ' Sales 4500 plus closing stock 2400, less purchases 6000, leaves a gross profit of 900;
        ' with no indirect income or expense, that is also the net profit.
        Using db As New DeltaYearDb("garretra_finals_bs")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmBalanceSheet(db.Name, 1, 1)
                         f.MdiParent = parent
                         CType(ReportYearDb.Member(f, "txtDate"), Control).Text = "31-03-2027"
                         CType(ReportYearDb.Member(f, "txtStock"), Control).Text = "2400"
                         ' The OK handler is expected to open three report windows, in order:
                         ' trading account, P&L account and balance sheet.
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim r = DeltaYearDb.Reports(parent)
                         Assert.Equal(3, r.Count)
                         ' The 900 shows three times: as the trading account's gross profit line,
                         ' then as the net profit carried down in the P&L account and again in the
                         ' balance sheet.
                         Assert.Equal(900D, DeltaYearDb.ValueBeside(r(0), "Name of Account", "Gross Profit to P/L A/C.", "Present Debit"))
                         Assert.Equal(900D, DeltaYearDb.ValueBeside(r(1), "Name of Account", "Net Profit C/D.", "Present Debit"))
                         Assert.Equal(900D, DeltaYearDb.ValueBeside(r(2), "Name of Account", "Net Profit C/D.", "Present Debit"))
                         ' Liabilities (BETA 1000 Cr, CASH 1500 Cr, the profit) against assets
                         ' (ALPHA 1000 Dr, the closing stock): the closing line reads 3400 on each side.
                         Assert.Equal(1000D, DeltaYearDb.ValueBeside(r(2), "Name of Account", "BETA MILLS", "Present Debit"))
                         ' Liabilities stand in the Present Debit column and assets in Balance
                         ' Credit, so ALPHA's debit balance reads under Balance Credit.
                         Assert.Equal(1000D, DeltaYearDb.ValueBeside(r(2), "Name of Account", "ALPHA FABRICS", "Balance Credit"))
                         ' The last non-empty cell of each side's column is that side's closing
                         ' total.
                         Assert.Equal({3400D, 3400D}, {CDec(Val(DeltaYearDb.Column(r(2), "Present Debit").Last(Function(s) s <> ""))), CDec(Val(DeltaYearDb.Column(r(2), "Balance Credit").Last(Function(s) s <> "")))})
                         f.Close()
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BalanceSheet_GroupSubtotalKeepsThePaise()
        Using db As New DeltaYearDb("garretra_finals_bsp")
            ' A journal of 0.40 Dr ALPHA / Cr BETA: ALPHA 1000.40 Dr alone in SUNDRY DEBTORS.
            DeltaYearDb.Exec("INSERT INTO " & db.Name & ".garretra (trnasid,rectype,voucherno,billid,bill,companyid,acdate,postingdate,menutype,actrnasid,refactrnasid,dramount,cramount,clearingdate) VALUES " &
                             "(13,1,'2',1,'',1,'2026-06-12','2026-06-12',501,7,8,0.40,0,'1979-05-26'),(14,1,'2',1,'',1,'2026-06-12','2026-06-12',501,8,7,0,0.40,'1979-05-26');")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmBalanceSheet(db.Name, 1, 1)
                         f.MdiParent = parent
                         CType(ReportYearDb.Member(f, "txtDate"), Control).Text = "31-03-2027"
                         CType(ReportYearDb.Member(f, "txtStock"), Control).Text = "2400"
                         ' The stock and date match the main balance sheet case, so the 0.40
                         ' journal is the only difference.
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim r = DeltaYearDb.Reports(parent)
                         ' The group's subtotal, the row under ALPHA's, reads its 1000.40.
                         Dim i As Integer = DeltaYearDb.Column(r(2), "Name of Account").FindIndex(Function(x) x.Trim = "ALPHA FABRICS")
                         Assert.Equal(1000.4D, DeltaYearDb.ValueBeside(r(2), "Name of Account", "ALPHA FABRICS", "Balance Credit"))
                         ' i + 1 is the subtotal row directly under ALPHA's line. Val would give
                         ' 1000 if the text lost its paise.
                         Assert.Equal(1000.4D, CDec(Val(DeltaYearDb.Column(r(2), "Balance Credit")(i + 1))))
                         f.Close()
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub BalanceSheet_WithAGrossLoss_CarriesTheLossThroughThePLAccountWithEqualTotals()
        Using db As New DeltaYearDb("garretra_finals_bsl")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmBalanceSheet(db.Name, 1, 1)
                         f.MdiParent = parent
                         CType(ReportYearDb.Member(f, "txtDate"), Control).Text = "31-03-2027"
                         ' No closing stock, so purchases of 6000 against sales of 4500 leave a
                         ' loss.
                         CType(ReportYearDb.Member(f, "txtStock"), Control).Text = "0"
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim r = DeltaYearDb.Reports(parent)
                         ' last reads a column's final non-empty cell, which is the closing total
                         ' of that side.
                         Dim last = Function(rpt As ReportDesignerIxvezo.SlReport, col As String) CDec(Val(DeltaYearDb.Column(rpt, col).Last(Function(x) x <> "")))
                         ' Purchases 6000 against sales 4500 and no stock: a gross loss of 1500 on the
                         ' credit side makes both sides 6000.
                         Assert.Equal(1500D, DeltaYearDb.ValueBeside(r(0), "Name of Account", "Gross Loss to P/L A/C.", "Balance Credit"))
                         Assert.Equal({6000D, 6000D}, {last(r(0), "Present Debit"), last(r(0), "Balance Credit")})
                         ' The P&L account takes the loss on its debit side and carries it down.
                         Assert.Equal(1500D, DeltaYearDb.ValueBeside(r(1), "Name of Account", "Gross Loss Trading A/c", "Present Debit"))
                         Assert.Equal(1500D, DeltaYearDb.ValueBeside(r(1), "Name of Account", "Net Loss C/D.", "Balance Credit"))
                         Assert.Equal({1500D, 1500D}, {last(r(1), "Present Debit"), last(r(1), "Balance Credit")})
                         ' BETA 1000 Cr and CASH 1500 Cr against ALPHA 1000 Dr and the net loss.
                         Assert.Equal(1500D, DeltaYearDb.ValueBeside(r(2), "Name of Account", "Net Loss C/D.", "Balance Credit"))
                         Assert.Equal({2500D, 2500D}, {last(r(2), "Present Debit"), last(r(2), "Balance Credit")})
                         f.Close()
                     End Using
                 End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Final Reports > Finalize Accounts with the closing stock typed, Load, and Preview on each of
    ''' the three statements: each page shows the statement's rows on two sides and its totals.
    ''' </summary>
    <Fact>
    Public Sub FinalizeAccounts_PreviewsTradingPLAndBalanceSheetOnTwoSides()
        Using db As New DeltaYearDb("garretra_finals_fz")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New GARRETRA.Accounts.xtraFinalize(db.Name, "TRADERS")
                         f.ShowMeNow(parent, 1, 2, "2026-2027")
                         CType(ReportYearDb.Member(f, "TXT_STOCK"), Control).Text = "2400"
                         ' Load fills the three statements from the ledger, using the closing
                         ' stock typed above.
                         CType(ReportYearDb.Member(f, "BTN_LOAD"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                         Dim pages As New List(Of List(Of String))
                         For i As Integer = 0 To 2
                             ' The statement's page of the data tab, Preview, then Back.
                             CType(ReportYearDb.Member(f, "TABCTRL_DATA"), DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex = i
                             CType(ReportYearDb.Member(f, "BTN_PRINT"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                             ' The preview controls are picked in the same order as the tab pages
                             ' (trading, P&L, balance sheet), and each holds its report in the
                             ' private _XtraReport member.
                             Dim rep = ReportYearDb.Member(ReportYearDb.Member(f, {"SASPRE_TRDAC", "SASPRE_PLAC", "SASPRE_BSHEET"}(i)), "_XtraReport")
                             Assert.NotNull(rep)
                             pages.Add(ReportLayoutsTests.PageText(CType(rep, DevExpress.XtraReports.UI.XtraReport)))
                             ' Returns to the main tab so the next round starts from the data
                             ' page, as a user pressing Back would.
                             CType(ReportYearDb.Member(f, "TABCTRL_MAIN"), DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex = 0
                         Next
                         ReportLayoutsTests.AssertRow(pages(0), "DELTA TRADERS", "TRADING ACCOUNT")
                         ' 6000 purchases + 900 gross profit = 6900 = 4500 sales + 2400 stock.
                         ReportLayoutsTests.AssertRow(pages(0), "PURCHASE ACCOUNTS", "PURCHASE A/C", "6000.00", "GROSS PROFIT", "GROSS PROFIT TO P & L ACCOUNT", "900.00")
                         ReportLayoutsTests.AssertRow(pages(0), "INVENTORIES", "CLOSING STOCK", "2400.00", "TOTAL", "6900.00", "TOTAL", "6900.00")
                         ReportLayoutsTests.AssertRow(pages(1), "NET PROFIT", "NET PROFIT", "900.00", "GROSS PROFIT", "GROSS PROFIT", "900.00", "TOTAL", "900.00", "TOTAL", "900.00")
                         ReportLayoutsTests.AssertRow(pages(2), "SUNDRY CREDITORS", "BETA MILLS", "1000.00")
                         ' ALPHA 1000 and stock 2400 make the 3400 of assets, equal to BETA 1000 +
                         ' CASH 1500 + profit 900.
                         ReportLayoutsTests.AssertRow(pages(2), "SUNDRY DEBTORS", "ALPHA FABRICS", "1000.00", "TOTAL", "3400.00", "TOTAL", "3400.00")
                         f.Close()
                     End Using
                 End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' A second PURCHASE ACCOUNTS group under its own schedule holds FREIGHT INWARD (100 paid in
    ''' cash): the trading account lists each purchase account once, so purchases 6100 and the
    ''' gross profit 800 balance sales 4500 and the stock 2400.
    ''' </summary>
    <Fact>
    Public Sub FinalizeAccounts_AGroupNameUnderTwoSchedules_ListsEachAccountOnce()
        Using db As New DeltaYearDb("garretra_finals_fzs")
            ' Group 20 is a second PURCHASE ACCOUNTS row with its own schedule. FREIGHT INWARD
            ' sits under it, and a payment of 100 (menutype 301) debits it against account 1.
            DeltaYearDb.Exec("INSERT INTO " & db.Name & ".acgroupmaster (trnasid,acgpname,acgptype,accd,`schedule`,`show`,showsumery) VALUES (20,'PURCHASE ACCOUNTS',1,'PF','15','1','1');" &
                             "INSERT INTO " & db.Name & ".accountmaster (trnasid,acname,accode,acgpname,acgptype,actype,actypegrpid) VALUES (21,'FREIGHT INWARD','FI1','PURCHASE ACCOUNTS','TRADING ACCOUNT',1,20);" &
                             "INSERT INTO " & db.Name & ".garretra (trnasid,rectype,voucherno,billid,bill,companyid,acdate,postingdate,menutype,actrnasid,refactrnasid,dramount,cramount,clearingdate) VALUES " &
                             "(13,1,'2',1,'',1,'2026-06-15','2026-06-15',301,21,1,100,0,'1979-05-26'),(14,1,'2',1,'',1,'2026-06-15','2026-06-15',301,1,21,0,100,'1979-05-26');")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New GARRETRA.Accounts.xtraFinalize(db.Name, "TRADERS")
                         f.ShowMeNow(parent, 1, 2, "2026-2027")
                         CType(ReportYearDb.Member(f, "TXT_STOCK"), Control).Text = "2400"
                         CType(ReportYearDb.Member(f, "BTN_LOAD"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                         CType(ReportYearDb.Member(f, "TABCTRL_DATA"), DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex = 0
                         CType(ReportYearDb.Member(f, "BTN_PRINT"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                         Dim rep = ReportYearDb.Member(ReportYearDb.Member(f, "SASPRE_TRDAC"), "_XtraReport")
                         Assert.NotNull(rep)
                         Dim page = ReportLayoutsTests.PageText(CType(rep, DevExpress.XtraReports.UI.XtraReport))
                         ' The account name must appear exactly once among the page's texts.
                         Assert.Equal(1, page.Where(Function(s) s = "FREIGHT INWARD").Count)
                         ' 6000 + 100 + the gross profit of 800 = 6900 = 4500 + 2400.
                         ReportLayoutsTests.AssertRow(page, "TOTAL", "6900.00", "TOTAL", "6900.00")
                         f.Close()
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub FinalAccounts_CarryTheGrossProfitIntoAPLAccountWithoutIndirectAccounts()
        Using db As New DeltaYearDb("garretra_finals_fa")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         ' This window takes the MDI parent in its constructor, so MdiParent is
                         ' not set here.
                         Dim f As New ReportDesignerIxvezo.frmBalanceSheetdouble(parent, db.Name, 1, 1)
                         CType(ReportYearDb.Member(f, "txtDate"), Control).Text = "31-03-2027"
                         CType(ReportYearDb.Member(f, "txtStock"), Control).Text = "2400"
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim r = DeltaYearDb.Reports(parent)
                         Assert.Equal(3, r.Count)
                         ' DESCRIPTION/AMOUNT and DESCRIPTIONS/AMOUNTS are the two sides of each
                         ' statement.
                         Assert.Equal(900D, DeltaYearDb.ValueBeside(r(0), "DESCRIPTION", "Gross Profit to P/L A/C.", "AMOUNT"))
                         ' No indirect income or expense: the P&L account is the gross profit alone.
                         Assert.Equal(900D, DeltaYearDb.ValueBeside(r(1), "DESCRIPTIONS", "Gross Profit", "AMOUNTS"))
                         Assert.Equal(900D, DeltaYearDb.ValueBeside(r(1), "DESCRIPTION", "Net Profit", "AMOUNT"))
                         ' The balance sheet writes this line as "Net Pofit", and it is matched
                         ' exactly as written.
                         Assert.Equal(900D, DeltaYearDb.ValueBeside(r(2), "DESCRIPTION", "Net Pofit", "AMOUNT"))
                         ' Both side totals are 3400: ALPHA 1000 + stock 2400 against BETA 1000 +
                         ' CASH 1500 + profit 900.
                         Assert.Equal({3400D, 3400D}, {CDec(Val(DeltaYearDb.Column(r(2), "AMOUNT").Last(Function(x) x <> ""))), CDec(Val(DeltaYearDb.Column(r(2), "AMOUNTS").Last(Function(x) x <> "")))})
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub FinalAccounts_WithMoreCreditThanDebitAccounts_CountTheStockAndTheGrossProfitOnce()
        Using db As New DeltaYearDb("garretra_finals_fa2")
            ' A purchase return of 300 from BETA and 100 interest received in cash: more
            ' credit-balance accounts than debit-balance ones in the trading and the P&L account.
            DeltaYearDb.Exec("INSERT INTO " & db.Name & ".accountmaster (trnasid,acname,accode,acgpname,acgptype,actype,actypegrpid) VALUES (20,'INTEREST RECEIVED','II1','INDIRECT INCOMES','PROFIT & LOSS',2,5);" &
                             "INSERT INTO " & db.Name & ".garretra (trnasid,rectype,voucherno,billid,bill,companyid,acdate,postingdate,menutype,actrnasid,refactrnasid,dramount,cramount,clearingdate) VALUES " &
                             "(13,1,'1',4,'PR-1',1,'2026-06-20','2026-06-20',601,8,5,300,0,'1979-05-26'),(14,1,'1',4,'PR-1',1,'2026-06-20','2026-06-20',601,5,8,0,300,'1979-05-26')," &
                             "(15,1,'2',1,'',1,'2026-06-25','2026-06-25',401,1,20,100,0,'1979-05-26'),(16,1,'2',1,'',1,'2026-06-25','2026-06-25',401,20,1,0,100,'1979-05-26');")
            ' In the postings above, the return (menutype 601) debits BETA and credits account 5,
            ' and the interest (menutype 401) debits account 1 and credits the new indirect income
            ' account 20.
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmBalanceSheetdouble(parent, db.Name, 1, 1)
                         CType(ReportYearDb.Member(f, "txtDate"), Control).Text = "31-03-2027"
                         CType(ReportYearDb.Member(f, "txtStock"), Control).Text = "2400"
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim r = DeltaYearDb.Reports(parent)
                         ' Sales 4500, the return 300 and the stock 2400 against purchases 6000; the
                         ' gross profit and the interest make the net profit.
                         Assert.Equal(1200D, DeltaYearDb.ValueBeside(r(0), "DESCRIPTION", "Gross Profit to P/L A/C.", "AMOUNT"))
                         ' 4500 + 300 + 2400 − 6000 = 1200 gross, and 1200 + 100 interest = 1300
                         ' net.
                         Assert.Equal(1300D, DeltaYearDb.ValueBeside(r(1), "DESCRIPTION", "Net Profit", "AMOUNT"))
                     End Using
                 End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' The 15-day ageing report of ALPHA FABRICS (1000 Dr) to 17 June: the 500 debited on 10 June
    ''' lies in the last 15 days, the 1500 received on 1 June in the next window and the rest of the
    ''' 2000 sale of 2 May in 45 to 60 days.
    ''' </summary>
    <Fact>
    Public Sub AgeingReport15Days_PutsTheRestOfTheBalanceInTheWindowOfItsDebit()
        Using db As New DeltaYearDb("garretra_finals_ag")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmAgening15Rpt(db.Name)
                         f.LoadMe(parent, 1, 0, "2026-2027", 2)
                         CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-04-2026"
                         CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "17-06-2026"
                         ' strAccount is set directly to the value the account picker would leave:
                         ' account 7, ALPHA FABRICS, in parentheses.
                         ReportYearDb.SetField(f, "strAccount", "( 7 )")
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim rpt = DeltaYearDb.Reports(parent).Single
                         ' ALPHA's 1000 Dr splits into 500 from the 10 June journal (7 days old)
                         ' and 500 left of the 2 May sale (46 days old); both windows in between
                         ' read 0.
                         Assert.Equal({500D, 0D, 0D, 500D}, {"15 Days", "15 to 30", "30 to 45", "45 to 60"}.Select(Function(c) DeltaYearDb.ValueBeside(rpt, "Party", "ALPHA FABRICS", c)).ToArray())
                     End Using
                 End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' The all-company ageing report to a day past DELTA TRADERS' year end, with next year's
    ''' database there: it reads each year's ledger and shows ALPHA FABRICS' 1000 Dr.
    ''' </summary>
    <Fact>
    Public Sub AgeingReportAllCompanies_PastTheYearEndWithNextYearThere_ShowsTheBalance()
        ' Two year databases whose names follow the year pairs, both dropped when the Using ends;
        ' nextDb is built with the same postings as db.
        Using db As New DeltaYearDb("garretra20302031"), nextDb As New DeltaYearDb("garretra20312032")
            ' Adds a sasopt row for 2030-2031 and company 1 in the shared defaultsas database; the
            ' Finally removes it even when an assertion fails.
            DeltaYearDb.Exec("INSERT INTO defaultsas.sasopt (ac_year, co_id, id) VALUES ('2030-2031', 1, 203031);")
            Try
                InGB(Sub()
                         Using parent As New Form With {.IsMdiContainer = True}
                             parent.Show()
                             Dim f As New ReportDesignerIxvezo.frmAgeningRptAllComp180Days(db.Name)
                             f.LoadMe(parent, 1, 0, "2026-2027", 2)
                             CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-04-2026"
                             ' The to-date lies ten days past the year's 31 March end.
                             CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "10-04-2027"
                             ReportYearDb.SetField(f, "strAccount", "( 7 )")
                             ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                             Dim rpt = DeltaYearDb.Reports(parent).Single
                             ' Even though nextDb holds the same postings, the balance reads 1000,
                             ' not 2000.
                             Assert.Equal(1000D, DeltaYearDb.ValueBeside(rpt, "Party", "ALPHA FABRICS", "Balance"))
                         End Using
                     End Sub)
            Finally
                DeltaYearDb.Exec("DELETE FROM defaultsas.sasopt WHERE id = 203031 AND ac_year = '2030-2031';")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The 180-day ageing reports of ALPHA FABRICS (1000 Dr) to 30 June, days 15, 30, 40, 50 and
    ''' 90: the journal 500 between 15 and 30 days is below 30, and of the 2000 sale of 2 May the
    ''' 500 left of the balance is above 30, on the party row and on the totals row.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AgeingReport180Days_PutsTheRestOfTheOlderDebitsAboveDay2(ByVal bAllCompanies As Boolean)
        ' Reuses the database name of the all-companies case. The shared xUnit collection keeps
        ' the two from running at the same time.
        Using db As New DeltaYearDb("garretra20302031")
            DeltaYearDb.Exec("INSERT INTO defaultsas.sasopt (ac_year, co_id, id) VALUES ('2030-2031', 1, 203031);")
            Try
                InGB(Sub()
                         Using parent As New Form With {.IsMdiContainer = True}
                             parent.Show()
                             ' f is typed as Form for both windows, so LoadMe is reached through
                             ' reflection.
                             Dim f As Form = If(bAllCompanies, CType(New ReportDesignerIxvezo.frmAgeningRptAllComp180Days(db.Name), Form), New ReportDesignerIxvezo.frmAgeningRpt180Days(db.Name))
                             f.GetType.GetMethod("LoadMe").Invoke(f, New Object() {parent, 1, 0, "2026-2027", 2})
                             CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-04-2026"
                             CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "30-06-2026"
                             ' Days 1, 3, 4 and 5 are typed; day 2 keeps the window's own value.
                             CType(ReportYearDb.Member(f, "TXT_DAY1"), Control).Text = "15"
                             CType(ReportYearDb.Member(f, "TXT_DAY3"), Control).Text = "40"
                             CType(ReportYearDb.Member(f, "TXT_DAY4"), Control).Text = "50"
                             CType(ReportYearDb.Member(f, "TXT_DAY5"), Control).Text = "90"
                             ReportYearDb.SetField(f, "strAccount", "( 7 )")
                             ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                             Dim rpt = DeltaYearDb.Reports(parent).Single
                             ' Below 30 holds the 500 journal of 10 June (20 days old), and Above
                             ' 30 holds the 500 left of the 2 May sale (59 days old). With one
                             ' party, the Total. row carries the same 500.
                             Assert.Equal({500D, 500D, 500D}, {"Below 30", "Above 30"}.Select(Function(c) DeltaYearDb.ValueBeside(rpt, "Party", "ALPHA FABRICS", c)).Concat({DeltaYearDb.ValueBeside(rpt, "Party", "Total.", "Above 30")}).ToArray())
                         End Using
                     End Sub)
            Finally
                DeltaYearDb.Exec("DELETE FROM defaultsas.sasopt WHERE id = 203031 AND ac_year = '2030-2031';")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Opens a ledger window of 046 for ALPHA FABRICS over the year as the menu does, presses OK
    ''' and returns the report it shows.
    ''' </summary>
    Private Shared Function LedgerOfAlpha(ByVal parent As Form, ByVal f As Form) As ReportDesignerIxvezo.SlReport
        ' LoadMe is invoked by reflection because the ledger windows arrive here as plain Form.
        f.GetType.GetMethod("LoadMe").Invoke(f, New Object() {parent, 1, 0, "2026-2027", 2})
        CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-04-2026"
        CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "31-03-2027"
        ' Account 7, ALPHA FABRICS, is set straight into the field the account picker fills.
        ReportYearDb.SetField(f, "strAccount", "( 7 )")
        ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
        Dim r = DeltaYearDb.Reports(parent)
        ' Exactly one report window must open.
        Assert.Equal(1, r.Count)
        Return r(0)
    End Function

    <Fact>
    Public Sub ConfirmationLedger_ShowsWithTheLetterFormatANewYearShips()
        Using db As New DeltaYearDb("garretra_finals_cl")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim rpt = LedgerOfAlpha(parent, New ReportDesignerIxvezo.frmConfirmationLedger(db.Name))
                         ' cRptCaption2 carries the report title this window writes.
                         Assert.Equal("Confirmation Ledger Report", rpt.cRptCaption2)
                         ' Sale 2000 and journal 500 debited, receipt 1500 credited: 1000 Dr.
                         Assert.Contains("1000", DeltaYearDb.Column(rpt, "Balance").Select(Function(x) Val(x).ToString))
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ConfirmationLedger_ShowsAnEntryWithoutAClearingDate()
        Using db As New DeltaYearDb("garretra_finals_cln")
            ' ALPHA's receipt without a clearing date, as the DOS entries import writes it.
            DeltaYearDb.Exec("UPDATE " & db.Name & ".garretra SET clearingdate = NULL WHERE trnasid = 8;")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         ' Row 8 is ALPHA's credit side of the 1500 receipt. The 1000 balance
                         ' shows that the row still counts with a NULL clearing date.
                         Dim rpt = LedgerOfAlpha(parent, New ReportDesignerIxvezo.frmConfirmationLedger(db.Name))
                         ' Val(x).ToString turns "1000.00" into "1000", so the check compares the
                         ' number and not its format.
                         Assert.Contains("1000", DeltaYearDb.Column(rpt, "Balance").Select(Function(x) Val(x).ToString))
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleSidedLedger_ShowsWithTheLetterFormatANewYearShips()
        Using db As New DeltaYearDb("garretra_finals_dl")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim rpt = LedgerOfAlpha(parent, New ReportDesignerIxvezo.frmDoubleSidedLedger(db.Name))
                         ' cRptCaption2 carries this window's own title.
                         Assert.Equal("Confirmation Double Sided Ledger Report", rpt.cRptCaption2)
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleSidedLedger_OfTwoAccounts_CarriesDownEachAccountsOwnBalance()
        Using db As New DeltaYearDb("garretra_finals_dl2")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmDoubleSidedLedger(db.Name)
                         f.LoadMe(parent, 1, 0, "2026-2027", 2)
                         CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-04-2026"
                         CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "31-03-2027"
                         ' Both parties, 7 and 8, go into one window.
                         ReportYearDb.SetField(f, "strAccount", "( 7,8 )")
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim rpt = DeltaYearDb.Reports(parent).Single
                         Dim accounts = DeltaYearDb.Column(rpt, "Account")
                         Dim debits = DeltaYearDb.Column(rpt, "Debit")
                         Dim credits = DeltaYearDb.Column(rpt, "Credit")
                         ' Each party's lines stand together, under its own name and address.
                         Assert.Equal({"ALPHA FABRICS [12 RING ROAD  SURAT]", "BETA MILLS [4 UDHNA ESTATE  SURAT]"}, accounts.Where(Function(a) a <> "").Distinct().ToArray())
                         ' The non-empty account cells are already in sorted order, which shows
                         ' that each party's rows stand together.
                         Assert.Equal(accounts.Where(Function(a) a <> "").OrderBy(Function(a) a).ToArray(), accounts.Where(Function(a) a <> "").ToArray())
                         ' cd gives a party's last row, its carried-down line.
                         Dim cd = Function(a As String) Enumerable.Range(0, accounts.Count).Last(Function(i) accounts(i).StartsWith(a))
                         ' ALPHA: 2500 debited, 1500 credited, 1000 carried down on the credit side;
                         ' BETA: 5500 against 6500, 1000 carried down on the debit side.
                         Assert.Equal({0.0, 1000.0}, {Val(debits(cd("ALPHA"))), Val(credits(cd("ALPHA")))})
                         Assert.Equal({1000.0, 0.0}, {Val(debits(cd("BETA"))), Val(credits(cd("BETA")))})
                         ' BETA's 2500 sale and 3000 payment make the 5500 that must stand among
                         ' its debit cells.
                         Assert.Contains(5500.0, Enumerable.Range(0, accounts.Count).Where(Function(i) accounts(i).StartsWith("BETA")).Select(Function(i) Val(debits(i))))
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub FanalizeDoubleSidedLedger_CarriesACreditOpening_AndSetsEachDebitBesideACredit()
        Using db As New DeltaYearDb("garretra_finals_fdl")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmFanalizeDoubleSidedLedger(db.Name)
                         f.LoadMe(parent, 1, 0, "2026-2027", 2)
                         CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-05-2026"
                         CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "31-03-2027"
                         ReportYearDb.SetField(f, "strAccount", "( 7,8 )")
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim rpt = DeltaYearDb.Reports(parent).Single
                         ' Val writes each amount without decimals and an empty cell as 0, so a
                         ' blank line reads "0||0" and is dropped.
                         Dim lines = Enumerable.Range(0, DeltaYearDb.Column(rpt, "Debit").Count).Select(Function(i) Val(DeltaYearDb.Column(rpt, "Debit")(i)) & "|" & DeltaYearDb.Column(rpt, "RefAccounts")(i) & "|" & Val(DeltaYearDb.Column(rpt, "Credit")(i))).Where(Function(l) l <> "0||0").ToList()
                         ' BETA's purchase of 6000 before May is its credit opening. Each side runs
                         ' down from the top of its account: ALPHA's sale 2000 beside its receipt
                         ' 1500, BETA's sale 2500 beside the opening and the payment 3000 beside
                         ' the journal 500.
                         Assert.Equal({"2000|To,CASH|1500", "500||0", "2500|Opening|6000", "3000|To,ALPHA FABRICS|500"}, lines.ToArray())
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CumulativeLedger_KeepsEachAccountInOneBlock()
        Using db As New DeltaYearDb("garretra_finals_cu")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmCumulativeLedger(db.Name)
                         f.LoadMe(parent, 1, 0, "2026-2027", 2)
                         CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-04-2026"
                         CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "31-03-2027"
                         ReportYearDb.SetField(f, "strAccount", "( 7,8 )")
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim rpt = DeltaYearDb.Reports(parent).Single
                         Dim refs = DeltaYearDb.Column(rpt, "RefAccount")
                         Dim accounts = DeltaYearDb.Column(rpt, "Account")
                         Dim balances = DeltaYearDb.Column(rpt, "Balance")
                         ' Total rows are the ones whose RefAccount reads "Account Total".
                         Dim totals = Enumerable.Range(0, refs.Count).Where(Function(i) refs(i) = "Account Total").ToList()
                         ' One total per party: ALPHA 2500 Dr - 1500 Cr, BETA 5500 Dr - 6500 Cr.
                         Assert.Equal({"ALPHA FABRICS", "BETA MILLS"}, totals.Select(Function(i) accounts(i)).ToArray())
                         ' A credit balance is written as a negative, so BETA reads −1000.
                         Assert.Equal({1000.0, -1000.0}, totals.Select(Function(i) Val(balances(i))).ToArray())
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub InterestReport_WritesEachInterestRoundedToThePaisa()
        Using db As New DeltaYearDb("garretra_finals_ir")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim rpt = LedgerOfAlpha(parent, New ReportDesignerIxvezo.frmInterestRpts(db.Name))
                         ' Sale 2 of 2000 at 1 % for the 30 days to the receipt: 1.6438... written as 1.64.
                         Dim interest = DeltaYearDb.Column(rpt, "Int.Amt")
                         ' The interest is read from the row of voucher 2, the sale.
                         Assert.Equal("1.64", interest(DeltaYearDb.Column(rpt, "VouchNo").IndexOf("2")))
                         ' Every non-empty interest cell must equal itself rounded to two
                         ' decimals.
                         Assert.All(interest.Where(Function(x) x <> ""), Sub(x) Assert.Equal(Math.Round(CDec(x), 2), CDec(x)))
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub InterestReport_WithTheDrCrSplit_ChargesTheRateOnce()
        Using db As New DeltaYearDb("garretra_finals_ir2")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmInterestRpts(db.Name)
                         f.LoadMe(parent, 1, 0, "2026-2027", 2)
                         CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-04-2026"
                         CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "31-03-2027"
                         ' The Dr/Cr tick is the only difference from the plain interest ledger
                         ' run, so the window is opened by hand to set it.
                         CType(ReportYearDb.Member(f, "chkCrDr"), CheckBox).Checked = True
                         ReportYearDb.SetField(f, "strAccount", "( 7 )")
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim rpt = DeltaYearDb.Reports(parent).Single
                         ' Sale 2's interest of 1.64 at 1 % already carries the rate: its Dr.Int is
                         ' the same 1.64.
                         Dim row As Integer = DeltaYearDb.Column(rpt, "VouchNo").IndexOf("2")
                         Assert.Equal("1.64", DeltaYearDb.Column(rpt, "Int.Amt")(row))
                         ' CDec parses the cell under en-GB, set by InGB.
                         Assert.Equal(1.64D, CDec(DeltaYearDb.Column(rpt, "Dr.Int")(row)))
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LedgerItem_WithAnOpeningStock_ListsEachItemsLinesInDateOrder()
        Using db As New DeltaYearDb("garretra_finals_li")
            ' COTTON SAREE's opening stock of 4 pieces.
            DeltaYearDb.Exec("INSERT INTO " & db.Name & ".itemopeningmst (trnasid,itemid,oppieces,opmeters,companyid) VALUES (1,1,'4',4,1);")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         ' Unlike the other ledger windows, this one gets its parent and year
                         ' through the constructor, and its LoadMe takes no arguments.
                         Dim f As New ReportDesignerIxvezo.frmLedgerItem(db.Name, "2026-2027", "1", parent, 2)
                         f.LoadMe()
                         CType(ReportYearDb.Member(f, "txtFrom"), Control).Text = "01-04-2026"
                         CType(ReportYearDb.Member(f, "txtTo"), Control).Text = "31-03-2027"
                         ' Button1_Click is this window's show button.
                         ReportYearDb.Run(f, "Button1_Click", Nothing, EventArgs.Empty)
                         Dim rpt = DeltaYearDb.Reports(parent).Single
                         Dim items = DeltaYearDb.Column(rpt, "ItemName")
                         Dim dates = DeltaYearDb.Column(rpt, "Date")
                         Dim refs = DeltaYearDb.Column(rpt, "Refrence")
                         ' These are the indexes of COTTON SAREE's rows, in report order.
                         Dim saree = Enumerable.Range(0, items.Count).Where(Function(i) items(i) = "COTTON SAREE").ToList()
                         ' The opening first, then the purchase of 15 April before the sale of 2 May.
                         Assert.Equal("Opening", refs(saree(0)).Trim)
                         ' Blank date cells, such as the opening line's, are dropped before
                         ' comparing, leaving exactly the two dated lines.
                         Assert.Equal({"15-04-2026", "02-05-2026"}, saree.Select(Function(i) dates(i)).Where(Function(d) d <> "").ToArray())
                         ' The grand total row is written under ItemName.
                         Assert.Contains("Grand Total", items)
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub MonthlyReport_OfAPeriodWithSalesOnly_ShowsTheMonthsSales()
        Using db As New DeltaYearDb("garretra_finals_mr")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         Dim f As New ReportDesignerIxvezo.frmMonthlyReport(db.Name, 1, "2026-2027", 2)
                         f.MdiParent = parent
                         ' MdiParent is set before LoadMe, so the report opens inside parent.
                         f.LoadMe()
                         ' From May the purchase account has no entries; only the sales account nets.
                         CType(ReportYearDb.Member(f, "txtFromDate"), Control).Text = "01-05-2026"
                         CType(ReportYearDb.Member(f, "txtToDate"), Control).Text = "31-03-2027"
                         ReportYearDb.Run(f, "btnOk_Click", Nothing, EventArgs.Empty)
                         Dim rpt = DeltaYearDb.Reports(parent).Single
                         ' Sale 2 of 2000 and sale 4 of 2500, both in May, make 4500.
                         Assert.Equal(4500D, DeltaYearDb.ValueBeside(rpt, "Months", "05 May", "SalesTot"))
                     End Using
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub FinalLedger_HeadsEachPartyWithItsName_AndMarksEachRunningBalanceDrOrCr()
        Using db As New DeltaYearDb("garretra_finals_fl")
            ' BETA's sale 4 (2500, a debit) before its purchase: its first balance is 2500 Dr,
            ' though BETA closes 1000 Cr.
            DeltaYearDb.Exec("UPDATE " & db.Name & ".garretra SET acdate='2026-04-10', postingdate='2026-04-10' WHERE trnasid IN (5,6);")
            ' Layout files go to a temporary folder set through _LayOutPath, which also receives
            ' the exported text.
            Dim layouts As String = IO.Path.Combine(IO.Path.GetTempPath(), "finals_fledger")
            IO.Directory.CreateDirectory(layouts)
            InGB(Sub()
                     Using f As New GARRETRA.Reports.Xtra.frmFinalLedger(db.Name)
                         ReportYearDb.SetField(f, "_CompanyID", 1)
                         ReportYearDb.SetField(f, "_LayOutPath", layouts)
                         ' This window takes its dates with slashes, still read day first under
                         ' en-GB.
                         CType(ReportYearDb.Member(f, "txtFrom"), Control).Text = "01/04/2026"
                         CType(ReportYearDb.Member(f, "txtTo"), Control).Text = "31/03/2027"
                         CType(ReportYearDb.Member(f, "cmbCompany"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                         ' 9 and 10 are the actypegrpid values of ALPHA and BETA in accountmaster.
                         CType(ReportYearDb.Member(f, "cmbGroups"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "9,10"
                         CType(ReportYearDb.Member(f, "cmbParties"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                         ' ReadData builds the report without a parent window, and the report is
                         ' then exported to plain text so it can be searched.
                         ReportYearDb.Run(f, "ReadData")
                         Dim txt As String = IO.Path.Combine(layouts, "fledger.txt")
                         CType(ReportYearDb.Member(f, "_finalLedger"), DevExpress.XtraReports.UI.XtraReport).ExportToText(txt)
                         Dim page As String = IO.File.ReadAllText(txt)
                         Assert.Contains("ALPHA FABRICS", page)
                         Assert.Contains("BETA MILLS", page)
                         ' Parties are headed by name, not by their id 7.
                         Assert.DoesNotContain("Party 7", page)
                         Assert.Contains("2500.00 Dr", page)
                         ' BETA reads 2500 Dr after the moved sale, then 2500 − 6000 = 3500 Cr
                         ' after the 15 April purchase.
                         Assert.Contains("3500.00 Cr", page)
                     End Using
                 End Sub)
            ' The folder is removed with everything in it.
            IO.Directory.Delete(layouts, True)
        End Using
    End Sub

    ''' <summary>
    ''' Final Reports > Check List, Item Register and Item Ledger, opened as the menu opens them and
    ''' shown month by month over the year: the report interface (095 Settings) heads each month and
    ''' writes each transaction's rows, so the grid lists the bills (and the check list the postings).
    ''' </summary>
    <Theory>
    <InlineData(0, "ALPHA FABRICS")>
    <InlineData(1, "BM-101")>
    <InlineData(2, "BM-101")>
    Public Sub Register_ListsTheTransactionsOfTheYear(ByVal nWindow As Integer, ByVal cExpected As String)
        Using db As New DeltaYearDb("garretra_finals_rg")
            InGB(Sub()
                     Using parent As New Form With {.IsMdiContainer = True}
                         parent.Show()
                         ' nWindow picks the check list, the item register or the item ledger.
                         Dim windows() As Type = {GetType(GARRETRA.Reports.chcklistform), GetType(GARRETRA.Reports.Products.itemregierfrm), GetType(GARRETRA.Reports.Products.itemledgrform)}
                         ' Each window is built from its database name alone.
                         Dim f As Form = CType(Activator.CreateInstance(windows(nWindow), db.Name), Form)
                         ' The overload taking a Form and two Integers is chosen by its parameter
                         ' types.
                         f.GetType.GetMethod("ShowMeNow", New Type() {GetType(Form), GetType(Integer), GetType(Integer)}).Invoke(f, New Object() {parent, 1, 2})
                         CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2026"
                         CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2027"
                         ' Both grouping boxes are set to NONE and the period split to Month.
                         CType(ReportYearDb.Member(f, "cmb_gp1"), Control).Text = "NONE"
                         CType(ReportYearDb.Member(f, "cmb_gp2"), Control).Text = "NONE"
                         CType(ReportYearDb.Member(f, "cmb_account"), Control).Text = "Month"
                         ReportYearDb.Run(f, "btn_show_Click", Nothing, EventArgs.Empty)
                         Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(ReportYearDb.Member(f, "flx"), C1.Win.C1FlexGrid.C1FlexGrid)
                         Dim cells As New List(Of String)
                         ' Every cell's display text, headers included, goes into one list.
                         For r As Integer = 0 To g.Rows.Count - 1
                             For c As Integer = 0 To g.Cols.Count - 1
                                 cells.Add(g.GetDataDisplay(r, c))
                             Next
                         Next
                         ' The check list shows the party, and the item windows show the purchase
                         ' bill.
                         Assert.Contains(cExpected, cells)
                         ' Each month of the year's entries heads its group.
                         Assert.Contains("APRIL", cells)
                         f.Close()
                     End Using
                 End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Final Reports > Item Ledger shown over the year without grouping: every bill line is written
    ''' with its balance (inward less outward), the group totals under them, and no box comes up.
    ''' </summary>
    <Fact>
    Public Sub ItemLedger_WritesEveryLineWithItsBalance_WithoutABox()
        Using db As New DeltaYearDb("garretra_finals_il")
            Dim boxes As New List(Of String)
            InGB(Sub()
                     ' The timer, disposed with the parent, closes every modal window it finds
                     ' every 100 ms and keeps its caption.
                     Using parent As New Form With {.IsMdiContainer = True}, t As New System.Windows.Forms.Timer With {.Interval = 100}
                         AddHandler t.Tick, Sub()
                                                For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                                    boxes.Add(m.Text)
                                                    m.Close()
                                                Next
                                            End Sub
                         t.Start()
                         parent.Show()
                         Dim f As New GARRETRA.Reports.Products.itemledgrform(db.Name)
                         f.ShowMeNow(parent, 1, 2)
                         CType(ReportYearDb.Member(f, "txt_frm_dt"), Control).Text = "01/04/2026"
                         CType(ReportYearDb.Member(f, "txt_to_dt"), Control).Text = "31/03/2027"
                         CType(ReportYearDb.Member(f, "cmb_gp1"), Control).Text = "NONE"
                         CType(ReportYearDb.Member(f, "cmb_gp2"), Control).Text = "NONE"
                         CType(ReportYearDb.Member(f, "cmb_account"), Control).Text = "Month"
                         ReportYearDb.Run(f, "btn_show_Click", Nothing, EventArgs.Empty)
                         Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(ReportYearDb.Member(f, "flx"), C1.Win.C1FlexGrid.C1FlexGrid)
                         ' Columns are found by name; Single requires exactly one BALANCE column
                         ' and one BILL column.
                         Dim balance As Integer = Enumerable.Range(0, g.Cols.Count).Single(Function(c) g.Cols(c).Name = "BALANCE")
                         Dim voucher As Integer = Enumerable.Range(0, g.Cols.Count).Single(Function(c) g.Cols(c).Name = "BILL")
                         ' Each row becomes "bill balance", for example "BM-101 10.00".
                         Dim lines = Enumerable.Range(0, g.Rows.Count).Select(Function(r) g.GetDataDisplay(r, voucher) & " " & g.GetDataDisplay(r, balance)).ToList()
                         ' The purchase of 10 and 20 pieces, sale 2 of 5 and sale 4 of 16.
                         For Each line As String In {"BM-101 10.00", "BM-101 20.00", "2 -5.00", "4 -16.00"}
                             Assert.Contains(line, lines)
                         Next
                         f.Close()
                     End Using
                 End Sub)
            ' Any captured caption fails the case and is listed in the message.
            Assert.True(boxes.Count = 0, String.Join(" | ", boxes))
        End Using
    End Sub

End Class
