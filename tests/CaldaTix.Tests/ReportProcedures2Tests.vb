' Runs report windows against scratch year databases: each fact seeds rows by SQL, drives the
' window through its private members by reflection, and checks the rows, grid cells or page text
' that come out. Every fact makes its own database with NewDb and runs its window inside InEnGb,
' and both are disposed when the fact ends. Most windows go through PreviewRows, which sets
' company 1, initialises the window, applies the fact's filters, presses Preview and then reads
' the table back from the window's Printer. The product ledger and GSTR-1 facts call the window's
' data functions directly. The GSTR-3B facts share Loaded3B, which must run before the grid, the
' print data or the preview is read.
Imports System.Globalization
Imports System.Threading
Imports Xunit

''' <summary>
''' More report procedures of table.sql through the windows that call them: the product
''' ledger on bills or challans (087 xtraProLedger, REP_PRO_LEDGER), the purchase and sales order
''' stock (087 xtraPurchaseOrderStock / xtraSalesOrderStock, REP_PURCHASE_ORDER / REP_SALES_ORDER),
''' the retail party item stock (087 xtraRetailPartyItemStock, RETAIL_PARTY_ITM_STOCK), the design
''' lot stock (087 xtraDesgLotStock, DESG_LOT_STOCK) and the handwork pending list (086
''' xtraHandWorkPending, JOBPENDING), the GSTR-1 summary (065 xtraGSTR1, GSTR1_SUMARY /
''' GSTR1_HSN_SUMARY) and GSTR-3B (065 xtraGST3B, GST_3B_GRID, GST_OUT_CHART); the order, stock and
''' pending windows go through the 081 Printer. Each runs in a scratch year database (company 1,
''' 2024-2025) of table.sql.
''' </summary>
Public Class ReportProcedures2Tests

    ''' <summary>
    ''' Each fact passes its own name, so no two facts share a scratch database. The Using block
    ''' that holds the result disposes it when the fact ends.
    ''' </summary>
    Private Shared Function NewDb(ByVal name As String) As P88YearDb
        Return New P88YearDb("garretra_reports2_" & name)
    End Function

    ''' <summary>
    ''' Opens the window as its menu entry does (company 1, its own InitializeCtrls), lets the test
    ''' set the filters, presses Preview and returns the rows the window's Printer fetches with the
    ''' parameters the window gave it (getter: the Printer's function for the print model).
    ''' </summary>
    Private Shared Function PreviewRows(ByVal f As Form, ByVal setFilters As Action, ByVal getter As String) As DataTable
        ' The company id must be in place before InitializeCtrls, since that run fills the
        ' window's lists for the company it finds in this field.
        ReportYearDb.SetField(f, "_CompanyID", 1)
        ' Run returns the method's result as Object. The window reports a failed initialisation as
        ' False, and the fact stops here rather than pressing Preview on half-built controls.
        Assert.True(CBool(ReportYearDb.Run(f, "InitializeCtrls")))
        ' Ticks company 1 in the checked combo. The value is the id as text, the form a checked
        ' combo's EditValue takes.
        CType(ReportYearDb.Member(f, "CMB_COMPANY"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
        ' Filters are set only after initialisation, so InitializeCtrls cannot overwrite what the
        ' fact chose.
        setFilters()
        ' Calls the click handler directly with the form as sender, the same path a real click on
        ' Preview takes.
        ReportYearDb.Run(f, "BTN_PREVIEW_Click", f, EventArgs.Empty)
        ' The preview page opens only when the Printer found rows and laid out the report.
        Assert.Equal(1, CType(ReportYearDb.Member(f, "TABCTRL"), DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex)
        ' Calls the getter a second time on the window's _Printer. It reads again with the
        ' parameters the window's Preview left on the Printer, so the rows checked are the ones
        ' the report was built from.
        Return CType(ReportYearDb.Run(ReportYearDb.Member(f, "_Printer"), getter), DataTable)
    End Function

    ''' <summary>
    ''' Wraps a fact's body so that dd/MM/yyyy texts such as "31/03/2025" typed into date boxes, and
    ''' amounts shown with two decimals, are read and written under en-GB rules, whatever culture
    ''' the test runner has.
    ''' </summary>
    Private Shared Sub InEnGb(ByVal body As Action)
        ' The runner's culture is saved so the Finally block can put it back, even when an
        ' assertion inside body throws.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            ' The scope from CloseDialogsSoon covers exactly the body. It is disposed before the
            ' culture is restored.
            Using ReportYearDb.CloseDialogsSoon()
                body()
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    ''' <summary>
    ''' In the period 01/04/2024 to 31/03/2025 with challans ticked, ctrans gives C2 (2 April, 2
    ''' pieces) before P1 (10 May, 7 pieces), ordered by date. Bill 3 is dated 2 April 2025, after
    ''' the period, so it stays out. Unticked, btrans gives only bill 1's line of 100.
    ''' </summary>
    <Fact>
    Public Sub ProductLedger_ReadsTheChallanLinesWhenChallanIsTicked_ElseTheBillLines_InDateOrder()
        Using db As P88YearDb = NewDb("proledger")
            ' A bill line of 10 pieces in April and a challan line of 7 in May on the same bill, a
            ' challan of 2 in April; a bill after the period stays out.
            db.Exec("INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'COTTON');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid) VALUES " &
                    "(1,1,101,'2024-05-10','1','P1',0),(2,1,101,'2024-04-02','2','C2',0),(3,1,101,'2025-04-02','3','X',0);" &
                    "INSERT INTO btrans (trnasid,billtransid,itemcode,companyid,ppcs,pqty) VALUES (1,1,1,1,10,100),(3,3,1,1,1,1);" &
                    "INSERT INTO ctrans (trnasid,billtransid,itemcode,companyid,ppcs,pqty) VALUES ('1','1','1',1,7,70),('2','2','1',1,2,20);")
            InEnGb(Sub()
                       ' This window is not opened through PreviewRows. Its company field is
                       ' spelled _COMPANYID, it is set up by SetCtrls, and GetLedgerData is called
                       ' straight, with no Preview.
                       Using f As New GARRETRA.Printing.xtraProLedger(db.Name)
                           ReportYearDb.SetField(f, "_COMPANYID", 1)
                           Assert.True(CBool(ReportYearDb.Run(f, "SetCtrls")))
                           CType(ReportYearDb.Member(f, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                           CType(ReportYearDb.Member(f, "TXT_FRM_DT"), Control).Text = "01/04/2024"
                           CType(ReportYearDb.Member(f, "TXT_TO_DT"), Control).Text = "31/03/2025"
                           CType(ReportYearDb.Member(f, "CHK_CHLN"), DevExpress.XtraEditors.CheckEdit).Checked = True
                           Dim t As DataTable = f.GetLedgerData(False)
                           ' Each row carries the bill text as BNO. The order C2, P1 follows the
                           ' billdate values of bills 2 and 1, not their ids.
                           Assert.Equal({"C2", "P1"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BNO").ToString).ToArray())
                           Assert.Equal({2.0, 7.0}, t.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("INW_PCS"))).ToArray())
                           ' The item header joins the item name and its id zero-padded to ten
                           ' digits: COTTON and id 1 give COTTON_0000000001.
                           Assert.Equal("COTTON_0000000001", t.Rows(0)("ITEM_HEADER").ToString)

                           ' Unticking changes the source of the lines for the next call. No other
                           ' control is touched, so the company and the period stay the same.
                           CType(ReportYearDb.Member(f, "CHK_CHLN"), DevExpress.XtraEditors.CheckEdit).Checked = False
                           t = f.GetLedgerData(False)
                           Assert.Equal(1, t.Rows.Count)
                           Assert.Equal(100.0, CDbl(t.Rows(0)("INW_QTY")))
                           ' BILLID is billmaster's id. Bill 1 is the only bill in the period with
                           ' a btrans line, since bill 3's line falls after the period.
                           Assert.Equal(1, CInt(t.Rows(0)("BILLID")))
                       End Using
                   End Sub)
        End Using
    End Sub

    ' Purchase order 7 of party 5 (book 50, a Purchase Order menu): 10 pieces / 100 of COTTON on
    ' its challan lines; bill 11 of the party for order 7 brings 4 / 40 on its bill lines, challan
    ' 15 (a purchase challan, no order) 2 / 20 on its challan lines. Order 8 is cleared; order 9 is
    ' of another party, whose bill for "7" does not count against party 5's order.
    Private Const Orders As String =
        "INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'COTTON');" &
        "INSERT INTO accountmaster (trnasid,acname) VALUES (5,'PARTY A'),(6,'PARTY B');" &
        "INSERT INTO billmaster (trnasid,coid,menutype,mnuactransid,billdate,voucherno,bill,actrnasid,orderno,takacleared) VALUES " &
        "(10,1,100001,50,'2024-05-10','1','7',5,0,'0'),(11,1,101,0,'2024-05-20','1','B1',5,7,'0')," &
        "(12,1,100001,50,'2024-05-11','2','8',5,0,'1'),(13,1,100001,50,'2024-05-12','3','9',6,0,'0'),(14,1,101,0,'2024-05-21','2','B2',6,7,'0')," &
        "(15,1,1101,50,'2024-05-22','1','C1',5,7,'0');" &
        "INSERT INTO ctrans (trnasid,billtransid,itemcode,companyid,pcs,qty,rate) VALUES ('10','10','1',1,10,100,5),('12','12','1',1,3,30,5),('13','13','1',1,6,60,5),('15','15','1',1,2,20,5);" &
        "INSERT INTO btrans (trnasid,billtransid,itemcode,companyid,pcs,qty) VALUES (11,11,1,1,4,40),(14,14,1,1,6,60);"

    ''' <summary>
    ''' With the bills: order 7 orders 100 and bill 11 of party 5 for order 7 brings 40, so DLV_QTY
    ''' 40 and BALQTY 60, and BALPCS is 10 - 4 = 6. Order 9 shows DLV_QTY 0, because bill 14 is
    ''' party 6's and names order 7. With the challans: challan 15 brings 20 against order 7, giving
    ''' 100 - 20 = 80, while order 9 stays at 0 delivered and 60 pending.
    ''' </summary>
    <Fact>
    Public Sub PurchaseOrderStock_SetsTheGoodsOfTheSamePartysBillsForTheOrderAgainstIt_PendingOrdersOnly()
        Using db As P88YearDb = NewDb("purchorder")
            db.Exec(Orders)
            InEnGb(Sub()
                       Using f As New GARRETRA.Printing.xtraPurchaseOrderStock(db.Name)
                           Dim t As DataTable = PreviewRows(f, Sub()
                                                                   ' Filter index 0 gives the pending list. Order 8 has
                                                                   ' takacleared '1' and drops out.
                                                                   CType(ReportYearDb.Member(f, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                                                                   ' Unticked, the bills' btrans lines are set against
                                                                   ' the orders rather than the challans' ctrans lines.
                                                                   CType(ReportYearDb.Member(f, "CHK_COMP_CHLN"), DevExpress.XtraEditors.CheckEdit).Checked = False
                                                               End Sub, "GetPurchaseOrderStock")
                           ' Order 8 is cleared; bills 11 and 14 have no challan lines; challan 15 is no order.
                           Assert.Equal({"7", "9"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("ORDER_NO").ToString).ToArray())
                           ' The three values are the order quantity, what has been delivered, and
                           ' what is left: 100 - 40 = 60.
                           Assert.Equal({100.0, 40.0, 60.0}, {CDbl(t.Rows(0)("ORD_QTY")), CDbl(t.Rows(0)("DLV_QTY")), CDbl(t.Rows(0)("BALQTY"))})
                           Assert.Equal(6.0, CDbl(t.Rows(0)("BALPCS")))
                           Assert.Equal(0.0, CDbl(t.Rows(1)("DLV_QTY")))
                           ' Against the challans: challan 15 lowers order 7 and is no order itself.
                           CType(ReportYearDb.Member(f, "TABCTRL"), DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex = 0
                           CType(ReportYearDb.Member(f, "CHK_COMP_CHLN"), DevExpress.XtraEditors.CheckEdit).Checked = True
                           ReportYearDb.Run(f, "BTN_PREVIEW_Click", f, EventArgs.Empty)
                           ' The second Preview is not run through PreviewRows, so the getter is
                           ' called here directly on the same Printer.
                           t = CType(ReportYearDb.Run(ReportYearDb.Member(f, "_Printer"), "GetPurchaseOrderStock"), DataTable)
                           ' Each row is joined as order|delivered|balance. Double-to-text under
                           ' en-GB gives "20" and "80" with no decimals.
                           Assert.Equal({"7|20|80", "9|0|60"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("ORDER_NO").ToString & "|" & CDbl(r("DLV_QTY")) & "|" & CDbl(r("BALQTY"))).ToArray())
                       End Using
                   End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' The shared Orders rows are reused as sales orders: menutype 100001 becomes 200001, and bill
    ''' 14 now names order 9. Bill 14 brings 60 against order 9's 60, so order 9 is sent in full and
    ''' left out of the pending list. Order 7 keeps 100 - 40 = 60 pending from bill 11.
    ''' </summary>
    <Fact>
    Public Sub SalesOrderStock_AgainstTheSaleBills_PendingLeavesOutOrdersSentInFull()
        Using db As P88YearDb = NewDb("salesorder")
            ' Order 9 of party B is sent in full by its bill for order 9.
            db.Exec(Orders & "UPDATE billmaster SET orderno = 9 WHERE trnasid = 14; UPDATE billmaster SET menutype = 200001 WHERE menutype = 100001;")
            InEnGb(Sub()
                       Using f As New GARRETRA.Printing.xtraSalesOrderStock(db.Name)
                           Dim t As DataTable = PreviewRows(f, Sub()
                                                                   CType(ReportYearDb.Member(f, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                                                                   ' Ticked, the sale bills' lines are counted against
                                                                   ' the orders.
                                                                   CType(ReportYearDb.Member(f, "CHK_CONCT_SALEBILL"), DevExpress.XtraEditors.CheckEdit).Checked = True
                                                                   ' Item 1 is COTTON, the only item in the seeded
                                                                   ' rows.
                                                                   CType(ReportYearDb.Member(f, "CMB_ITEMS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                                                               End Sub, "GetSalesOrderStock")
                           Assert.Equal(1, t.Rows.Count)
                           Assert.Equal("7", t.Rows(0)("ORDER_NO").ToString)
                           Assert.Equal("PARTY A", t.Rows(0)("PARTY").ToString)
                           ' PARTY is the account name behind billmaster.actrnasid 5, not the id.
                           Assert.Equal(60.0, CDbl(t.Rows(0)("BALQTY")))
                       End Using
                   End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Both rows sit on account 20, flagged TDSA. BETA's row has menutype 101 and billid 2, so its
    ''' bill amount is bill P2's netamount of 6000. ALPHA's row has menutype 501. Its billid 1 is
    ''' also the id of sale bill S1 (1000), yet its BILL_AMT is 0, so that row takes no bill amount.
    ''' The rows come out in acdate order, 10 May then 12 May.
    ''' </summary>
    <Fact>
    Public Sub TdsRegister_ShowsTheBillOfEachDeduction_NoneForAJournal()
        Using db As P88YearDb = NewDb("tdsreg")
            ' BETA: 1 % on its purchase bill 2 of 6000; ALPHA: 2 % on 1500 in journal 1, whose
            ' number is also the id of sale bill 1 (1000).
            db.Exec("INSERT INTO accountmaster (trnasid,acname,ac_tr_type) VALUES (20,'TDS PAYABLE','TDSA'),(21,'BETA',''),(22,'ALPHA','');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,netamount) VALUES (1,1,201,'2024-05-01','1','S1',22,1000),(2,1,101,'2024-05-10','1','P2',21,6000);" &
                    "INSERT INTO garretra (trnasid,actrnasid,refactrnasid,companyid,acdate,menutype,billid,voucherno,bill,alrate,alonamount,dramount,cramount) VALUES " &
                    "(1,20,21,1,'2024-05-10',101,2,'1','P2',1,6000,0,60),(2,20,22,1,'2024-05-12',501,1,'1','1',2,1500,0,30);")
            InEnGb(Sub()
                       Using f As New GARRETRA.Printing.xtraTDSRegister(db.Name)
                           ' The empty lambda keeps every filter as InitializeCtrls left it.
                           Dim t As DataTable = PreviewRows(f, Sub()
                                                               End Sub, "GetTDSRegister")
                           Assert.Equal({"BETA|6000", "ALPHA|0"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("PARTY").ToString & "|" & CDbl(r("BILL_AMT"))).ToArray())
                       End Using
                   End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Barcode B1 leaves 5 bought - 3 sold + 1 on bill 3 = 3. B2 leaves 2 - 2 = 0 and drops out. B3
    ''' is a LINEN line, and LINEN has stock 0, so it never appears. Only the bought line of B1
    ''' remains, with its bill P1 and its supplier.
    ''' </summary>
    <Fact>
    Public Sub RetailPartyItemStock_LeavesEachBoughtLineWhatItsBarcodeHasNotSold()
        Using db As P88YearDb = NewDb("retailstock")
            ' Barcode B1: 5 bought, 3 sold, 1 returned; B2: 2 bought, 2 sold; LINEN is no stock item.
            db.Exec("INSERT INTO itemmaster (trnasid,itemname,stock) VALUES (1,'COTTON',1),(2,'LINEN',0);" &
                    "INSERT INTO accountmaster (trnasid,acname) VALUES (5,'SUPPLIER');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid) VALUES " &
                    "(1,1,101,'2024-04-10','1','P1',5),(2,1,201,'2024-05-10','1','S1',0),(3,1,701,'2024-05-11','1','R1',0);" &
                    "INSERT INTO btrans (trnasid,billtransid,itemcode,ubar,pqty,sqty,rate) VALUES " &
                    "(1,1,1,'B1',5,0,10),(2,1,1,'B2',2,0,10),(3,1,2,'B3',4,0,10),(4,2,1,'B1',0,3,12),(5,2,1,'B2',0,2,12),(6,3,1,'B1',1,0,12);")
            InEnGb(Sub()
                       Using f As New GARRETRA.Printing.xtraRetailPartyItemStock(db.Name)
                           Dim t As DataTable = PreviewRows(f, Sub()
                                                                   CType(ReportYearDb.Member(f, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                                                                   ' Only lines of menutype 101 are listed as bought
                                                                   ' lines. The sales and bill 3 lines still lower what
                                                                   ' the barcode has left.
                                                                   CType(ReportYearDb.Member(f, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "101"
                                                               End Sub, "GetPartyItemStock")
                           Assert.Equal(1, t.Rows.Count)
                           Assert.Equal({"B1", "P1", "SUPPLIER"}, {t.Rows(0)("BARCODE_NO").ToString, t.Rows(0)("BNO").ToString, t.Rows(0)("PARTY").ToString})
                           ' BQTY is what remains of the bought line: 5 - 3 + 1 = 3.
                           Assert.Equal(3.0, CDbl(t.Rows(0)("BQTY")))
                       End Using
                   End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Lot L1 of design D1 sets 8 suits on bill 1, and bill 2 receives 3 pieces, so it stays
    ''' pending. Lot L2 sets 2 and receives 2, so it is complete and left out. The receiving lines
    ''' have a NULL or empty suit. The SUIT shown, 8, comes from the sending line.
    ''' </summary>
    <Fact>
    Public Sub DesignLotStock_PendingListsTheLotsWhoseSuitsAreNotAllReceived()
        Using db As P88YearDb = NewDb("desglot")
            ' Lot L1 of D1 makes 8 suits, 3 received; lot L2 of D2 makes 2, both received.
            db.Exec("INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill) VALUES " &
                    "(1,1,5201,'2024-06-01','1','H1'),(2,1,5101,'2024-06-15','2','R1');" &
                    "INSERT INTO btrans (trnasid,billtransid,desg,lotno,suit,ppcs) VALUES " &
                    "(1,1,'D1','L1','8',0),(2,1,'D2','L2','2',0),(3,2,'D1','L1',NULL,3),(4,2,'D2','L2','',2);")
            InEnGb(Sub()
                       Using f As New GARRETRA.Printing.xtraDesgLotStock(db.Name)
                           ' The window's _REPXFILE field is emptied before Preview.
                           ReportYearDb.SetField(f, "_REPXFILE", "")
                           ' Index 0 of the filter gives the pending list.
                           Dim t As DataTable = PreviewRows(f, Sub() CType(ReportYearDb.Member(f, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0,
                                                            "GetDesignLotStock")
                           Assert.Equal(1, t.Rows.Count)
                           Assert.Equal({"D1", "L1"}, {t.Rows(0)("DESIGN").ToString, t.Rows(0)("LOTNO").ToString})
                           Assert.Equal({8.0, 3.0}, {CDbl(t.Rows(0)("SUIT")), CDbl(t.Rows(0)("RECD_PCS"))})
                       End Using
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub HandworkPending_SetsTheInwardLinesAgainstTheLineSentOut_PendingOnlyWhatIsNotBack()
        Using db As P88YearDb = NewDb("jobpending")
            ' Bill 1 sends 10 / 100 of line 1 and 4 / 40 of line 2 to the worker; bill 2 brings
            ' back 3 / 30 of line 1 and all of line 2.
            db.Exec("INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'COTTON');" &
                    "INSERT INTO accountmaster (trnasid,acname) VALUES (5,'WORKER');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,takacleared) VALUES " &
                    "(1,1,5201,'2024-06-01','1','H1',5,'0'),(2,1,5101,'2024-06-15','1','I1',5,'0');" &
                    "INSERT INTO btrans (trnasid,billtransid,srno,itemcode,spcs,sqty,ppcs,pqty,uid,billdt) VALUES " &
                    "(1,1,1,1,10,100,0,0,'','2024/06/01'),(2,1,2,1,4,40,0,0,'','2024/06/01')," &
                    "(3,2,1,1,0,0,3,30,'1','2024/06/15'),(4,2,2,1,0,0,4,40,'2','2024/06/15');")
            InEnGb(Sub()
                       Using f As New GARRETRA.Printing.xtraHandWorkPending(db.Name)
                           Dim t As DataTable = PreviewRows(f, Sub()
                                                                   ' The member is named CMB_FITER in the window. Index
                                                                   ' 0 is the pending list.
                                                                   CType(ReportYearDb.Member(f, "CMB_FITER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                                                                   ' Only menu 5201, the sending bills, is chosen. The
                                                                   ' inward bill of menu 5101 is still read for what
                                                                   ' came back.
                                                                   CType(ReportYearDb.Member(f, "CMB_MENU"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "5201"
                                                               End Sub, "GetHandworkPending")
                           Assert.Equal(1, t.Rows.Count)
                           Assert.Equal({"H1", "WORKER"}, {t.Rows(0)("BNO").ToString, t.Rows(0)("PARTY").ToString})
                           ' RECD_PCS is the 3 pieces back. The balance is 10 - 3 = 7 pieces and
                           ' 100 - 30 = 70 quantity.
                           Assert.Equal({3.0, 7.0, 70.0}, {CDbl(t.Rows(0)("RECD_PCS")), CDbl(t.Rows(0)("BALPCS")), CDbl(t.Rows(0)("BALQTY"))})
                       End Using
                   End Sub)
        End Using
    End Sub
    ''' <summary>
    ''' The B2CS where clause for month 5 keeps only bill S1, a May sale to party 5, which has no
    ''' GSTIN and sits in the company's state 91. S2 is left out because REGD has a GSTIN. S3 is
    ''' left out because FAR is in state 92. S4 is left out because it is dated June. The HSN(B2C)
    ''' clause keeps S1 and S3, giving 1000 + 300000 = 301000 of value, 15000 of IGST and 25 of
    ''' CGST.
    ''' </summary>
    <Fact>
    Public Sub Gstr1Summary_AddsUpTheMonthsUnregisteredLocalSales_PerTaxType_AndTheirHsnLines()
        Using db As P88YearDb = NewDb("gstr1sum")
            ' May: a local sale to an unregistered party (taxable 1000, CGST/SGST 25 each), a sale to
            ' a registered party (B2B), a large sale out of the state (B2CL); June: another local sale.
            db.Exec("UPDATE companymaster SET costate = '91' WHERE trnasid = 1;" &
                    "INSERT INTO statemaster (trnasid,stname,st_code) VALUES (91,'STATE A','91'),(92,'STATE B','92');" &
                    "INSERT INTO accountmaster (trnasid,acname,acstate,acexiseno) VALUES (5,'LOCAL','91',''),(6,'REGD','91','24ABCDE1234F1Z5'),(7,'FAR','92','');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,billno,actrnasid,inv_type,taxble_amt,igst_amt,cgst_amt,sgst_amt,netamount) VALUES " &
                    "(1,1,201,'2024-05-10','1','S1','1',5,'Regular',1000,0,25,25,1050),(2,1,201,'2024-05-11','2','S2','2',6,'Regular',500,0,12.5,12.5,525)," &
                    "(3,1,201,'2024-05-12','3','S3','3',7,'Regular',300000,15000,0,0,315000),(4,1,201,'2024-06-01','4','S4','4',5,'Regular',80,0,2,2,84);" &
                    "INSERT INTO btrans (trnasid,billtransid,itemcode,acc_value,cgst_amt_hsn,sgst_amt_hsn,igst_amt_hsn) VALUES (1,1,1,1000,25,25,0),(2,2,1,500,12.5,12.5,0),(3,3,1,300000,0,0,15000),(4,4,1,80,2,2,0);")
            InEnGb(Sub()
                       Using f As New GARRETRA.GST.xtraGSTR1(db.Name)
                           ' GetWhere and the summary read the company chosen by its name text.
                           ' TEST TRADERS is the scratch company's name, as the 3B preview's
                           ' heading also shows.
                           CType(ReportYearDb.Member(f, "CMB_COMPANY"), Control).Text = "TEST TRADERS"
                           ' The 5 picks May. June's bill S4 would otherwise add 80 to the
                           ' assessable value.
                           Dim w As String = CStr(ReportYearDb.Run(f, "GetWhere", "B2CS", False, 5))
                           ' The where text starts with (1=1), so the clause from GetWhere can be
                           ' added as it comes.
                           Dim t As DataTable = CType(ReportYearDb.Run(f, "GetSummaryData", "where (1=1) " & w), DataTable)
                           ' The summary has one row per tax type, always in this order, including
                           ' types with nothing in them such as IGST and CESS.
                           Assert.Equal({"AV", "IGST", "CGST", "SGST", "CESS"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("TAX_TYPE").ToString).ToArray())
                           Assert.Equal({1000.0, 0.0, 25.0, 25.0, 0.0}, t.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("AMOUNT"))).ToArray())

                           w = CStr(ReportYearDb.Run(f, "GetWhere", "HSN(B2C)", False, 5))
                           t = CType(ReportYearDb.Run(f, "GetHSNSummaryData", "where (1=1) " & w), DataTable)
                           ' The single HSN row for item 1 adds up S1 and S3. IGST comes only from
                           ' S3's 15000, and CGST only from S1's 25.
                           Assert.Equal({301000.0, 15000.0, 25.0}, {CDbl(t.Rows(0)("ACC_VALUE")), CDbl(t.Rows(0)("IGST")), CDbl(t.Rows(0)("CGST"))})
                       End Using
                   End Sub)
        End Using
    End Sub
    ''' <summary>GSTR-3B of company 1's year loaded as its Load button does, with the rates shown; its grid.</summary>
    Private Shared Function Loaded3B(ByVal f As Form) As C1.Win.C1FlexGrid.C1FlexGrid
        ' The company and the accounting year must be set before SetCtrls. The year 2024-2025
        ' gives the period 01/04/24 to 31/03/25 printed on the preview.
        ReportYearDb.SetField(f, "_Companyid", 1)
        ReportYearDb.SetField(f, "_AcYear", "2024-2025")
        Assert.True(CBool(ReportYearDb.Run(f, "SetCtrls")))
        CType(ReportYearDb.Member(f, "CMB_COMP"), Control).Text = "TEST TRADERS"
        ' Show rate splits each book into one row per GST rate and fills the rate column, which is
        ' column 1 of the grid.
        CType(ReportYearDb.Member(f, "CHK_SHOW_RATE"), DevExpress.XtraEditors.CheckEdit).Checked = True
        ' Load fills FLX_3B, and also FLX_GSTBAL with the GST accounts' balances.
        ReportYearDb.Run(f, "LoadGSTLedgerBalance")
        Return CType(ReportYearDb.Member(f, "FLX_3B"), C1.Win.C1FlexGrid.C1FlexGrid)
    End Function

    ''' <summary>
    ''' Book 30 carries three bills. The bills at 5% and 12% make two rows in the output block. Bill
    ''' S3 has rcm '1' and goes to the RCM block, so three rows begin with the book's name. The
    ''' output chart holds CGST 25 + 30 = 55, and holds S3's 5 + 5 = 10 apart as RCM.
    ''' </summary>
    <Fact>
    Public Sub Gst3B_ListsEachSaleBookWithTheTaxOfItsBillsPostedToTheGstAccounts_PerRate()
        Using db As P88YearDb = NewDb("gst3b")
            ' Book 30 (sales): a bill at 5% (taxable 1000, CGST/SGST 25) and one at 12% (500, 30 each),
            ' both posted to the CGST account; a reverse-charge bill goes to the RCM block.
            db.Exec("INSERT INTO accountmaster (trnasid,acname,ac_tr_type) VALUES (30,'SALES BOOK',''),(31,'CGST OUTPUT','VATA');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,mnuactransid,billdate,bill,rcm,taxble_amt,cgst_amt,sgst_amt,cgst_rate,sgst_rate) VALUES " &
                    "(1,1,201,30,'2024-05-10','S1','0',1000,25,25,2.5,2.5),(2,1,201,30,'2024-05-11','S2','0',500,30,30,6,6),(3,1,201,30,'2024-05-12','S3','1',200,5,5,2.5,2.5);" &
                    "INSERT INTO garretra (trnasid,actrnasid,companyid,acdate,menutype,billid,cramount) VALUES " &
                    "(1,31,1,'2024-05-10',201,1,25),(2,31,1,'2024-05-11',201,2,30),(3,31,1,'2024-05-12',201,3,5);")
            InEnGb(Sub()
                       Using f As New GARRETRA.GST.xtraGST3B(db.Name)
                           Dim g As C1.Win.C1FlexGrid.C1FlexGrid = Loaded3B(f)
                           ' Row 0 is the grid's header, so the search starts at 1. StartsWith
                           ' also matches names shown with trailing text, such as the trailing
                           ' space in the preview's "SALES BOOK ".
                           Dim books As List(Of Integer) = Enumerable.Range(1, g.Rows.Count - 1).Where(Function(r) g.GetDataDisplay(r, 0).StartsWith("SALES BOOK")).ToList()
                           ' Output block: one row per rate; RCM block: the reverse-charge bill.
                           Assert.Equal(3, books.Count)
                           ' Columns: 1 is the rate, 2 the taxable value, 4 the CGST, and 7 the
                           ' total GST, which is 25 + 25 = 50 for the 5% bill.
                           Assert.Equal({"5.00", "1000.00", "25.00", "50.00"}, {g.GetDataDisplay(books(0), 1), g.GetDataDisplay(books(0), 2), g.GetDataDisplay(books(0), 4), g.GetDataDisplay(books(0), 7)})
                           Assert.Equal({"12.00", "500.00"}, {g.GetDataDisplay(books(1), 1), g.GetDataDisplay(books(1), 2)})
                           ' The sign is stripped, so the check holds whether the RCM block shows
                           ' the 200 as positive or negative.
                           Assert.Equal("200.00", g.GetDataDisplay(books(2), 2).TrimStart("-"c))
                           ' The output chart: the CGST of the two bills, the reverse-charge GST apart.
                           Dim chart As DataTable = CType(ReportYearDb.Run(f, "GetGSTOutputData"), DataTable)
                           ' The chart has one row per GST type. Select returns the matching rows,
                           ' and the first one's AMOUNT is the type's total.
                           Assert.Equal(55.0, CDbl(chart.Select("GSTTYPE='CGST'")(0)("AMOUNT")))
                           Assert.Equal(10.0, CDbl(chart.Select("GSTTYPE='RCM'")(0)("AMOUNT")))
                       End Using
                   End Sub)
        End Using
    End Sub

    ''' <summary>With two GST payable accounts checked, Load lists the other GST accounts and leaves both payable accounts out.</summary>
    <Fact>
    Public Sub Gst3B_TwoCheckedPayableAccountsAreBothLeftOutOfTheBalances()
        ' Accounts 33 and 34 are both flagged VATA and carry balances of 40 and 60. Once both are
        ' checked as payable accounts, only CGST OUTPUT is left in the balance grid.
        Using db As P88YearDb = NewDb("gst3bpay")
            db.Exec("INSERT INTO accountmaster (trnasid,acname,ac_tr_type) VALUES (31,'CGST OUTPUT','VATA'),(33,'GST PAYABLE A','VATA'),(34,'GST PAYABLE B','VATA');" &
                    "INSERT INTO garretra (trnasid,actrnasid,companyid,acdate,menutype,billid,cramount) VALUES " &
                    "(1,31,1,'2024-05-10',201,1,25),(2,33,1,'2024-05-10',0,0,40),(3,34,1,'2024-05-10',0,0,60);")
            InEnGb(Sub()
                       Using f As New GARRETRA.GST.xtraGST3B(db.Name)
                           ReportYearDb.SetField(f, "_Companyid", 1)
                           ReportYearDb.SetField(f, "_AcYear", "2024-2025")
                           Assert.True(CBool(ReportYearDb.Run(f, "SetCtrls")))
                           CType(ReportYearDb.Member(f, "CMB_COMP"), Control).Text = "TEST TRADERS"
                           ' Two ids in one EditValue, separated by comma and space, tick both
                           ' items of the checked combo.
                           CType(ReportYearDb.Member(f, "CMB_GSTPAYAC"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "33, 34"
                           ReportYearDb.Run(f, "LoadGSTLedgerBalance")
                           Dim bal As C1.Win.C1FlexGrid.C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_GSTBAL"), C1.Win.C1FlexGrid.C1FlexGrid)
                           ' Row 0 is the header. Every other row's first column is an account
                           ' name, so the array lists all accounts in the balance grid.
                           Assert.Equal({"CGST OUTPUT"}, Enumerable.Range(1, bal.Rows.Count - 1).Select(Function(r) bal.GetDataDisplay(r, 0)).ToArray())
                       End Using
                   End Sub)
        End Using
    End Sub

    ''' <summary>The 3B preview's rows name the company's GSTIN as the company window saves it (coexciseno).</summary>
    <Fact>
    Public Sub Gst3B_PreviewNamesTheCompanyGstinOfTheCompanyWindow()
        ' The GSTIN is stored in companymaster's coexciseno column. The print data has to read it
        ' from there for the row to carry it.
        Using db As P88YearDb = NewDb("gst3bgstin")
            db.Exec("UPDATE companymaster SET coexciseno='24AAACA1111A1Z5' WHERE trnasid=1;" &
                    "INSERT INTO accountmaster (trnasid,acname,ac_tr_type) VALUES (30,'SALES BOOK',''),(31,'CGST OUTPUT','VATA');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,mnuactransid,billdate,bill,rcm,taxble_amt,cgst_amt,sgst_amt,cgst_rate,sgst_rate) VALUES (1,1,201,30,'2024-05-10','S1','0',1000,25,25,2.5,2.5);" &
                    "INSERT INTO garretra (trnasid,actrnasid,companyid,acdate,menutype,billid,cramount) VALUES (1,31,1,'2024-05-10',201,1,25);")
            InEnGb(Sub()
                       Using f As New GARRETRA.GST.xtraGST3B(db.Name)
                           Loaded3B(f)
                           ' Generate3BPrintData builds its table from what Loaded3B left in the
                           ' window, so it runs after the load.
                           Dim t As DataTable = CType(ReportYearDb.Run(f, "Generate3BPrintData"), DataTable)
                           Assert.Equal("24AAACA1111A1Z5", t.Rows(0)("COM_GSTIN").ToString)
                       End Using
                   End Sub)
        End Using
    End Sub

    ''' <summary>3B Preview [F6] with no layout file: the company, GSTIN and period on top, each block's books with their amounts, the balance once and no sum of both blocks.</summary>
    <Fact>
    Public Sub Gst3B_PreviewShowsEachBlocksBooksAndTheBalanceOnce()
        ' One sale of 10000 with IGST 500 and one purchase of 6000 with IGST 300. The balance row
        ' is input minus output: 6000 - 10000 = -4000 and 300 - 500 = -200. The test checks the
        ' page's whole text in order, so an extra total row or a second balance row would fail it.
        Using db As P88YearDb = NewDb("gst3bprev")
            db.Exec("UPDATE companymaster SET coexciseno='24AAACA1111A1Z5' WHERE trnasid=1;" &
                    "INSERT INTO menumaster (trnasid,menudesc,menutype,actrnasid) VALUES (1,'PURCHASE',101,31);" &
                    "INSERT INTO accountmaster (trnasid,acname,ac_tr_type) VALUES (30,'SALES BOOK',''),(31,'PURCHASE BOOK',''),(32,'IGST','VATA');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,mnuactransid,billdate,bill,rcm,taxble_amt,igst_amt,igst_rate) VALUES (1,1,201,30,'2024-05-10','S1','0',10000,500,5),(2,1,101,31,'2024-05-11','P1','0',6000,300,5);" &
                    "INSERT INTO garretra (trnasid,actrnasid,companyid,acdate,menutype,billid,cramount,dramount) VALUES (1,32,1,'2024-05-10',201,1,500,0),(2,32,1,'2024-05-11',101,2,0,300);")
            InEnGb(Sub()
                       Using f As New GARRETRA.GST.xtraGST3B(db.Name)
                           Loaded3B(f)
                           ' The handler builds the report that the window's SASPREVIEW control
                           ' holds in its _XtraReport field. PageText then lists that report's
                           ' texts in page order.
                           ReportYearDb.Run(f, "BTN_FORM3B_Click", f, EventArgs.Empty)
                           Dim texts As List(Of String) = ReportLayoutsTests.PageText(CType(ReportYearDb.Member(ReportYearDb.Member(f, "SASPREVIEW"), "_XtraReport"), DevExpress.XtraReports.UI.XtraReport))
                           Assert.Equal(("TEST TRADERS|GSTIN: 24AAACA1111A1Z5|GSTR-3B: 01/04/24 to 31/03/25|BOOK|ASS. VALUE|IGST|CGST|SGST|CESS|TOT. GST|" &
                                         "OUTPUT GST|SALES BOOK |10000.00|500.00|0.00|0.00|0.00|500.00|INPUT GST|PURCHASE BOOK |6000.00|300.00|0.00|0.00|0.00|300.00|" &
                                         "GST BALANCE|-4000.00|-200.00|0.00|0.00|0.00|-200.00").Split("|"c), texts)
                       End Using
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Gst3B_InputListsTheIgstOfThePurchasesOfTheShippedPurchaseMenu()
        ' Two purchases on book 30 post IGST 300 and 190 as debits to account 32. The purchase
        ' book row adds them to 6000 + 3800 = 9800 taxable and 490 IGST.
        Using db As P88YearDb = NewDb("gst3bin")
            ' The purchase menu as tabledata.sql ships it (sw_gstr1 left to the column); two
            ' inter-state purchases posting IGST 300 and 190 to the input IGST account.
            db.Exec("INSERT INTO menumaster (trnasid,menudesc,menutype,actrnasid) VALUES (1,'PURCHASE',101,30);" &
                    "INSERT INTO accountmaster (trnasid,acname,ac_tr_type) VALUES (30,'PURCHASE BOOK',''),(32,'IGST INPUT','VATA');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,mnuactransid,billdate,bill,rcm,taxble_amt,igst_amt,igst_rate) VALUES " &
                    "(1,1,101,30,'2024-05-10','P1','0',6000,300,5),(2,1,101,30,'2024-05-11','P2','0',3800,190,5);" &
                    "INSERT INTO garretra (trnasid,actrnasid,companyid,acdate,menutype,billid,dramount) VALUES (1,32,1,'2024-05-10',101,1,300),(2,32,1,'2024-05-11',101,2,190);")
            InEnGb(Sub()
                       Using f As New GARRETRA.GST.xtraGST3B(db.Name)
                           Dim g As C1.Win.C1FlexGrid.C1FlexGrid = Loaded3B(f)
                           ' Single also checks that exactly one row begins with the purchase
                           ' book's name, because with one rate the book gets a single input row.
                           Dim book As Integer = Enumerable.Range(1, g.Rows.Count - 1).Single(Function(r) g.GetDataDisplay(r, 0).StartsWith("PURCHASE BOOK"))
                           ' Column 2 is the taxable value and column 3 the IGST.
                           Assert.Equal({"9800.00", "490.00"}, {g.GetDataDisplay(book, 2), g.GetDataDisplay(book, 3)})
                           ' No reverse-charge bill: the RCM block's total is nothing.
                           Dim rcm As Integer = Enumerable.Range(1, g.Rows.Count - 1).Single(Function(r) g.GetDataDisplay(r, 0) = "RCM - TOTAL")
                           Assert.Equal({"0.00", "0.00"}, {g.GetDataDisplay(rcm, 2), g.GetDataDisplay(rcm, 3)})
                       End Using
                   End Sub)
        End Using
    End Sub
End Class
