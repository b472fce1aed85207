' Loads a scratch year once per test class from a table dump and a scenario of vouchers, then
' opens each report window over it with no layout file, drives it through its private controls and
' buttons, and checks the report's page texts with AssertRow. The helpers here are shared with the
' other report layout tests: InYear runs a check under the en-GB culture inside a shown MDI
' parent, Btn and ReportYearDb.Member reach a window's private controls and report by name, and
' PageText flattens every page's bricks into one list in print order. Tests that need a different
' year build their own database in a Using block.
Imports System.Globalization
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports Xunit

''' <summary>
''' A year of SIGMA TRADERS (2026-27) with the vouchers of a new user: ALPHA FABRICS buys bill 1
''' (2000), BETA MILLS buys bill 3 (2500) and sells BM-101 (6000, two takas), a cash receipt of 1500
''' from ALPHA, a bank payment of 3000 to BETA (cheque 501, not cleared) and a journal debiting ALPHA
''' and crediting BETA 500; besides, two logged actions, a cutting voucher, a design and two agency
''' ledger lines of ALPHA.
''' </summary>
Public NotInheritable Class ReportLayoutsDb
    Implements IDisposable

    ''' <summary>
    ''' The scenario year every test of the class reads; windows are constructed with its name.
    ''' </summary>
    Friend ReadOnly Db As New P88YearDb("rl_layouts_test")

    Public Sub New()
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db.Name) With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p As Process = Process.Start(psi)
            ' The dump is piped in whole and the input closed, so the client runs every statement
            ' and exits before WaitForExit returns and the scenario is applied.
            p.StandardInput.Write(IO.File.ReadAllText(ReportYearDb.DatabaseFile("tabledata.sql")))
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        Db.Exec(Scenario)
    End Sub

    ''' <summary>
    ''' One batch, also run by ReportLayouts082Db before its own statements. In garretra each
    ''' voucher is two rows, a debit on one account and the same credit on the other, so the day
    ''' book, register and trial balance each total 15500 a side: 2000 + 6000 + 2500 + 1500 + 3000 +
    ''' 500. Account ids used: 1 cash, 2 purchase, 3 sales, 4 bank, 7 the debtor, 8 the mill; cheque
    ''' 501 stands only on the bank payment's pair.
    ''' </summary>
    Friend Const Scenario As String =
        "UPDATE companymaster SET coname='SIGMA TRADERS',coshtname='SIG',fromdt='2026-04-01',todate='2027-03-31',cityname='SURAT' WHERE trnasid=1;" &
        "INSERT INTO accountmaster (trnasid,acname,accode,acgpname,acgptype,actype,actypegrpid,cityname,acflatno,acstreetrd) VALUES " &
        "(7,'ALPHA FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,'SURAT','12 RING ROAD','TEXTILE MARKET'),(8,'BETA MILLS','SC1','SUNDRY CREDITORS','BALANCE SHEET',3,10,'MUMBAI','4 MILL LANE','PAREL');" &
        "INSERT INTO itemmaster (trnasid,itemname,gpname,stock,itemrate,per) VALUES (1,'COTTON','FABRIC',1,100,'MTR'),(2,'SILK','FABRIC',1,250,'MTR');" &
        "INSERT INTO billmaster (trnasid,coid,companyid,menutype,mnuactransid,billdate,voucherno,bill,actrnasid,netamount,taxble_amt,tot_pcs,tot_qty,upd) VALUES " &
        "(1,1,1,201,3,'2026-05-02',1,'1',7,2000,2000,2,20,'0'),(2,1,1,201,3,'2026-06-10',3,'3',8,2500,2500,1,10,'0'),(3,1,1,101,2,'2026-05-20',1,'BM-101',8,6000,6000,4,40,'0');" &
        "INSERT INTO btrans (trnasid,billtransid,srno,itemcode,desc1,companyid,menu_type,billdt,party_id,pcs,qty,spcs,sqty,ppcs,pqty,rate,amount) VALUES " &
        "(1,1,1,1,'COTTON',1,201,'2026-05-02',7,2,20,2,20,0,0,100,2000),(2,2,1,2,'SILK',1,201,'2026-06-10',8,1,10,1,10,0,0,250,2500)," &
        "(3,3,1,1,'COTTON',1,101,'2026-05-20',8,4,40,0,0,4,40,150,6000);" &
        "INSERT INTO recdtrn (trnasid,transdate,voucherno,mnutype,mnuactransid,coid,companyid,actransid,amount,upd) VALUES " &
        "(1,'2026-07-01','1','401',1,1,1,7,1500,'0'),(2,'2026-07-05','1','302',4,1,1,8,3000,'0');" &
        "INSERT INTO recdtrn_trans (trnasid,slipid,srno,menutype,billid,cramount,dramount,typeid) VALUES ('1','1',1,401,0,1500,0,0),('2','2',1,302,0,0,3000,0);" &
        "INSERT INTO journaltrn (trnasid,transdate,companyid,voucherno,mnutype) VALUES (1,'2026-08-01','1','1',501);" &
        "INSERT INTO journaltrn_trans (trnasid,mastertransid,srno,mainacid,partyacid,debit,amount) VALUES (1,1,1,7,8,'1',500);" &
        "INSERT INTO garretra (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,billid,dramount,cramount,voucherno,bill,rectype,chequeno,clearingdate) VALUES " &
        "(1,'2026-05-02',7,3,1,201,1,2000,0,'1','1',1,'','1979-05-26'),(2,'2026-05-02',3,7,1,201,1,0,2000,'1','1',1,'','1979-05-26')," &
        "(3,'2026-05-20',2,8,1,101,3,6000,0,'1','BM-101',1,'','1979-05-26'),(4,'2026-05-20',8,2,1,101,3,0,6000,'1','BM-101',1,'','1979-05-26')," &
        "(5,'2026-06-10',8,3,1,201,2,2500,0,'3','3',1,'','1979-05-26'),(6,'2026-06-10',3,8,1,201,2,0,2500,'3','3',1,'','1979-05-26')," &
        "(7,'2026-07-01',1,7,1,401,0,1500,0,'1','',1,'','1979-05-26'),(8,'2026-07-01',7,1,1,401,0,0,1500,'1','',1,'','1979-05-26')," &
        "(9,'2026-07-05',8,4,1,302,0,3000,0,'1','',1,'501','1979-05-26'),(10,'2026-07-05',4,8,1,302,0,0,3000,'1','',1,'501','1979-05-26')," &
        "(11,'2026-08-01',7,8,1,501,0,500,0,'1','',1,'','1979-05-26'),(12,'2026-08-01',8,7,1,501,0,0,500,'1','',1,'','1979-05-26');" &
        "INSERT INTO logs (trnasid,actiondt,actdttime,userid,username,pcname,coid,coname,parentmenu,menutype,menuname,actiontype,docdt,reason) VALUES " &
        "(1,'2026/05/02','02/05/2026 10:15:00 AM',1,'ADMIN','PC1',1,'SIGMA TRADERS','Sales',201,'SALES','ADD','2026/05/02','ADD OF DOCUMENT ID 1'),(2,'2026/07/01','01/07/2026 11:00:00 AM',1,'ADMIN','PC1',1,'SIGMA TRADERS','Receipts',401,'CASH RECEIPT','ADD','2026/07/01','ADD OF DOCUMENT ID 1');" &
        "INSERT INTO takas (trnasid,trtype,takarow,billid,itemcode,takano,pcs,qty,rate) VALUES (1,'GPUR','000000000003.001',3,1,101,2,22,150),(2,'GPUR','000000000003.002',3,1,102,2,18,150);" &
        "INSERT INTO cutting (trnasid,vhno,dates,lotno,design,itmid,partyid,coid,qty,pcs) VALUES (1,'4','2026-06-15','L-7','D-101',1,7,1,40,12);" &
        "INSERT INTO cutting_trans (trnasid,bilid,srno,dqty,qty,pcs,mshort,shrt_per) VALUES (1,1,1,22,21,6,1,4.55),(2,1,2,18,17.5,6,0.5,2.78);" &
        "INSERT INTO designmaster (trnasid,design,description,qualityid,rate,stock) VALUES (1,'D-101','FLORAL',1,120,15);" &
        "INSERT INTO garretra_agency (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,billid,dramount,cramount,voucherno,bill,tallied) VALUES " &
        "(1,'2026-05-02',7,8,1,100201,1,2000,0,'1','A-1','0'),(2,'2026-07-01',7,8,1,100401,0,0,1500,'2','','0');"

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The windows' pooled connections to the scratch year go with it.
        MySql.Data.MySqlClient.MySqlConnection.ClearAllPools()
        Db.Dispose()
    End Sub
End Class

''' <summary>
''' The built-in layouts of the report windows (GARRETRA.Printer.ReportBands): each window's own
''' preview with no layout file chosen shows the company, the rows of the vouchers and their totals.
''' </summary>
<Collection("ReportLayouts")>
Public Class ReportLayoutsTests
    Implements IClassFixture(Of ReportLayoutsDb)

    ''' <summary>
    ''' Each test constructs its windows with the fixture database's name.
    ''' </summary>
    Private ReadOnly _Name As String

    Public Sub New(ByVal fixture As ReportLayoutsDb)
        _Name = fixture.Db.Name
    End Sub

    ''' <summary>The texts on the pages of a report, in order.</summary>
    Friend Shared Function PageText(ByVal rep As XtraReport) As List(Of String)
        ' Pages are taken in order and, within each, their bricks in order, so a report row
        ' becomes neighbouring texts in the list that AssertRow can look for.
        Return rep.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
    End Function

    ''' <summary>
    ''' en-GB formats dates day first, as every expected text is written; the thread's old culture
    ''' is put back in Finally even when the check fails.
    ''' </summary>
    Friend Shared Sub InYear(ByVal check As Action(Of Form))
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            ' The parent and the timer are disposed together when the check returns, so no window
            ' or timer outlives the test.
            Using parent As New Form With {.IsMdiContainer = True}, boxes As System.Windows.Forms.Timer = ReportYearDb.CloseDialogsSoon()
                parent.Show()
                check(parent)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    ''' <summary>
    ''' CType throws when the named member is not a SimpleButton, so a renamed control fails the
    ''' test at once.
    ''' </summary>
    Friend Shared Function Btn(ByVal w As Object, ByVal name As String) As SimpleButton
        Return CType(ReportYearDb.Member(w, name), SimpleButton)
    End Function

    ''' <summary>Asserts that the cells stand one after the other on the page, as a row of the report.</summary>
    Friend Shared Sub AssertRow(ByVal page As List(Of String), ParamArray cells As String())
        ' Tries every start i where all cells still fit; with page {"A","B","C"} and cells
        ' {"B","C"}, i runs 0 to 1 and matches at 1. Cells longer than the page give no start and
        ' fall through to the failure.
        For i As Integer = 0 To page.Count - cells.Length
            ' All stops at the first k whose text differs, and a match returns before any later
            ' start is tried.
            If Enumerable.Range(0, cells.Length).All(Function(k) page(i + k) = cells(k)) Then Return
        Next
        ' The failure lists the whole page, so the message shows where the row's texts actually
        ' stood.
        Assert.True(False, "Row " & String.Join(" | ", cells) & " not on the page: " & String.Join(" | ", page))
    End Sub

    ''' <summary>The page of a report window of 090 (Reports menu, "New Report") after Preview [F5].</summary>
    Private Function Preview090(ByVal parent As Form, ByVal w As GARRETRA.Printing.xtraReportWindow, Optional ByVal accounts As String = "") As List(Of String)
        ' CMB_ACCOUNT takes account ids joined by commas, such as "7,8"; the report lives inside
        ' the window's SASPREVIEW member and is read out before the window closes.
        w.xShow(parent, 1, 1, "-3", "", "")
        CType(ReportYearDb.Member(w, "CMB_ACCOUNT"), CheckedComboBoxEdit).SetEditValue(accounts)
        Btn(w, "BTN_PREVIEW").PerformClick()
        Dim rep As XtraReport = CType(ReportYearDb.Member(ReportYearDb.Member(w, "SASPREVIEW"), "_XtraReport"), XtraReport)
        w.Close()
        Return PageText(rep)
    End Function

    <Fact>
    Public Sub LedgerWithTransactions_NewReport_PreviewsEachAccountsLinesAndRunningBalance_UnderTheCompanyAndPeriod()
        ' The debtor's running balance: 2000 Dr, less the 1500 received gives 500, plus the 500
        ' journal gives 1000. Its TOTAL line, 2500 and 1500, is followed by the mill's name, whose
        ' block totals 5500 debit (2500 + 3000) and 6500 credit (6000 + 500).
        InYear(Sub(parent)
                   Dim page As List(Of String) = Preview090(parent, New GARRETRA.Printing.xtraLdgrTrans(_Name), "7,8")
                   Assert.Equal({"SIGMA TRADERS", "LEDGER WITH TRANSACTIONS", "01/04/2026 to 31/03/2027", "TRDATE", "VOUCHERNO", "PARTICULAR", "REMARKS", "DRAMT", "CRAMT", "BALANCE", "ALPHA FABRICS"}, page.Take(11).ToArray())
                   AssertRow(page, "02/05/2026", "1", "SALES A/C", "", "2000.00", "0.00", "2000.00")
                   AssertRow(page, "01/07/2026", "1", "CASH", "", "0.00", "1500.00", "500.00")
                   AssertRow(page, "01/08/2026", "1", "BETA MILLS", "", "500.00", "0.00", "1000.00")
                   AssertRow(page, "TOTAL", "", "", "", "2500.00", "1500.00", "", "BETA MILLS")
                   AssertRow(page, "TOTAL", "", "", "", "5500.00", "6500.00", "")
               End Sub)
    End Sub

    <Fact>
    Public Sub DayBookAndTodaysBalance_NewReport_PreviewTheVouchersWithEqualTotals_AndTheAccountsUnderTheirOwnGroups()
        ' Both sides of every voucher make the day book 15500 each way; today's balance totals the
        ' closing balances, Dr 1000 + 1500 + 6000 = 8500 against Cr 1000 + 3000 + 4500 = 8500.
        InYear(Sub(parent)
                   Dim page As List(Of String) = Preview090(parent, New GARRETRA.Printing.xtraDataInspection(_Name))
                   AssertRow(page, "20/05/2026", "1", "PURCHASE", "PURCHASE A/C", "BETA MILLS", "", "6000.00", "0.00")
                   AssertRow(page, "TOTAL", "", "", "", "", "", "15500.00", "15500.00")
                   page = Preview090(parent, New GARRETRA.Printing.xtraToDaysBalance(_Name))
                   AssertRow(page, "ALPHA FABRICS", "SUNDRY DEBTORS", "SURAT", "1000.00", "0.00")
                   AssertRow(page, "BETA MILLS", "SUNDRY CREDITORS", "MUMBAI", "0.00", "1000.00")
                   AssertRow(page, "TOTAL", "", "", "8500.00", "8500.00")
               End Sub)
    End Sub

    <Fact>
    Public Sub TrialBalance_WithoutLayout_PreviewsTheBalances_AndItsExportWritesThem()
        InYear(Sub(parent)
                   IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "TrialBal"))
                   Dim w As New GARRETRA.Printing.xtraTrialBal(_Name)
                   w.xShow(parent, 1, 1)
                   Btn(w, "btnPreview").PerformClick()
                   Dim rep As XtraReport = CType(ReportYearDb.Member(w, "_xtraTrialBalRepo"), XtraReport)
                   Dim page As List(Of String) = PageText(rep)
                   AssertRow(page, "SIGMA TRADERS", "SURAT GUJARAT", "01/04/2026 to 31/03/2027", "TRIAL BALANCE")
                   ' The debtor's row: opening 0, debit 2500 (sale 2000 plus journal 500), credit
                   ' 1500, closing 1000 on the debit side.
                   AssertRow(page, "ALPHA FABRICS", "SUNDRY DEBTORS", "SURAT", "0.00", "2500.00", "1500.00", "1000.00", "0.00")
                   AssertRow(page, "TOTAL", "", "", "0.00", "15500.00", "15500.00", "8500.00", "8500.00")
                   Dim file As String = IO.Path.GetTempFileName()
                   ' The export goes to a temporary file that is read and deleted, and the window
                   ' closes only after it, the report being exported while its window is still
                   ' open.
                   rep.ExportToCsv(file)
                   Assert.Contains("8500.00", IO.File.ReadAllText(file))
                   IO.File.Delete(file)
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub PaymentAndInvoiceRegisters_NewReport_PreviewEachBillWithItsAmountAndTheTotal()
        InYear(Sub(parent)
                   ' Both windows' folders under Reports exist before either window opens.
                   For Each d As String In {"PAYMTREG", "INVREG"}
                       IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", d))
                   Next
                   Dim pay As New GARRETRA.Printing.xtraPaymntReg(_Name)
                   pay.xShow(parent, 1, -2, "", "", 1)
                   Btn(pay, "btnShow").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(pay, "_xtraPaymntRegrepo"), XtraReport))
                   pay.Close()
                   AssertRow(page, "PAYMENT REGISTER", "01/04/2026 to 31/03/2027")
                   AssertRow(page, "02/05/2026", "1", "1", "SALES", "ALPHA FABRICS", "2000.00", "0.00", "2000.00")
                   AssertRow(page, "20/05/2026", "1", "BM-101", "PURCHASE", "BETA MILLS", "6000.00", "0.00", "6000.00")
                   AssertRow(page, "10/06/2026", "3", "3", "SALES", "BETA MILLS", "2500.00", "0.00", "2500.00")
                   ' The payment register's total adds the three bills: 2000 + 6000 + 2500 =
                   ' 10500.
                   AssertRow(page, "TOTAL", "", "", "", "", "10500.00", "0.00", "10500.00")
                   Dim inv As New GARRETRA.Printing.xtraInvoiceReg(_Name)
                   inv.xShow(parent, 1, -18, "", "", 1, "TRADERS")
                   Btn(inv, "btnShow").PerformClick()
                   ' The invoice window's report is read from the member named _xtraPaymntRegrepo,
                   ' the same name as the payment register's.
                   page = PageText(CType(ReportYearDb.Member(inv, "_xtraPaymntRegrepo"), XtraReport))
                   inv.Close()
                   AssertRow(page, "INVOICE REGISTER", "01/04/2026 to 31/03/2027")
                   AssertRow(page, "10/06/2026", "3", "3", "SALES", "BETA MILLS", "2500.00", "0.00", "2500.00")
               End Sub)
    End Sub

    <Fact>
    Public Sub RegisterOfAccounts_WithoutLayout_PreviewsBothSidesOfEachVoucher_WithEqualTotals()
        InYear(Sub(parent)
                   IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "REGISTER"))
                   Dim w As New GARRETRA.Printing.xtraRegister(_Name)
                   w.xShow(parent, 1, -1, "", "", 1)
                   Btn(w, "btnPreview").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(w, "_xtraRegisterRepo"), XtraReport))
                   w.Close()
                   AssertRow(page, "05/07/2026", "BANK PAYMENT", "1", "", "BANK A/C", "BETA MILLS", "3000.00", "0.00")
                   AssertRow(page, "TOTAL", "", "", "", "", "", "15500.00", "15500.00")
               End Sub)
    End Sub

    <Fact>
    Public Sub PartyPendingList_SalesAndPurchaseTicked_PreviewsTheUnpaidBills()
        InYear(Sub(parent)
                   Dim w As New GARRETRA.Printing.xtraPartyPendlst(_Name)
                   w.xShow(parent, 1, -6, IO.Path.GetTempPath(), "", 1, "TRADERS", False, "20262027")
                   ' "2,3" are the ids of the purchase and sales accounts, so the bills under both
                   ' are listed; their unpaid amounts total 10500.
                   CType(ReportYearDb.Member(w, "cmbchkAccount"), CheckedComboBoxEdit).SetEditValue("2,3")
                   Btn(w, "btnShow").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(w, "_xrep_pendlst"), XtraReport))
                   w.Close()
                   AssertRow(page, "02/05/2026", "SALES", "1", "ALPHA FABRICS")
                   AssertRow(page, "2000.00", "0.00", "2000.00", "20/05/2026", "PURCHASE", "BM-101", "BETA MILLS")
                   AssertRow(page, "TOTAL", "", "", "", "", "", "10500.00", "0.00", "10500.00")
               End Sub)
    End Sub

    <Fact>
    Public Sub EnvelopPrinting_WithoutLayout_PreviewsEachAccountsAddress()
        InYear(Sub(parent)
                   Dim w As New GARRETRA.Printing.xtraEnvlopPrint(_Name)
                   w.xShow(parent, 1, "TRADERS")
                   Btn(w, "btnPreview").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(w, "_xtraEnveloprepo"), XtraReport))
                   w.Close()
                   ' The street lines and the city are joined into one text, the city after two
                   ' spaces.
                   AssertRow(page, "ALPHA FABRICS", "12 RING ROAD TEXTILE MARKET  SURAT")
                   AssertRow(page, "BETA MILLS", "4 MILL LANE PAREL  MUMBAI")
               End Sub)
    End Sub

    <Fact>
    Public Sub ProductReports_WithoutLayout_PreviewTheItemsQuantitiesAndTheirTotals()
        InYear(Sub(parent)
                   For Each d As String In {"FINDITEM", "PROSTOK"}
                       IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", d))
                   Next
                   Dim dir As String = IO.Path.GetTempPath()
                   Dim detail As New GARRETRA.Printing.xtraProStockDetail(_Name)
                   detail.xShow(parent, 1, -12, dir, "", 1)
                   Btn(detail, "btnPreview").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(detail, "_xtraProReports"), XtraReport))
                   detail.Close()
                   ' Stock on quantity, the first choice, unless the user picks pieces.
                   AssertRow(page, "COTTON", " ", " ", "0.00", "40.00", "20.00", "20.00", "6000.00", "2000.00")
                   AssertRow(page, "TOTAL", "", "", "0.00", "40.00", "30.00", "10.00", "6000.00", "4500.00")

                   Dim stock As New GARRETRA.Printing.xtraProStock(_Name)
                   stock.xShow(parent, 1, -17, dir, "", 1)
                   Btn(stock, "btnPreview").PerformClick()
                   page = PageText(CType(ReportYearDb.Member(stock, "_xtraStokrep"), XtraReport))
                   stock.Close()
                   AssertRow(page, "PRODUCT STOCK")
                   AssertRow(page, "SILK", "FABRIC")

                   Dim ledger As New GARRETRA.Printing.xtraProLedger(_Name)
                   ledger.xShow(parent, 1, -14, dir, "", 1)
                   Btn(ledger, "btnPreview").PerformClick()
                   page = PageText(CType(ReportYearDb.Member(ledger, "_xtraStockingrepo"), XtraReport))
                   ledger.Close()
                   ' The purchase line of COTTON, 4 pcs and 40 mtrs in; the ledger's total line
                   ' shows 2 pcs and 20 mtrs going out against them.
                   AssertRow(page, "20/05/2026", "1", "BM-101", "BETA MILLS", "4.00", "0.00", "40.00", "0.00")
                   AssertRow(page, "TOTAL", "", "", "", "4.00", "2.00", "40.00", "20.00")

                   Dim bills As New GARRETRA.Printing.xtraProRegbills(_Name, "TRADERS")
                   bills.xShow(parent, 1, -15, dir, "", 1)
                   Btn(bills, "btnPreview").PerformClick()
                   page = PageText(CType(ReportYearDb.Member(bills, "_xtraFindItemrepo"), XtraReport))
                   bills.Close()
                   AssertRow(page, "02/05/2026", "1", "1", "ALPHA FABRICS", "COTTON")
               End Sub)
    End Sub

    ''' <summary>
    ''' Inventory Reports > Product Ledger, "New Report", over DELTA TRADERS' year, whose bills take
    ''' the two items turn by turn (the purchase of both, then a sale of each): each item is one
    ''' block with all its lines and its totals.
    ''' </summary>
    <Fact>
    Public Sub ProductLedger_NewReport_KeepsEachItemInOneBlock()
        Using db As New DeltaYearDb("rl_proledger_test")
            ' The company and the pieces in and out of each line, as the bill windows save them.
            DeltaYearDb.Exec("UPDATE " & db.Name & ".btrans b INNER JOIN " & db.Name & ".billmaster m ON (m.trnasid = b.billtransid) " &
                             "SET b.companyid = m.coid, b.ppcs = IF(m.menutype = 101, b.pcs, 0), b.spcs = IF(m.menutype = 201, b.pcs, 0);")
            InYear(Sub(parent)
                       Dim ledger As New GARRETRA.Printing.xtraProLedger(db.Name)
                       ledger.xShow(parent, 1, -14, IO.Path.GetTempPath(), "", 1)
                       Btn(ledger, "btnPreview").PerformClick()
                       Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(ledger, "_xtraStockingrepo"), XtraReport))
                       ledger.Close()
                       ' Each item's name appearing once means its lines are not split into two
                       ' blocks; the long row then checks one item's purchase and sale lines and
                       ' its own total, 10 in and 5 out, standing together.
                       Assert.Equal(1, page.Where(Function(t) t = "COTTON SAREE").Count)
                       Assert.Equal(1, page.Where(Function(t) t = "SILK DUPATTA").Count)
                       AssertRow(page, "COTTON SAREE", "15/04/2026", "1", "BM-101", "BETA MILLS", "10.00", "0.00", "10.00", "0.00",
                                 "02/05/2026", "2", "2", "ALPHA FABRICS", "0.00", "5.00", "0.00", "5.00", "TOTAL", "", "", "", "10.00", "5.00", "10.00", "5.00")
                       ' The closing total over both items: 20 in and 16 out.
                       AssertRow(page, "TOTAL", "", "", "", "20.00", "16.00", "20.00", "16.00")
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AccountMasterListAndBankReconciliation_WithoutLayout_PreviewTheAccountsAndTheUnclearedCheque()
        InYear(Sub(parent)
                   For Each d As String In {"acmstlst", "bankrecon"}
                       IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", d))
                   Next
                   Dim list As New GARRETRA.Printing.xtraMasterList(_Name)
                   list.xShow(parent, 1, "TRADERS")
                   Btn(list, "btnPreview").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(list, "_xtraMasterListrepo"), XtraReport))
                   list.Close()
                   AssertRow(page, "ACCOUNT MASTER LIST")
                   ' The bank account's credit of 3000 is the payment; the list's total line
                   ' balances at 7500 a side.
                   AssertRow(page, "BANK A/C", "BANK ACCOUNTS", "", "", "", "0.00", "3000.00")
                   AssertRow(page, "TOTAL", "", "", "", "", "7500.00", "7500.00")

                   Dim recon As New GARRETRA.Printing.xtraReconciliation(_Name)
                   recon.xShow(parent, 1, 1, 0, "", "", "", "")
                   Dim bank As ComboBoxEdit = CType(ReportYearDb.Member(recon, "cmbbnkac"), ComboBoxEdit)
                   ' FindIndex returns -1 when no item starts with "BANK A/C", leaving the combo
                   ' with nothing selected.
                   bank.SelectedIndex = bank.Properties.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString.StartsWith("BANK A/C"))
                   Btn(recon, "btnPreview").PerformClick()
                   page = PageText(CType(ReportYearDb.Member(recon, "_xtraReconciliationrepo"), XtraReport))
                   recon.Close()
                   ' The 3000 paid out makes the book balance -3000; all of it is the uncleared
                   ' cheque, so the bank balance reads -3000 - (-3000) = 0.
                   AssertRow(page, "BANK A/C [BA1]", "01/04/2026 to 31/03/2027", "BALANCE AS PER BOOK -3000.00", "NOT CLEARED -3000.00", "BALANCE AS PER BANK 0.00")
                   AssertRow(page, "05/07/2026", "501", "BETA MILLS", "", "0.00", "3000.00", "-3000.00")
               End Sub)
    End Sub

    <Fact>
    Public Sub UserLog_PreviewThroughPrinter_ListsTheLoggedActions()
        InYear(Sub(parent)
                   Dim w As New GARRETRA.Printing.XtraLogReport(_Name)
                   w.XShowMe(parent, 1, 1, "20262027")
                   ' The period is set on both date edits directly, covering the whole scenario
                   ' year.
                   CType(ReportYearDb.Member(w, "TxtFromDate"), DateEdit).EditValue = #4/1/2026#
                   CType(ReportYearDb.Member(w, "TxtToDate"), DateEdit).EditValue = #3/31/2027#
                   Btn(w, "BTN_PREVIEW").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(ReportYearDb.Member(w, "SASPREVIEW"), "_XtraReport"), XtraReport))
                   w.Close()
                   AssertRow(page, "SIGMA TRADERS", "SURAT GUJARAT", "01/04/2026 to 31/03/2027", "USER ACTION LOG REPORT")
                   ' The second logged action, the cash receipt's entry, printed as a row with
                   ' each logged field in its column.
                   AssertRow(page, "2026/07/01", "01/07/2026 11:00:00 AM", "1", "ADMIN", "PC1", "1", "SIGMA TRADERS", "Receipts", "401", "CASH RECEIPT", "ADD")
               End Sub)
    End Sub

    <Fact>
    Public Sub FinalLedgerAndConfirmation_WithoutLayout_PreviewEachPartysLinesUnderItsName_WithItsTotals()
        InYear(Sub(parent)
                   For Each d As String In {"FLedger", "ConfrmAc"}
                       IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", d))
                   Next
                   Dim w As New GARRETRA.Reports.Xtra.frmFinalLedger(_Name)
                   w.XtraShow(parent, 1, 1)
                   ' 9 and 10 are the actypegrpid values of the debtor and the mill, so both
                   ' parties' ledgers are printed.
                   CType(ReportYearDb.Member(w, "cmbGroups"), CheckedComboBoxEdit).SetEditValue("9,10")
                   Btn(w, "btnShow").PerformClick()
                   Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(w, "_finalLedger"), XtraReport))
                   w.Close()
                   AssertRow(page, "SIGMA TRADERS", "SURAT GUJARAT", "FINAL LEDGER")
                   AssertRow(page, "ALPHA FABRICS", "12 RING ROAD TEXTILE MARKET", "02/05/2026", "1", "1", "SALES A/C", "2000.00", "0.00", "2000.00 Dr")
                   AssertRow(page, "01/08/2026", "1", "", "BETA MILLS", "500.00", "0.00", "1000.00 Dr", "TOTAL", "2500.00", "1500.00", "1000.00", "Dr")

                   Dim c As New GARRETRA.Reports.Xtra.frmCofirmac(_Name)
                   c.XtraShow(parent, 1, 1)
                   CType(ReportYearDb.Member(c, "cmbGroups"), CheckedComboBoxEdit).SetEditValue("10")
                   Btn(c, "btnShow").PerformClick()
                   page = PageText(CType(ReportYearDb.Member(c, "_confledger"), XtraReport))
                   c.Close()
                   AssertRow(page, "CONFIRMATION OF ACCOUNT")
                   ' Only group 10, the mill, is confirmed: its 5500 debit and 6500 credit leave
                   ' 1000 Cr, followed by the confirmation text and the company's signature line.
                   AssertRow(page, "TOTAL", "5500.00", "6500.00", "1000.00", "Cr", "Kindly confirm the balance shown above as per your books of account.", "For SIGMA TRADERS")
               End Sub)
    End Sub

    <Fact>
    Public Sub AgencyLedger_WithoutLayout_PreviewsThePartysLedgerLines()
        InYear(Sub(parent)
                   Dim w As New GARRETRA.Agency.xtraLedger(_Name)
                   ' Account 7's agency ledger over the whole year; btnLoad is pressed before
                   ' btnPreview.
                   w.xShow(parent, 1, -1000, IO.Path.Combine(IO.Path.GetTempPath(), "rl_agledger"), "", 1, "20262027", 7, "1", "01/04/2026", "31/03/2027")
                   Btn(w, "btnLoad").PerformClick()
                   Btn(w, "btnPreview").PerformClick()
                   Dim rep As XtraReport = CType(ReportYearDb.Member(w, "_xtraLedgerrepo"), XtraReport)
                   Dim page As List(Of String) = PageText(rep)
                   AssertRow(page, "SIGMA TRADERS", "SURAT GUJARAT", "GENERAL LEDGER")
                   AssertRow(page, "ALPHA FABRICS [SD1]", "02/05/2026", "1", "A-1", "BETA MILLS", "2000.00", "0.00", "2000.00")
                   ' The agency lines run 2000 debit, then 1500 credit, leaving 500; the TOTAL
                   ' line follows at once with 2000 and 1500.
                   AssertRow(page, "01/07/2026", "2", "", "BETA MILLS", "0.00", "1500.00", "500.00", "TOTAL", "", "", "", "2000.00", "1500.00")
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub TakaRegister_NewReport_PreviewsTheTakasOfThePurchase_WithTheirMetres()
        InYear(Sub(parent)
                   IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "TAKAREG"))
                   Dim w As New GARRETRA.Printing.xtraTakaReg(_Name)
                   w.xShow(parent, 1, -5, "", "", 1)
                   Btn(w, "btnShow").PerformClick()
                   Dim rep As XtraReport = CType(ReportYearDb.Member(w, "_xtraTakaRegrepo"), XtraReport)
                   Dim page As List(Of String) = PageText(rep)
                   AssertRow(page, "TAKA REGISTER", "01/04/2026 to 31/03/2027")
                   ' The second taka of the purchase, 2 pcs and 18 mtrs; with the first one's 22
                   ' mtrs, the total line reads 4 pcs and 40 mtrs.
                   AssertRow(page, "20/05/2026", "BM-101", "PURCHASE", "BETA MILLS", "COTTON", "102", "2.00", "18.00", "18.00")
                   AssertRow(page, "TOTAL", "", "", "", "", "", "4.00", "40.00", "40.00")
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub CuttingVoucher_PrintedWithoutLayout_PreviewsItsCuttingLinesAndTotals()
        InYear(Sub(parent)
                   IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "CUTNGVHER"))
                   Using conn As New MySql.Data.MySqlClient.MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & _Name)
                       conn.Open()
                       ' The preview form is given an empty layout and printer name and preview
                       ' on, and TransactionID 1 is the scenario's cutting voucher; Print must
                       ' return True before its report is read.
                       Dim preview As New GARRETRA.Printing.frmPreview("")
                       preview.ReportLayout = ""
                       preview.PrinterName = ""
                       preview.PrintPreview = True
                       preview.TransactionID = 1
                       Assert.True(preview.Print(parent, GARRETRA.Common.Enumerations.PRINTMODEL.CUTTING, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, conn))
                       Dim page As List(Of String) = PageText(CType(ReportYearDb.Member(preview, "_xtraCUTTINGVHER"), XtraReport))
                       preview.Close()
                       AssertRow(page, "SIGMA TRADERS", "CUTTING VOUCHER NO. 4 DT. 15/06/2026", "LOT NO. L-7", "ITEM : COTTON", "DESIGN : D-101", "PARTY : ALPHA FABRICS")
                       AssertRow(page, "2", "18.00", "17.50", "6.00")
                       ' Totals of the two cutting lines: 22 + 18 = 40, 21 + 17.5 = 38.5, 6 + 6 =
                       ' 12 pcs and 1 + 0.5 = 1.5 short.
                       AssertRow(page, "TOTAL", "40.00", "38.50", "12.00", "0.00", "0.00", "1.50")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ProductStock_OnWeight_OpensWithOpeningStockLessEarlierOutward_AndSplitsThePeriod()
        ' 5 kg opening stock and a 2 kg sale before May, then a 4 kg purchase and a 1 kg
        ' sale, grouped by item.
        Using db As New P88YearDb("rl_prostock_weight")
            ' Btrans row 1, with menu_type -100 and billtransid -1, is the 5 kg opening stock; the
            ' others are one sale before the from date, then one purchase and one sale after it.
            db.Exec("INSERT INTO menumaster (trnasid,menudesc,menutype,trans_type) VALUES (1,'PURCHASE',101,'INWARD'),(2,'SALES',201,'OUTWARD');" &
                    "INSERT INTO itemmaster (trnasid,itemname,stock) VALUES (1,'WOOL',1);" &
                    "INSERT INTO btrans (trnasid,billtransid,itemcode,companyid,menu_type,billdt,weight) VALUES " &
                    "('1',-1,1,1,-100,'2024/03/31',5),('2',1,1,1,201,'2024/04/10',2),('3',2,1,1,101,'2024/05/10',4),('4',3,1,1,201,'2024/05/20',1);")
            InYear(Sub(parent)
                       Dim stock As New GARRETRA.Printing.xtraProStock(db.Name)
                       stock.xShow(parent, 1, -17, IO.Path.GetTempPath(), "", 1)
                       CType(ReportYearDb.Member(stock, "mskFromDt"), BaseEdit).EditValue = New Date(2024, 5, 1)
                       ' The from date splits the rows into before and within the period; the
                       ' third choice of rbStkOn makes the stock count weight.
                       CType(ReportYearDb.Member(stock, "rbStkOn"), RadioGroup).SelectedIndex = 2
                       ' WriteStockTable is invoked by name with False and its table checked
                       ' directly, without reading a page.
                       Dim t As DataTable = CType(ReportYearDb.Run(stock, "WriteStockTable", False), DataTable)
                       stock.Close()
                       ' Opening 5 less the 2 sold before the from date is 3; 4 came in and 1 went
                       ' out, so the balance is 3 + 4 - 1 = 6.
                       Assert.Equal({3.0, 4.0, 1.0, 6.0}, {"OPENING", "INWARD", "OUTWARD", "BALANCE"}.Select(Function(c) CDbl(t.Rows(0)(c))).ToArray())
                   End Sub)
        End Using
    End Sub

End Class
