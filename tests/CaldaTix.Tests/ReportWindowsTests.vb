' Checks that each report window builds the right rows from a seeded year database, and that the
' windows show, preview and remember their filters correctly. ReportWindowsDb creates one
' ReportYearDb and adds rows in a single SQL batch. xUnit builds that fixture once for
' ReportWindowsTests and passes it to every test, so all tests read the same data. Most tests open
' a window on the database name, set its period, company and account controls through
' ReportYearDb.Member, and read GetReportData. The last two tests show windows as MDI children
' under the en-GB culture, which is restored in Finally.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Printing
Imports Xunit

''' <summary>
''' The year of ReportYearDb with what the report windows of 090 read besides its bills and
''' postings: an opening entry and a settled account in the ledger, a journal voucher, agency
''' purchase orders and the bills taken against them, a grey bill with tax, yarn production and
''' cartons, the post register and a design.
''' </summary>
Public NotInheritable Class ReportWindowsDb
    Implements IDisposable

    ''' <summary>
    ''' The tests only read this database's Name. They open every window on it.
    ''' </summary>
    Friend ReadOnly Db As New ReportYearDb("rw_reports_test")

    Public Sub New()
        ' The USE prefix makes the inserts land in the fixture's database. Several figures here
        ' are the ones the tests assert. Account 8 gets a debit of 50 and a credit of 50, so it
        ' nets to zero. Orders 10 and 11 hold stock 10 and 5, and bills take 4 and 5 against them,
        ' so only PO1 stays pending, with 6. Yarn of 100 and 50 has 40 and 50 packed, which leaves
        ' 60. Of the two loose cartons, only L1 has no challan. The 2023 post entry lies outside
        ' the year.
        ReportYearDb.Exec("USE " & Db.Name & ";" &
            "INSERT INTO accountmaster (trnasid,acname) VALUES (8,'SETTLED');" &
            "UPDATE accountmaster SET acexiseno='24AAAPR1234F1Z5' WHERE trnasid=6;" &
            "INSERT INTO garretra (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,billid,dramount,cramount,voucherno) VALUES " &
            "(10,'2024-04-01',6,7,1,-1,-100,200,0,'0'),(11,'2024-05-10',8,7,1,401,0,50,0,'5'),(12,'2024-05-11',8,7,1,301,0,0,50,'6');" &
            "INSERT INTO journaltrn (trnasid,transdate,companyid,voucherno) VALUES (1,'2024-05-10','1','1');" &
            "INSERT INTO journaltrn_trans (trnasid,mastertransid,srno,mainacid,partyacid,debit,amount) VALUES (1,1,1,6,7,'1',100),(2,1,2,7,5,'0',40);" &
            "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,taxble_amt,taxperc) VALUES " &
            "(10,1,100001,'2024-05-05','1','PO1',5,0,0),(11,1,100001,'2024-05-06','2','PO2',5,0,0),(12,1,1101,'2024-06-15','1','G1',5,1000,5);" &
            "UPDATE billmaster SET taxble_amt=300,cgst_amt=9,sgst_amt=9,netamount=318 WHERE trnasid=2;" &
            "INSERT INTO ctrans (trnasid,billtransid,stock) VALUES (1,10,10),(2,11,5);" &
            "INSERT INTO btrans (trnasid,billtransid,pur_bill_id,stock) VALUES (20,12,10,4),(21,12,11,5);" &
            "UPDATE btrans SET prate=100 WHERE trnasid=2;" &
            "INSERT INTO yarnproduction (trnasid,edate,voucher,netwt,chease,companyid,partyid) VALUES (1,'2024-05-01','1',100,'10',1,6),(2,'2024-05-01','2',50,'5',1,6);" &
            "INSERT INTO productionmst (trnasid,prodid,netwt,units,billchlid,entrydate,lotno) VALUES ('1',1,40,4,0,NULL,''),('2',2,50,5,0,NULL,''),('3',0,20,2,0,'2024-05-02','L1'),('4',0,20,2,9,'2024-05-02','L2');" &
            "INSERT INTO postreg (trnasid,edate,partyid,chqamt) VALUES (1,'2024/05/10',6,500),(2,'2023/05/10',6,700);" &
            "INSERT INTO designmaster (trnasid,design,qualityid) VALUES (1,'D1',1);")
    End Sub

    ''' <summary>
    ''' xUnit calls this once, after the class's last test. Cleanup is left to ReportYearDb.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Db.Dispose()
    End Sub
End Class

''' <summary>
''' The report windows of 090 that the main window's report menus open (xtraReportWindow and its
''' reports): what each report's query keeps for its filters, and the window's own flow.
''' </summary>
Public Class ReportWindowsTests
    Implements IClassFixture(Of ReportWindowsDb)

    Private ReadOnly _Name As String

    ''' <summary>
    ''' xUnit passes in the shared fixture instance. Only its database name is kept.
    ''' </summary>
    Public Sub New(ByVal fixture As ReportWindowsDb)
        _Name = fixture.Db.Name
    End Sub

    ''' <summary>The report's rows for the year 2024-25 (or the period given), company 1 and the accounts given.</summary>
    Private Shared Function Rows(ByVal w As xtraReportWindow, Optional ByVal accounts As String = "", Optional ByVal toDate As Date = #3/31/2025#) As DataTable
        ' The from date is always 1 April 2024. Only the to date and the account selection vary
        ' between tests.
        CType(ReportYearDb.Member(w, "TXT_DT_FROM"), DateEdit).EditValue = #4/1/2024#
        CType(ReportYearDb.Member(w, "TXT_DT_TO"), DateEdit).EditValue = toDate
        CType(ReportYearDb.Member(w, "CMB_COMPANY"), CheckedComboBoxEdit).SetEditValue("1")
        CType(ReportYearDb.Member(w, "CMB_ACCOUNT"), CheckedComboBoxEdit).SetEditValue(accounts)
        ' The window runs its query with the filters just set. The returned table is what the
        ' assertions inspect.
        Return w.GetReportData()
    End Function

    ''' <summary>
    ''' Convert.ToString turns DBNull into an empty string. This is why a bill whose party has no
    ''' GSTIN compares equal to "".
    ''' </summary>
    Private Shared Function Col(ByVal t As DataTable, ByVal name As String) As String()
        Return t.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(name))).ToArray()
    End Function

    ''' <summary>
    ''' CDec throws on DBNull, so every row must hold a value in any column checked with Amounts.
    ''' </summary>
    Private Shared Function Amounts(ByVal t As DataTable, ByVal name As String) As Decimal()
        Return t.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(name))).ToArray()
    End Function

    <Fact>
    Public Sub LedgerWithTransactions_OpensWithOpeningEntriesAndEarlierPostings_AndRunsTheBalanceOfTheCompanysPostings()
        Using w As New xtraLdgrTrans(_Name)
            Dim t As DataTable = Rows(w, "6")
            Assert.Equal({"OPENING BALANCE", "SALES", "SALES"}, Col(t, "PARTICULAR"))
            ' Each balance is the previous one plus the row's net. The opening 1200 plus 360 gives
            ' 1560, and less 100 gives 1460. The same 360 and −100 appear as the monthly figures
            ' in the year-wise analysis test.
            Assert.Equal({1200D, 1560D, 1460D}, Amounts(t, "BALANCE"))
        End Using
    End Sub

    <Fact>
    Public Sub TodaysBalance_SumsEachAccountUpToTheDate_AsDebitOrCredit_AndLeavesOutSettledAccounts()
        Using w As New xtraToDaysBalance(_Name)
            ' Ending the period on 31 May 2024 leaves out the June row. This keeps CUSTOMER at the
            ' 1560 the ledger shows after May. SETTLED nets 50 − 50 = 0 and is not listed.
            Dim t As DataTable = Rows(w, "", #5/31/2024#)
            Assert.Equal({"CUSTOMER", "SALES"}, Col(t, "ACCOUNT"))
            Assert.Equal({1560D, 0D}, Amounts(t, "DRAMT"))
            Assert.Equal({0D, 360D}, Amounts(t, "CRAMT"))
        End Using
    End Sub

    <Fact>
    Public Sub JournalRegister_PutsTheMainAccountOnTheDebitSideOnlyForTheDebitFlag_AndFindsAnAccountOnEitherSide()
        Using w As New xtraJournalRegister(_Name)
            ' The journal line with debit flag '1' puts its main account 6 on the debit side. The
            ' line with flag '0' puts main account 7 on the credit side and party 5 on the debit
            ' side. Account 7 is on both lines, so it finds two rows. Account 5 is only on the
            ' second line, so it finds one.
            Dim t As DataTable = Rows(w, "7")
            Assert.Equal({"CUSTOMER", "SUPPLIER"}, Col(t, "DR_ACCOUNT"))
            Assert.Equal({"SALES", "SALES"}, Col(t, "CR_ACCOUNT"))
            Assert.Single(Rows(w, "5").Rows)
        End Using
    End Sub

    <Fact>
    Public Sub DayBook_ListsThePeriodsPostingsOfTheCompany_WithoutOpeningEntries()
        Using w As New xtraDataInspection(_Name)
            Assert.Equal({"2", "2", "5", "6", "9"}, Col(Rows(w), "VOUCHERNO"))
        End Using
    End Sub

    <Fact>
    Public Sub AccountAnalysisYearwise_TotalsEachAccountMonthByMonth()
        Using w As New xtraACAnlysisYear(_Name)
            Dim t As DataTable = Rows(w, "6")
            Assert.Equal({"2024-05", "2024-06"}, Col(t, "MONTH"))
            Assert.Equal({360D, -100D}, Amounts(t, "BALANCE"))
        End Using
    End Sub

    <Fact>
    Public Sub TransactionAnalysis_CountsThePeriodsBillsPerPartyAndMenu()
        Using w As New xtratrnanlysis(_Name)
            Dim t As DataTable = Rows(w, "6")
            Assert.Equal({"201", "3200"}, Col(t, "MENUTYPE"))
            Assert.Equal({"2", "1"}, Col(t, "BILLS"))
        End Using
    End Sub

    <Fact>
    Public Sub GstRegisterAndVatForms_KeepTheTaxedBills_AndVatFormsTaxThemAtTheirRate()
        Using w As New xtraGSTRegister(_Name)
            Dim t As DataTable = Rows(w)
            ' G1 is billed to account 5, whose account master row holds no GSTIN. Only account 6
            ' was given one.
            Assert.Equal({"S1", "G1"}, Col(t, "BILLNO"))
            ' The party's GSTIN as the account master keeps it.
            Assert.Equal({"24AAAPR1234F1Z5", ""}, Col(t, "GSTIN"))
        End Using
        Using w As New xtraVatForms(_Name)
            Dim t As DataTable = Rows(w)
            ' G1 has a taxable amount of 1000 at 5%, which gives 1000 × 5 / 100 = 50.
            Assert.Equal({50D}, Amounts(t, "VATAMT"))
        End Using
    End Sub

    <Fact>
    Public Sub GreyReports_KeepOnlyTheGreyPurchaseMenus()
        Using w As New xtraGray(_Name)
            ' G1 is the fixture's bill of menu 1101. PO1 and PO2, of menu 100001, are left out.
            Assert.Equal({"G1"}, Col(Rows(w), "BILLNO"))
        End Using
    End Sub

    <Fact>
    Public Sub PurchaseSaleCompare_SetsThePeriodsPurchasesAgainstSalesPerItem_WithoutOtherMenus()
        Using w As New frmPurSaleCompare(_Name)
            Dim t As DataTable = Rows(w)
            Assert.Equal({"COTTON", "LINEN", "SILK"}, Col(t, "ITEM"))
            ' LINEN and SILK have no purchases in the period. They still get a row, with a
            ' purchase quantity of 0.
            Assert.Equal({4D, 0D, 0D}, Amounts(t, "PUR_QTY"))
            Assert.Equal({3D, 5D, 2D}, Amounts(t, "SALE_QTY"))
        End Using
    End Sub

    <Fact>
    Public Sub RetailProfit_IsTheSaleValueLessTheQuantityAtThePurchaseRate()
        Using w As New retl_profit(_Name)
            Dim t As DataTable = Rows(w)
            Assert.Equal({"COTTON", "LINEN", "SILK"}, Col(t, "ITEM"))
            ' COTTON at its line's purchase rate (100), LINEN and SILK at their items' (20 and 50).
            Assert.Equal({60D, 50D, 0D}, Amounts(t, "PROFIT"))
        End Using
    End Sub

    <Fact>
    Public Sub AgencyPurchaseOrdersPending_ShowWhatIsNotBilledYet_AndDropFullyBilledOrders()
        Using w As New xtraAGPOPending(_Name)
            Dim t As DataTable = Rows(w)
            ' PO1 has 10 ordered and 4 billed, leaving 6. PO2 has 5 ordered and 5 billed, leaving
            ' 0, so it is dropped.
            Assert.Equal({"PO1"}, Col(t, "ORDERNO"))
            Assert.Equal({6D}, Amounts(t, "PENDING"))
        End Using
    End Sub

    <Fact>
    Public Sub YarnProductionPending_IsTheWeightAndCheesesNotPackedYet()
        Using w As New xtraYProdPending(_Name)
            Dim t As DataTable = Rows(w)
            ' Production 1 weighs 100 with 10 cheeses and has 40 and 4 packed, leaving 60 and 6.
            ' Production 2 is packed in full, so it adds nothing.
            Assert.Equal({60D}, Amounts(t, "BALANCE"))
            Assert.Equal({6D}, Amounts(t, "CHEESE_BAL"))
        End Using
    End Sub

    <Fact>
    Public Sub CartonPending_KeepsTheCartonsNoChallanHasTaken()
        Using w As New xtraCartonPending(_Name)
            ' L1 and L2 are both cartons with no production id. L2 carries challan 9, so only L1
            ' remains.
            Assert.Equal({"L1"}, Col(Rows(w), "LOTNO"))
        End Using
    End Sub

    <Fact>
    Public Sub PostRegister_ReadsItsTextDatesForThePeriod()
        Using w As New xtraAGPostReg(_Name)
            ' The 700 entry is dated in 2023. That puts it before the period start of 1 April
            ' 2024, so only the 500 entry remains.
            Assert.Equal({500D}, Amounts(Rows(w, "6"), "CHQAMT"))
        End Using
    End Sub

    <Fact>
    Public Sub MasterPrints_ListItemsAndDesignsWithTheirQuality()
        Using w As New xtraDesignMstPrint(_Name)
            ' These windows are read without any period or account filter being set. Design D1
            ' carries quality 1, which the report names COTTON.
            Assert.Equal({"COTTON"}, Col(w.GetReportData(), "QUALITY"))
        End Using
        Using w As New xtraItemMstPrint(_Name)
            Assert.Equal({"COTTON", "LINEN", "SILK"}, Col(w.GetReportData(), "ITEMNAME"))
        End Using
    End Sub

    <Fact>
    Public Sub ReportMenuEntry_OpensAsMdiChildWithTheCompanysPeriodAndItsLayout_AndPreviewsTheRowsBoundToIt()
        ' A fresh folder per run keeps its layout file apart from any other run's. The Finally
        ' block deletes it recursively.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "rw_layouts_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        ' The company's period is read back as day-first text, as the program's culture gives it.
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB makes dates read back as day-first text.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            ' An empty XtraReport saved as MYLAYOUT.repx gives the window a layout file to find in
            ' the folder.
            Using parent As New Form With {.IsMdiContainer = True}, boxes As Timer = ReportYearDb.CloseDialogsSoon(), layout As New XtraReport()
                layout.SaveLayout(IO.Path.Combine(dir, "MYLAYOUT.repx"))
                parent.Show()
                Dim w As New xtraLdgrTrans(_Name)
                ' The layout name is passed in lower case. The combo then shows MYLAYOUT, matching
                ' the saved file.
                w.xShow(parent, 1, "-3", dir, "mylayout", 1)
                Assert.Same(parent, w.MdiParent)
                Assert.Equal(#4/1/2024#, CDate(CType(ReportYearDb.Member(w, "TXT_DT_FROM"), DateEdit).EditValue).Date)
                Assert.Equal("MYLAYOUT", CType(ReportYearDb.Member(w, "CMB_LAYOUT"), ComboBoxEdit).Text)
                CType(ReportYearDb.Member(w, "CMB_ACCOUNT"), CheckedComboBoxEdit).SetEditValue("6")
                ' With account 6 selected, the built report's data set holds the same three ledger
                ' rows as the first test.
                Dim rep As XtraReport = w.BuildReport()
                Assert.Equal("LEDGRTRANS", rep.DataMember)
                Assert.Equal(3, CType(rep.DataSource, DataSet).Tables("LEDGRTRANS").Rows.Count)
                Dim filters As Control = CType(ReportYearDb.Member(w, "layoutMainCtrl"), Control)
                Assert.True(filters.Visible)
                ' Previewing hides the filter panel.
                CType(ReportYearDb.Member(w, "BTN_PREVIEW"), SimpleButton).PerformClick()
                Assert.False(filters.Visible)
                ' Account 999 has no postings, so BuildReport returns Nothing instead of a report.
                CType(ReportYearDb.Member(w, "CMB_ACCOUNT"), CheckedComboBoxEdit).SetEditValue("999")
                Assert.Null(w.BuildReport())
                w.Close()
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ReportMenuEntriesWithoutATag_PutBackOnlyTheirOwnFilters()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Using parent As New Form With {.IsMdiContainer = True}, boxes As Timer = ReportYearDb.CloseDialogsSoon()
                parent.Show()
                ' Purchase Pieces vs Sale (no tag) previewed: its filters are kept for next time.
                Dim compare As New frmPurSaleCompare(_Name)
                ' This comparison window is opened through XtraShow. The other windows are opened
                ' through xShow.
                compare.XtraShow(parent, 1, 1)
                CType(ReportYearDb.Member(compare, "TXT_DT_FROM"), DateEdit).EditValue = #4/1/2024#
                CType(ReportYearDb.Member(compare, "TXT_DT_TO"), DateEdit).EditValue = #3/31/2025#
                CType(ReportYearDb.Member(compare, "BTN_PREVIEW"), SimpleButton).PerformClick()
                Assert.False(CType(ReportYearDb.Member(compare, "layoutMainCtrl"), Control).Visible)
                compare.Close()
                ' Year-wise Account Analysis, whose menu entry has no tag either, opens with its own title.
                Dim analysis As New xtraACAnlysisYear(_Name)
                ' The analysis window opens between the two comparison windows. Its title shows it
                ' does not take on the comparison's kept filters.
                analysis.xShow(parent, 1, 1, Nothing, "", "")
                Assert.Equal("ACCOUNT ANALYSIS YEAR-WISE", CType(ReportYearDb.Member(analysis, "TXT_REP_TITLE"), TextEdit).Text)
                analysis.Close()
                ' And the comparison gets its own back.
                compare = New frmPurSaleCompare(_Name)
                compare.XtraShow(parent, 1, 1)
                ' The reopened comparison gets back its own title. It also gets the 1 April 2024
                ' from date that was set before its preview.
                Assert.Equal("PURCHASE PIECES VS SALE", CType(ReportYearDb.Member(compare, "TXT_REP_TITLE"), TextEdit).Text)
                Assert.Equal(#4/1/2024#, CDate(CType(ReportYearDb.Member(compare, "TXT_DT_FROM"), DateEdit).EditValue).Date)
                compare.Close()
            End Using
        Finally
            ' The culture is restored even when an assertion fails, so later tests run under the
            ' original one.
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

End Class
