' Drives the report windows of the accounting program against scratch MySQL databases and checks
' the tables, grids, files and pages they produce. Each test builds its own database through
' NewDb, seeds it with a few rows through db.Exec, and creates the window on that database. It
' then sets the window's private fields and editor controls through ReportYearDb by their names as
' strings, calls the loading method, and asserts on the result. The thread culture is switched to
' en-GB for each test so that dd/MM/yyyy texts typed into date boxes and the dates shown in grids
' read one way, and it is put back in Finally. Windows that open their own connection have it
' closed through CloseConnection before they are disposed.
Imports System.Globalization
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The report procedures of table.sql through the windows that call them: trial balance
''' (084 xtraTrialBal), TDS challan / register (079 xtraTDSChallan, tds_regtr), the account ledger
''' beside the account list (072 acLister, AC_LEDGER), the pending list (086 xtraPartyPendlst), the
''' final ledger (020 frmFinalLedger), the taka and invoice registers (088 xtraTakaReg,
''' xtraInvoiceReg) and the product stock in detail (087 xtraProStockDetail). Each runs in a
''' scratch year database of P88YearDb (company 1, 2024-2025).
''' </summary>
Public Class ReportProceduresTests

    ''' <summary>
    ''' Every test passes its own suffix, so each one works in a database of its own name and no two
    ''' tests see each other's rows.
    ''' </summary>
    Private Shared Function NewDb(ByVal name As String) As P88YearDb
        Return New P88YearDb("garretra_reports_" & name)
    End Function

    ''' <summary>Closes the connection a window opened for itself (a window never shown is never closed).</summary>
    Private Shared Sub CloseConnection(ByVal f As Form)
        ' The connection is found by the field name "_CONN" as a string, so renaming that field in
        ' a window breaks this helper only when the test runs, not when it compiles.
        CType(ReportYearDb.Member(f, "_CONN"), MySqlConnection).Close()
    End Sub

    ''' <summary>
    ''' Returns the index of the first column whose caption matches exactly, header text included,
    ''' so tests do not depend on column positions that a layout change could shift.
    ''' </summary>
    Private Shared Function Col(ByVal g As C1FlexGrid, ByVal caption As String) As Integer
        For i As Integer = 0 To g.Cols.Count - 1
            If g.Cols(i).Caption = caption Then Return i
        Next
        ' An unknown caption fails the test here with the caption as the message, rather than
        ' reading a wrong column.
        Throw New ArgumentException(caption)
    End Function

    ' Opening 500 Dr of the party against the capital (menutype -1), a sale of 1000 (party Dr,
    ' sales Cr) in May, a receipt of 200 in June (party Cr, cash Dr), a settled account and a
    ' posting of company 2.
    Private Const Ledger As String =
        "INSERT INTO acgroupmaster (trnasid,acgpname,`schedule`) VALUES (1,'SUNDRY DEBTORS','1'),(2,'SALES','2'),(3,'CASH','3');" &
        "INSERT INTO accountmaster (trnasid,acname,actypegrpid,actype) VALUES (10,'PARTY A',1,1),(11,'SALES AC',2,2),(12,'CASH AC',3,1),(13,'SETTLED',1,1),(14,'CAPITAL',3,3);" &
        "INSERT INTO garretra (trnasid,actrnasid,refactrnasid,companyid,acdate,menutype,billid,voucherno,bill,dramount,cramount) VALUES " &
        "(1,10,-1,1,'2024-04-01',-1,-100,'','',500,0),(9,14,-1,1,'2024-04-01',-1,-100,'','',0,500),(2,10,11,1,'2024-05-10',201,1,'1','S1',1000,0),(3,11,10,1,'2024-05-10',201,1,'1','S1',0,1000)," &
        "(4,10,12,1,'2024-06-01',401,0,'7','',0,200),(5,12,10,1,'2024-06-01',401,0,'7','',200,0)," &
        "(6,13,12,1,'2024-05-01',401,0,'8','',100,0),(7,13,12,1,'2024-05-02',401,0,'9','',0,100),(8,10,11,2,'2024-05-11',201,2,'1','X1',999,0);"

    ''' <summary>
    ''' Worked tally from the Ledger rows, from 15/05: PARTY A 1300 Dr and CASH AC 200 Dr make 1500.
    ''' SALES AC 1000 Cr and CAPITAL 500 Cr also make 1500. SETTLED nets to 0 before the period and
    ''' has no movement in it.
    ''' </summary>
    <Fact>
    Public Sub TrialBalance_GivesOpeningPeriodAndClosingPerAccount_DropsSettledAccounts_AndTallies()
        ' Saved before anything else so the Finally below can restore it even if seeding or the
        ' window throws.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("trialbal")
            Try
                ' en-GB makes "15/05/2024" parse as 15 May; under a month-first culture the same
                ' text would fail or mean another date.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                db.Exec(Ledger)
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraTrialBal(db.Name)
                        ' The window reads its company from this private field rather than from a
                        ' control, so it must be set before SetCtrls runs.
                        ReportYearDb.SetField(f, "_CompanyID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "SetCtrls")))
                        ' The group, city and account pickers are emptied. As the assertions show,
                        ' with them empty every account of the company that has a balance still
                        ' comes through.
                        For Each n As String In {"cmbAcGroups", "CMB_CITY", "CMB_ACCOUNT"}
                            CType(ReportYearDb.Member(f, n), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                        Next
                        ' Only company 1 is checked, which keeps the 999 posting of company 2 out
                        ' of every figure.
                        CType(ReportYearDb.Member(f, "cmbCompany"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        ' Starting on 15/05 moves the sale of 10/05 into the opening balance
                        ' instead of the period's debits.
                        CType(ReportYearDb.Member(f, "mskfrmDt"), Control).Text = "15/05/2024"
                        CType(ReportYearDb.Member(f, "mskTodt"), Control).Text = "31/03/2025"

                        Dim t As DataTable = CType(ReportYearDb.Run(f, "GetTrialData", False), DataTable)
                        ' Ordered by account type, group schedule, name; SETTLED (0) is left out.
                        Assert.Equal({"PARTY A", "CASH AC", "SALES AC", "CAPITAL"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("ACCOUNT").ToString).ToArray())
                        ' PARTY A heads the list because its group's schedule '1' sorts before
                        ' CASH AC's '3', and both accounts share actype 1.
                        Dim party As DataRow = t.Rows(0)
                        ' Opening 500 + the May sale before the 15th; June's receipt in the period.
                        Assert.Equal(1500.0, CDbl(party("OPENING")))
                        Assert.Equal(0.0, CDbl(party("DEBIT")))
                        Assert.Equal(200.0, CDbl(party("CREDIT")))
                        ' Closing debit is opening plus period debit minus period credit: 1500 + 0
                        ' − 200 = 1300.
                        Assert.Equal(1300.0, CDbl(party("DRBAL")))
                        ' Row 2 is SALES AC, whose only posting is the 1000 credit of the sale, so
                        ' its closing falls on the credit side.
                        Assert.Equal(1000.0, CDbl(t.Rows(2)("CRBAL")))
                        ' Debit and credit closing columns must sum equal: 1300 + 200 = 1000 + 500
                        ' = 1500.
                        Assert.Equal(t.Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("DRBAL"))), t.Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("CRBAL"))))
                        ' Closed while the window still exists, because disposing the window at
                        ' End Using does not close this connection.
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                ' Restores the culture of the test runner's thread so later tests on it are not
                ' left in en-GB.
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Only rows posted to the account whose ac_tr_type is 'TDSA' are listed, so the sale row on
    ''' SALES AC never appears. The PAN shown is that of the reference account, CONTRACTOR.
    ''' </summary>
    <Fact>
    Public Sub TdsChallan_ListsTheTdsPostingsWithRateBaseAndPan_PendingOnlyThoseWithoutChallan()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("tdschallan")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' TDS of 1% on 10000 from a contractor's bill, and 2% on 5000 already paid by challan.
                db.Exec("INSERT INTO accountmaster (trnasid,acname,ac_tr_type,acpan) VALUES (20,'TDS PAYABLE','TDSA',''),(21,'CONTRACTOR','','ABCPX1234Z'),(22,'SALES AC','','');" &
                        "INSERT INTO garretra (trnasid,actrnasid,refactrnasid,companyid,acdate,menutype,billid,bill,alrate,alonamount,dramount,cramount,tdschalno,tdschaldt) VALUES " &
                        "(1,20,21,1,'2024-05-10',101,1,'P1',1,10000,0,100,'',NULL),(2,20,21,1,'2024-06-10',101,2,'P2',2,5000,0,100,'CH9','2024-07-05')," &
                        "(3,22,21,1,'2024-06-10',201,3,'S1',0,0,0,5000,'',NULL);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Miscellaneous.xtraTDSChallan(db.Name)
                        ReportYearDb.SetField(f, "_COMPNAYID", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "SetCtrl")))
                        ' The grid is fetched before loading, so the same instance is checked
                        ' after each of the two loads.
                        Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_ENTRY"), C1FlexGrid)
                        Assert.True(CBool(ReportYearDb.Run(f, "LoadInvoices")))
                        ' Three rows are the header row plus the two TDS postings, P1 and P2.
                        Assert.Equal(3, g.Rows.Count)
                        ' Data starts at row 1 under the header. Columns are read by fixed index,
                        ' so reordering the grid's columns breaks these checks.
                        Assert.Equal("TDS PAYABLE", g.GetDataDisplay(1, 2))
                        Assert.Equal("10/05/2024", g.GetDataDisplay(1, 3))
                        Assert.Equal("ABCPX1234Z", g.GetDataDisplay(1, 5))
                        Assert.Equal("CONTRACTOR", g.GetDataDisplay(1, 6))
                        ' Val reads the leading number with '.' as the decimal point whatever the
                        ' culture, so "10000.00" or "10000" both give 10000 here.
                        Assert.Equal({1.0, 10000.0, 100.0}, {Val(g.GetDataDisplay(1, 7)), Val(g.GetDataDisplay(1, 8)), Val(g.GetDataDisplay(1, 9))})
                        ' Row 2 is P2, the posting already paid by challan CH9, so its challan
                        ' column is filled.
                        Assert.Equal("CH9", g.GetDataDisplay(2, 10))

                        ' Filter choice 0 keeps only postings with no challan number.
                        CType(ReportYearDb.Member(f, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                        Assert.True(CBool(ReportYearDb.Run(f, "LoadInvoices")))
                        ' Header plus P1 only: P2 drops out because its challan is set.
                        Assert.Equal(2, g.Rows.Count)
                        Assert.Equal("P1", g.GetDataDisplay(1, 4))
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Same Ledger rows, but here the ledger of one account comes through the account list window,
    ''' with a running balance per posting.
    ''' </summary>
    <Fact>
    Public Sub AccountLedger_ListsTheCompanysPostingsWithOpeningFirst_AndRunsTheBalance()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("acledger")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                db.Exec(Ledger)
                ' This window takes an open connection from outside, so the test owns and closes
                ' it through this Using and does not call CloseConnection.
                Using conn As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & db.Name)
                    conn.Open()
                    Using ReportYearDb.CloseDialogsSoon()
                        Using f As New GARRETRA.Listers.acLister(conn)
                            ReportYearDb.SetField(f, "_COMPANYID", 1)
                            ' Sets up the grids before a data source is attached to the list.
                            ReportYearDb.Run(f, "InitializeGrd")
                            ' The party picked in the list opens its ledger (the Ledger button).
                            Dim list As New DataTable
                            list.Columns.Add("P_ID", GetType(Integer))
                            list.Columns.Add("PARTY", GetType(String))
                            ' P_ID 10 is PARTY A's trnasid in accountmaster; the ledger button
                            ' reads the picked row's id from this column.
                            list.Rows.Add(10, "PARTY A")
                            Dim lister As C1FlexGrid = CType(ReportYearDb.Member(f, "flxLister"), C1FlexGrid)
                            lister.DataSource = list
                            ' Row 0 is the header, so 1 selects the only data row.
                            lister.Row = 1
                            ' The click handler is invoked by name with the window as sender, just
                            ' as the button would raise it.
                            ReportYearDb.Run(f, "btnLedger_Click", f, EventArgs.Empty)
                            Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "flxLedger"), C1FlexGrid)
                            Dim bal As Integer = Col(g, "BALANCE")
                            ' Opening, the sale and the receipt; company 2's posting stays out.
                            Assert.Equal(4, g.Rows.Count)
                            ' Running balance: 500 opening, + 1000 sale = 1500, − 200 receipt =
                            ' 1300.
                            Assert.Equal({"500.00", "1500.00", "1300.00"}, {g.GetDataDisplay(1, bal), g.GetDataDisplay(2, bal), g.GetDataDisplay(3, bal)})
                            Assert.Equal("S1", g.GetDataDisplay(2, Col(g, "BIL/CHQ.")))
                            Assert.Equal("SALES AC", g.GetDataDisplay(2, Col(g, "REFERENCE")))
                            Dim tot As C1FlexGrid = CType(ReportYearDb.Member(f, "flxTotal"), C1FlexGrid)
                            ' The totals grid is read with flxLedger's column indexes, so the two
                            ' grids must keep the same column order. Debit 500 + 1000 = 1500,
                            ' credit 200.
                            Assert.Equal("1500.00", tot.GetDataDisplay(0, Col(g, "DEBIT")))
                            Assert.Equal("200.00", tot.GetDataDisplay(0, Col(g, "CREDIT")))
                        End Using
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Pending balance of a bill is net amount plus tot_al minus what was received against it. The
    ''' as-on date filter counts only the receipts up to that date.
    ''' </summary>
    <Fact>
    Public Sub PendingList_GivesEachOpenBillsBalance_AndAsOnADateOnlyTheReceiptsUpToIt()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("pendlist")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' S1: 1000 + 50 added, 300 received (100 in May, 200 in July); S2: 500, settled
                ' in June.
                db.Exec("INSERT INTO accountmaster (trnasid,acname) VALUES (10,'PARTY A');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,netamount,tot_al,recpayamount,upd,recd_vh) VALUES " &
                        "(1,1,201,'2024-05-01','1','S1',10,1000,50,300,'0',''),(2,1,201,'2024-06-01','2','S2',10,500,0,500,'1','5');" &
                        "INSERT INTO recdtrn_trans (trnasid,slipid,billid,typeid,dramount,cramount,billorchqdate) VALUES " &
                        "('1','1',1,-1,0,100,'2024-05-10'),('2','1',1,-1,0,200,'2024-07-10'),('3','2',2,-1,0,500,'2024-06-15');")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraPartyPendlst(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        ReportYearDb.SetField(f, "_CONATURE", "")
                        ' Points the layout path at the temp folder and leaves the file name
                        ' empty.
                        ReportYearDb.SetField(f, "_REPX_PATH", IO.Path.GetTempPath())
                        ReportYearDb.SetField(f, "_REPX_FILE", "")
                        ' SetCtrls fills the pickers first; the values set below would otherwise
                        ' be replaced by its defaults.
                        ReportYearDb.Run(f, "SetCtrls")
                        ' No condition rows: SetCtrls means index 0 (NONE), which the stand-in's sorted
                        ' list shows as the first column name.
                        For Each n As String In {"CMB_COND_FLDS1", "CMB_COND_FLDS2"}
                            CType(ReportYearDb.Member(f, n), Control).Text = "NONE"
                        Next
                        ' Only company 1's bills are taken.
                        CType(ReportYearDb.Member(f, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        ' The date that the as-on filter cuts receipts at, 30/06/2024.
                        CType(ReportYearDb.Member(f, "txtToDate"), DevExpress.XtraEditors.BaseEdit).EditValue = New Date(2024, 6, 30)

                        ' PENDING: the open bill with its balance left.
                        Dim t As DataTable = CType(ReportYearDb.Run(f, "PropulatePendingReport", False), DataTable)
                        ' S2 is left out: its upd is '1' and its 500 was fully received.
                        Assert.Equal({"S1"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BNO").ToString).ToArray())
                        ' S1: 1000 + 50 − 300 received = 750, and the common balance column
                        ' agrees.
                        Assert.Equal(750.0, CDbl(t.Rows(0)("BALANCE")))
                        Assert.Equal(750.0, CDbl(t.Rows(0)("RECTRN_BAL_COMN")))

                        ' AS ON DATE 30/06: July's 200 not yet received, S2 already settled.
                        CType(ReportYearDb.Member(f, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 7
                        ' Choice 7 is the as-on-date filter. Only May's 100 counts, so 1050 − 100
                        ' = 950.
                        t = CType(ReportYearDb.Run(f, "PropulatePendingReport", False), DataTable)
                        ' S2 stays out even as on 30/06, since its receipt of 15/06 falls before
                        ' that date.
                        Assert.Equal({"S1"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BNO").ToString).ToArray())
                        Assert.Equal(950.0, CDbl(t.Rows(0)("BALANCE")))
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Unlike the account ledger, the balance here starts again for each account of the chosen
    ''' group rather than running on across accounts.
    ''' </summary>
    <Fact>
    Public Sub FinalLedger_OfAGroup_GivesEachAccountsOpeningAndPostingsWithItsRunningBalance()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The window writes its data file into the layout path, so the test gives it a temp folder
        ' of its own and creates it first.
        Dim layouts As String = IO.Path.Combine(IO.Path.GetTempPath(), "garretra_reports_fledger")
        IO.Directory.CreateDirectory(layouts)
        Using db As P88YearDb = NewDb("fledger")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                db.Exec(Ledger)
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Xtra.frmFinalLedger(db.Name)
                        ReportYearDb.SetField(f, "_CompanyID", 1)
                        ReportYearDb.SetField(f, "_LayOutPath", layouts)
                        CType(ReportYearDb.Member(f, "txtFrom"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "txtTo"), Control).Text = "31/03/2025"
                        CType(ReportYearDb.Member(f, "cmbCompany"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        ' Group 1 is SUNDRY DEBTORS, which holds PARTY A and SETTLED. CASH, SALES
                        ' and CAPITAL sit in other groups and stay out.
                        CType(ReportYearDb.Member(f, "cmbGroups"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        CType(ReportYearDb.Member(f, "cmbParties"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                        ' ReadData writes its rows as FLedger.xml into the layout folder, which is
                        ' read back below.
                        ReportYearDb.Run(f, "ReadData")

                        Dim ds As New DataSet
                        ds.ReadXml(IO.Path.Combine(layouts, "FLedger.xml"))
                        Dim rows = ds.Tables(0).Rows.Cast(Of DataRow).ToList()
                        ' PARTY A: opening 500, the sale, the receipt (company 2's sale stays out);
                        ' SETTLED: 100 in and out. Both of the group's accounts, each on its own.
                        Assert.Equal({"PARTY A", "PARTY A", "PARTY A", "SETTLED", "SETTLED"}, rows.Select(Function(r) CStr(r("PARTY"))).ToArray())
                        ' PARTY A runs 500, 1500, 1300. SETTLED restarts at its own 100 and
                        ' returns to 0, rather than continuing from 1300.
                        Assert.Equal(New Double() {500, 1500, 1300, 100, 0}, rows.Select(Function(r) CDbl(r("BALANCE"))).ToArray())
                        Assert.Equal("OPENING", CStr(rows(0)("BILL")))
                        Assert.Equal("S1", CStr(rows(1)("BILL")))
                        ' 1300 is a debit balance, so the receipt row is marked Dr.
                        Assert.Equal("Dr", CStr(rows(2)("DRCR")))
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The GOUT row's contakarow equals the second purchase row's takarow, which is how taka 12
    ''' counts as sent on.
    ''' </summary>
    <Fact>
    Public Sub TakaRegister_ListsEachTakaOfTheBills_PendingOnlyThoseStillInStock()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("takareg")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' A grey purchase of two takas, one of them since sent on (no balance left).
                db.Exec("INSERT INTO accountmaster (trnasid,acname) VALUES (10,'WEAVER');INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'GREY');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,takacleared) VALUES (1,1,101,'2024-05-01','1','P1',10,'0'),(2,1,3201,'2025-04-10','1','MO1',10,'0');" &
                        "INSERT INTO takas (trnasid,trtype,takarow,contakarow,billid,itemcode,takano,pcs,qty) VALUES " &
                        "(1,'GPUR','000000000001.001','',1,1,11,1,100),(2,'GPUR','000000000001.002','',1,1,12,1,90),(3,'GOUT','000000000002.001','000000000001.002',2,1,12,1,90);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraTakaReg(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        ReportYearDb.SetField(f, "_REPX_PATH", IO.Path.GetTempPath())
                        ReportYearDb.SetField(f, "_REPX_FILE", "")
                        ReportYearDb.Run(f, "SetCtrls")
                        CType(ReportYearDb.Member(f, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        Dim filters As DevExpress.XtraEditors.RadioGroup = CType(ReportYearDb.Member(f, "rbFilters"), DevExpress.XtraEditors.RadioGroup)

                        ' Choice 1 lists every purchased taka whether or not it has gone out.
                        filters.SelectedIndex = 1
                        ' GetTakaRegister is public and is called directly; only the purchase
                        ' takas 11 and 12 come back, not the GOUT row.
                        Dim all As DataTable = f.GetTakaRegister(False)
                        Assert.Equal(New Double() {11, 12}, all.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("TAKA_NO"))).ToArray())
                        Assert.Equal(New Double() {100, 90}, all.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("QTY"))).ToArray())
                        Assert.Equal("WEAVER", all.Rows(0)("PARTY").ToString)

                        ' Choice 0 keeps only takas with quantity still in stock.
                        filters.SelectedIndex = 0
                        Dim pending As DataTable = f.GetTakaRegister(False)
                        ' Only taka 11 is left: taka 12's 90 was consumed by the GOUT row linked
                        ' to it.
                        Assert.Equal(New Double() {100}, pending.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("BAL_QTY"))).ToArray())
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The bill amount is the add/less row's onamount. Add/less and payments are signed, and the
    ''' balance is their sum.
    ''' </summary>
    <Fact>
    Public Sub InvoiceRegister_SumsEachBillsAmountAddLessAndPayments_IntoItsBalance()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("invreg")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' S1: 1000 net after a trade discount of 50, 600 received; S2: 500, nothing received.
                db.Exec("INSERT INTO accountmaster (trnasid,acname) VALUES (10,'PARTY A');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,netamount,upd) VALUES " &
                        "(1,1,201,'2024-05-01','1','S1',10,1000,'0'),(2,1,201,'2024-06-01','2','S2',10,500,'0');" &
                        "INSERT INTO addless_master (trnasid,aldescptn) VALUES (1,'Trade Disc');" &
                        "INSERT INTO bill_add_less_trans (trnasid,billtransid,altransid,amount,onamount,recpay_id) VALUES (1,1,1,-50,1050,0);" &
                        "INSERT INTO recdtrn (trnasid,transdate,voucherno,actransid,companyid) VALUES (5,'2024-06-05','9',10,1);" &
                        "INSERT INTO recdtrn_trans (trnasid,slipid,billid,typeid,dramount,cramount) VALUES ('1','5',1,-1,0,600);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraInvoiceReg(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        ReportYearDb.SetField(f, "_REPX_PATH", IO.Path.GetTempPath())
                        ReportYearDb.SetField(f, "_REPX_FILE", "")
                        ReportYearDb.Run(f, "SetCtrls")
                        CType(ReportYearDb.Member(f, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        ' Under this choice both the partly paid S1 and the unpaid S2 come
                        ' through.
                        CType(ReportYearDb.Member(f, "rbFilters"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 3

                        Dim t As DataTable = CType(ReportYearDb.Run(f, "PropulateReport", False), DataTable)
                        Assert.Equal({"S1", "S2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BNO").ToString).ToArray())
                        ' 1050 is the onamount of S1's add/less row, the amount before the 50
                        ' discount.
                        Assert.Equal(1050.0, CDbl(t.Rows(0)("_BILLAMT")))
                        Assert.Equal(-50.0, CDbl(t.Rows(0)("_TRADE_DISC")))
                        Assert.Equal(-600.0, CDbl(t.Rows(0)("_PAYMENT")))
                        ' 1050 − 50 − 600 = 400.
                        Assert.Equal(400.0, CDbl(t.Rows(0)("BALANCE")))
                        ' TOT_LESS gathers the add/less amounts of the bill, here only the −50
                        ' trade discount.
                        Assert.Equal(-50.0, CDbl(t.Rows(0)("TOT_LESS")))
                        ' S2 has no add/less and no receipt, so its balance is its net 500.
                        Assert.Equal(500.0, CDbl(t.Rows(1)("BALANCE")))
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The add/less column is named from aldescptn, so a description with a dot and a percent sign
    ''' must still map to a column that the printed page fills.
    ''' </summary>
    <Fact>
    Public Sub InvoiceRegister_AddLessNamedWithADot_ShowsItsAmountAndTotal_InItsColumn()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("invregdot")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' S1: 1000 with CGST 2.5% of 25 added; the add/less column is "_CGST_2.5%".
                db.Exec("INSERT INTO accountmaster (trnasid,acname) VALUES (10,'PARTY A');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,netamount,upd) VALUES (1,1,201,'2024-05-01','1','S1',10,1025,'0');" &
                        "INSERT INTO addless_master (trnasid,aldescptn) VALUES (1,'CGST 2.5%');" &
                        "INSERT INTO bill_add_less_trans (trnasid,billtransid,altransid,amount,onamount,recpay_id) VALUES (1,1,1,25,1000,0);")
                ' The folder under the application directory is created before printing, since
                ' PrintCall looks there for the register's layout.
                IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "INVREG"))
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraInvoiceReg(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        ReportYearDb.SetField(f, "_REPX_PATH", IO.Path.GetTempPath())
                        ReportYearDb.SetField(f, "_REPX_FILE", "")
                        ReportYearDb.Run(f, "SetCtrls")
                        CType(ReportYearDb.Member(f, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        CType(ReportYearDb.Member(f, "rbFilters"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 3
                        ' PrintCall builds the report into the window's _xtraPaymntRegrepo field,
                        ' which is read below rather than shown.
                        ReportYearDb.Run(f, "PrintCall", False)
                        ' PageText and AssertRow are shared helpers of ReportLayoutsTests that
                        ' read the rendered page as text and match a row's cells in order.
                        Dim page As List(Of String) = ReportLayoutsTests.PageText(CType(ReportYearDb.Member(f, "_xtraPaymntRegrepo"), DevExpress.XtraReports.UI.XtraReport))
                        ' The 25.00 under the CGST column shows the dotted name was matched.
                        ' 1000.00 + 25.00 = 1025.00.
                        ReportLayoutsTests.AssertRow(page, "PARTY A", "1000.00", "25.00", "1000.00", "0.00", "1025.00")
                        ' The total row leaves the text columns empty and repeats the bill's sums,
                        ' since only one bill is printed.
                        ReportLayoutsTests.AssertRow(page, "TOTAL", "", "", "", "", "1000.00", "25.00", "1000.00", "0.00", "1025.00")
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Opening takes the item opening plus movements before the from date; inward and outward are
    ''' the movements from that date on.
    ''' </summary>
    <Fact>
    Public Sub ProductStockDetail_GivesOpeningInOutAndClosingPerItem_OfTheChosenProducts()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("stkdetail")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' COTTON: 10 opening, 5 bought in April, 3 sold in May; SILK: 7 bought in June.
                db.Exec("INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'COTTON'),(2,'SILK');" &
                        "INSERT INTO itemopeningmst (trnasid,itemid,companyid,opmeters,oppieces) VALUES (1,1,1,10,1);" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate) VALUES (1,1,101,'2024-04-10'),(2,1,201,'2024-05-10'),(3,1,101,'2024-06-10');" &
                        "INSERT INTO btrans (trnasid,billtransid,itemcode,pqty,sqty,ppcs,spcs,amount) VALUES (1,1,1,5,0,1,0,50),(2,2,1,0,3,0,1,60),(3,3,2,7,0,1,0,70);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraProStockDetail(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        ReportYearDb.SetField(f, "_REPX_PATH", IO.Path.GetTempPath())
                        ReportYearDb.SetField(f, "_REPX_FILE", "")
                        Assert.True(CBool(ReportYearDb.Run(f, "SetCtrls")))
                        CType(ReportYearDb.Member(f, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        ' From 01/05, so April's purchase of 5 falls into the opening rather than
                        ' inward.
                        CType(ReportYearDb.Member(f, "TXT_FRM_DT"), Control).Text = "01/05/2024"
                        Dim stockOn As DevExpress.XtraEditors.RadioGroup = CType(ReportYearDb.Member(f, "RB_STK_ON"), DevExpress.XtraEditors.RadioGroup)
                        ' Choice 0 counts quantity (opmeters, pqty, sqty); choice 1 below counts
                        ' pieces.
                        stockOn.SelectedIndex = 0

                        Dim t As DataTable = f.GetStockData(False)
                        Assert.Equal({"COTTON", "SILK"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("DESC1").ToString).ToArray())
                        ' COTTON: opening 10 + 5 = 15, no inward after 01/05, 3 out in May,
                        ' closing 15 − 3 = 12.
                        Assert.Equal(New Double() {15, 0, 3, 12}, {CDbl(t.Rows(0)("OPENING")), CDbl(t.Rows(0)("INWARD")), CDbl(t.Rows(0)("OUTWARD")), CDbl(t.Rows(0)("CLOSING"))})
                        ' SILK has no opening row; its June purchase of 7 becomes its closing.
                        Assert.Equal(7.0, CDbl(t.Rows(1)("CLOSING")))

                        ' One product chosen; in pieces.
                        Dim products As DevExpress.XtraEditors.CheckedComboBoxEdit = CType(ReportYearDb.Member(f, "CHK_CMB_PRODUCT"), DevExpress.XtraEditors.CheckedComboBoxEdit)
                        ' "1" is COTTON's trnasid, so SILK drops out.
                        products.EditValue = "1"
                        stockOn.SelectedIndex = 1
                        t = f.GetStockData(False)
                        Assert.Equal({"COTTON"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("DESC1").ToString).ToArray())
                        ' In pieces: opening 1 + 1 = 2, one piece sold, closing 2 − 1 = 1.
                        Assert.Equal(New Double() {2, 0, 1, 1}, {CDbl(t.Rows(0)("OPENING")), CDbl(t.Rows(0)("INWARD")), CDbl(t.Rows(0)("OUTWARD")), CDbl(t.Rows(0)("CLOSING"))})
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The pending filter must still apply the condition rows, so only the matching party's takas
    ''' come back.
    ''' </summary>
    <Fact>
    Public Sub TakaRegister_PendingOnly_KeepsTheConditionFilter()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As P88YearDb = NewDb("takacond")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' Grey purchases of two parties, each taka still in stock.
                db.Exec("INSERT INTO accountmaster (trnasid,acname) VALUES (10,'WEAVER'),(11,'DYER');INSERT INTO itemmaster (trnasid,itemname) VALUES (1,'GREY');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,takacleared) VALUES (1,1,101,'2024-05-01','1','P1',10,'0'),(2,1,101,'2024-05-02','2','P2',11,'0');" &
                        "INSERT INTO takas (trnasid,trtype,takarow,contakarow,billid,itemcode,takano,pcs,qty) VALUES " &
                        "(1,'GPUR','000000000001.001','',1,1,11,1,100),(2,'GPUR','000000000002.001','',2,1,12,1,90);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraTakaReg(db.Name)
                        ReportYearDb.SetField(f, "_COMPANYID", 1)
                        ReportYearDb.SetField(f, "_REPX_PATH", IO.Path.GetTempPath())
                        ReportYearDb.SetField(f, "_REPX_FILE", "")
                        ReportYearDb.Run(f, "SetCtrls")
                        CType(ReportYearDb.Member(f, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                        ' Pending only, as in the register test above.
                        CType(ReportYearDb.Member(f, "rbFilters"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 0
                        CType(ReportYearDb.Member(f, "CMB_COND_FLDS2"), Control).Text = "NONE"
                        ' Condition 1 is PARTY CONTAINS "DYER", with condition 2 off, which leaves
                        ' WEAVER's taka out.
                        CType(ReportYearDb.Member(f, "CMB_COND_FLDS1"), Control).Text = "PARTY"
                        CType(ReportYearDb.Member(f, "CMB_COND_TYPE1"), Control).Text = "CONTAINS"
                        CType(ReportYearDb.Member(f, "TXT_COND_TEXT1"), Control).Text = "DYER"
                        Dim t As DataTable = f.GetTakaRegister(False)
                        ' Both takas are still in stock, so only the condition removes WEAVER's
                        ' row.
                        Assert.Equal({"DYER"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("PARTY").ToString).ToArray())
                        CloseConnection(f)
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

End Class
