' These tests drive the sales form and the shared comfunc routines against a MariaDB year database
' that each test builds fresh and drops in its Finally block. Private form members are set and
' private methods are invoked through the Masters074Tests reflection helpers, and the rows written
' are then read back with plain selects. Most tests share the Db name, so the xUnit collection
' runs them one at a time. The last test instead opens a whole company through DefaultRowsTests'
' private helpers and its own year database, and restores the application globals it replaces when
' it finishes.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The sales invoice (050 sales.salesfrm): a bill saved through the form's own SaveInBillMaster
''' (Insert_Bill_Master of table.sql) into a scratch year database loaded from table.sql, found
''' again by its number and voucher, its item rows written, copied to another company, and split among companies; the
''' bill number rules of CheckDuplicateBillNumber, the menu settings the mill gate pass reads, and a
''' bill left by Previous opening again (its edit reservation given back).
''' MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed; message boxes are closed by a
''' timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SalesEntryTests

    ''' <summary>
    ''' Every test except the last one recreates and drops this database. Two of them running at
    ''' once would destroy each other's data.
    ''' </summary>
    Private Const Db As String = "garretra_s50sales"

    Private Shared Function NewSalesForm() As sales.salesfrm
        ' The form is built without a parent and bound to Db. The header grids are then sized by
        ' hand so that the save code finds cells to read.
        Dim f As New sales.salesfrm(Nothing, Db, 1, "2024-2025", 1, 0, 0, "TRADING", False)
        ' The header grids as InitilizeGrd leaves them: misc info 2 x 8, defaults 6 x 2, empty.
        Dim misc As C1.Win.C1FlexGrid.C1FlexGrid = CType(Masters074Tests.Member(f, "flx_Misc"), C1.Win.C1FlexGrid.C1FlexGrid)
        misc.Rows.Count = 2 : misc.Cols.Count = 8
        Dim defs As C1.Win.C1FlexGrid.C1FlexGrid = CType(Masters074Tests.Member(f, "flx_Misc_Defalt"), C1.Win.C1FlexGrid.C1FlexGrid)
        defs.Rows.Count = 6 : defs.Cols.Count = 2
        For r As Integer = 0 To 1
            For c As Integer = 0 To 7
                misc(r, c) = ""
            Next
        Next
        For r As Integer = 0 To 5
            defs(r, 1) = ""
        Next
        ' The loop above blanks all six default cells first, so only row 3 ends up holding a
        ' number (0) rather than an empty string.
        defs(3, 1) = 0 ' pay days
        Return f
    End Function

    ''' <summary>
    ''' Sets the fields that the saved billmaster row is checked against: voucher, bill and challan
    ''' text, and a date formatted in the current culture's short pattern. Menu type 201, master
    ''' account 5 and net amount 1180 come back as menutype, mnuactransid and netamount.
    ''' </summary>
    Private Shared Sub SetBill(ByVal f As sales.salesfrm, ByVal voucher As String, ByVal bill As String)
        CType(Masters074Tests.Member(f, "txt_VucherNo"), Control).Text = voucher
        CType(Masters074Tests.Member(f, "txt_Bill"), Control).Text = bill
        CType(Masters074Tests.Member(f, "txt_Challan"), Control).Text = bill
        CType(Masters074Tests.Member(f, "txtmsk_Date"), Control).Text = New Date(2024, 4, 10).ToString("d")
        f.GetType.GetField("_mnuType", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 201)
        f.GetType.GetField("_mnuMasterAcID", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 5)
        f.GetType.GetField("NET_AMOUNT", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 1180.0)
    End Sub

    ''' <summary>
    ''' Calls SaveInBillMaster with the party and six further arguments. Any trailing ones not
    ''' passed take the defaults below. SaveMaster(f, 3) sends {3, "", "", 0, 0, 0, 0}, and the copy
    ''' call sends {4, "1", "B-1", 2, 201, 0, 6}. The result is the new trnasid.
    ''' </summary>
    Private Shared Function SaveMaster(ByVal f As sales.salesfrm, ByVal party As Integer, ParamArray copy As Object()) As Integer
        Dim args As New List(Of Object) From {party}
        Dim optional_ As Object() = {"", "", 0, 0, 0, 0}
        For i As Integer = 0 To optional_.Length - 1
            args.Add(If(i < copy.Length, copy(i), optional_(i)))
        Next
        Return CInt(Masters074Tests.Run(f, "SaveInBillMaster", args.ToArray()))
    End Function

    <Fact>
    Public Sub InvoiceIsSavedFoundByNumberAndVoucherAndCopiedToAnotherCompany()
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' The disposable timer closes message boxes while the form saves, and the Using stops
            ' it afterwards.
            Using Masters074Tests.CloseDialogsSoon()
                Using f As sales.salesfrm = NewSalesForm()
                    SetBill(f, "7", "a/0007")
                    Dim id As Integer = SaveMaster(f, 3)
                    Assert.True(id > 0)
                    Dim row As DataRow = Masters074Tests.Table("select voucherno,bill,billno,coid,menutype,actrnasid,mnuactransid,netamount from billmaster where trnasid=" & id, Db).Rows(0)
                    Assert.Equal("7", row("voucherno").ToString)
                    ' The bill typed as "a/0007" is stored upper-cased, and billno 7 is taken from
                    ' its number.
                    Assert.Equal("A/0007", row("bill").ToString)
                    Assert.Equal(7, CInt(row("billno")))
                    Assert.Equal(1, CInt(row("coid")))
                    Assert.Equal(201, CInt(row("menutype")))
                    ' The party passed to SaveMaster is stored as actrnasid.
                    Assert.Equal(3, CInt(row("actrnasid")))
                    Assert.Equal(5, CInt(row("mnuactransid")))
                    Assert.Equal(1180D, CDec(row("netamount")))

                    ' Its item rows: each entry grid column goes to the btrans column of its name.
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Masters074Tests.Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                    Dim cols() As String = {"srno", "desc1", "itemcode", "pcs", "qty", "rate", "amount"}
                    ' Column 0 is left unnamed as the fixed column, so the seven named columns
                    ' occupy 1 to 7 of eight.
                    grid.Cols.Count = cols.Length + 1
                    For c As Integer = 0 To cols.Length - 1
                        grid.Cols(c + 1).Name = cols(c)
                    Next
                    ' Row 0 is the header row, which leaves exactly one item row.
                    grid.Rows.Count = 2
                    Dim values() As Object = {"001", "COTTON SHIRT", 11, 2, 2.5, 40, 100}
                    For c As Integer = 0 To cols.Length - 1
                        grid(1, c + 1) = values(c)
                    Next
                    Dim services As RaldaDor.Services.Fetch = CType(Masters074Tests.Member(f, "Services"), RaldaDor.Services.Fetch)
                    ' SaveBillTransactions maps grid columns to btrans by name, so it needs
                    ' btrans's schema in SchemaDataTable before it runs.
                    f.GetType.GetField("SchemaDataTable", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f,
                        services.GetSchema("btrans", Db, CType(Masters074Tests.Member(f, "conn"), MySqlConnection)).Tables(0))
                    Assert.True(CBool(Masters074Tests.Run(f, "SaveBillTransactions", id, 0, 0, 0)))
                    Dim item As DataRow = Masters074Tests.Table("select billtransid,itemcode,desc1,spcs,sqty,rate,amount,menu_type,companyid from btrans", Db).Rows(0)
                    Assert.Equal(id, CInt(item("billtransid")))
                    Assert.Equal(11, CInt(item("itemcode")))
                    Assert.Equal("COTTON SHIRT", item("desc1").ToString)
                    ' The pcs and qty columns land in spcs and sqty rather than in columns of the
                    ' same name.
                    Assert.Equal(2D, CDec(item("spcs")))
                    Assert.Equal(2.5D, CDec(item("sqty")))
                    Assert.Equal(100D, CDec(item("amount")))
                    ' menu_type and companyid do not come from the grid: 201 is the menu type set
                    ' by SetBill and 1 is the company given to the constructor.
                    Assert.Equal(201, CInt(item("menu_type")))
                    Assert.Equal(1, CInt(item("companyid")))

                    ' Found again: its voucher number by id, its id by bill number (the reload
                    ' path of the bill box), and the voucher navigation reaches it.
                    Assert.Equal(7, CInt(Masters074Tests.Run(f, "GetVoucherNo", id)))
                    Using conn As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & Db)
                        conn.Open()
                        Dim cf As New comfunc
                        ' With nothing excluded, the number "A/0007" in company 1 and menu 201 is
                        ' already taken by this bill, so its id comes back.
                        Assert.Equal(id, cf.CheckDuplicateBillNumber("A/0007", 1, 201, 0, 0, conn))
                        ' Passing the bill's own id as the one to exclude reports the number as
                        ' free (0), which is the case of re-saving the same bill.
                        Assert.Equal(0, cf.CheckDuplicateBillNumber("A/0007", 1, 201, 0, id, conn))
                        Dim found As Integer = 0
                        ' Stepping Previous from voucher 8 reaches voucher 7 and writes the bill's
                        ' id into found by reference.
                        Assert.Equal(7, cf.MoveBetweenVouchers(found, comfunc.MoveTo.Previous, 8, 201, 1, 0, "", conn, Nothing, Nothing, Nothing, Nothing))
                        Assert.Equal(id, found)
                        ' Nothing lies after voucher 7 in company 1, so Next returns 0.
                        Assert.Equal(0, cf.MoveBetweenVouchers(found, comfunc.MoveTo.Nextious, 7, 201, 1, 0, "", conn, Nothing, Nothing, Nothing, Nothing))
                    End Using

                    ' The copy option writes the bill in the target company under its own
                    ' voucher and bill numbers, leaving the original as it is.
                    Dim copyID As Integer = SaveMaster(f, 4, "1", "B-1", 2, 201, 0, 6)
                    Assert.True(copyID > id)
                    Dim copied As DataRow = Masters074Tests.Table("select voucherno,bill,billno,coid,actrnasid,mnuactransid from billmaster where trnasid=" & copyID, Db).Rows(0)
                    Assert.Equal("1", copied("voucherno").ToString)
                    Assert.Equal("B-1", copied("bill").ToString)
                    Assert.Equal(1, CInt(copied("billno")))
                    Assert.Equal(2, CInt(copied("coid")))
                    Assert.Equal(4, CInt(copied("actrnasid")))
                    Assert.Equal(6, CInt(copied("mnuactransid")))
                    ' Only two bills exist, which shows the copy added a row and left the original
                    ' unchanged.
                    Assert.Equal(2, Masters074Tests.Table("select trnasid from billmaster", Db).Rows.Count)
                End Using
            End Using
        Finally
            ' The database is dropped even when an assert above fails.
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' The add/less rows of a saved bill, the second one with its rate left blank (rateamount takes
    ''' no NULL), so its insert fails: the save reports failure and none of the bill's add/less rows
    ''' is left behind, not even the first that went in before the failure.
    ''' </summary>
    <Fact>
    Public Sub AddLessSaveFailingOnItsSecondRowLeavesNoAddLessRow()
        Masters074Tests.NewYearDatabase(Db)
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Using f As sales.salesfrm = NewSalesForm()
                    SetBill(f, "7", "a/0007")
                    Dim id As Integer = SaveMaster(f, 3)
                    Assert.True(id > 0)
                    ' The add/less grid as InitilizeGrd lays it out (flxALCols 0..15).
                    Dim alCols() As String = {"SrNo", "Description", "PostInAC", "RateAmount", "OnAmount", "ALAmount", "OutPut", "Remarks", "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceVal", "recpay_id"}
                    ' flxALCols holds a structure. GetValue hands back a boxed copy whose fields
                    ' are set by reflection on the box itself.
                    Dim colsField As Reflection.FieldInfo = f.GetType.GetField("flxALCols", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    Dim al As ValueType = CType(colsField.GetValue(f), ValueType)
                    For i As Integer = 0 To alCols.Length - 1
                        al.GetType.GetField(alCols(i), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).SetValue(al, i)
                    Next
                    ' Without writing the box back, the form would keep its old column indices.
                    colsField.SetValue(f, al)
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Masters074Tests.Member(f, "flx_AddLess"), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' Here the indices start at 0 with no offset, giving one header row and two
                    ' add/less rows.
                    grid.Cols.Count = alCols.Length : grid.Rows.Count = 3
                    Dim rows()() As Object = {New Object() {1, "CGST", "", 9, 1000, 90, 90, "", 21, 31, "", "CGST", "", "", 0, 0},
                                              New Object() {2, "FREIGHT", "", Nothing, 1000, 50, 50, "", 23, 33, "", "ADD", "", "", 0, 0}}
                    For r As Integer = 0 To 1
                        For c As Integer = 0 To alCols.Length - 1
                            grid(r + 1, c) = rows(r)(c)
                        Next
                    Next
                    Assert.False(CBool(Masters074Tests.Run(f, "SaveBillAddLessTransactions", id, 0)))
                    ' No row remains for this bill, so the first row, which went in successfully,
                    ' was undone along with the failure.
                    Assert.Equal(0, Masters074Tests.Table("select trnasid from bill_add_less_trans where billtransid=" & id, Db).Rows.Count)
                End Using
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub BillNumberRule_EmptyIsInvalid_FreeIsZero()
        Masters074Tests.NewYearDatabase(Db)
        Try
            Using conn As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & Db)
                conn.Open()
                Dim cf As New comfunc
                ' A number of only spaces counts as empty and gives -1.
                Assert.Equal(-1, cf.CheckDuplicateBillNumber("  ", 1, 201, 0, 0, conn))
                ' On a fresh database any non-empty number is free and gives 0.
                Assert.Equal(0, cf.CheckDuplicateBillNumber("X-1", 1, 201, 0, 0, conn))
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub BillIsSplitAmongTheCompaniesOfItsItems_Once()
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' Bill 1 in company 1 has three items with ccd '1', '2' and '2'. Bill 2 gives company
            ' 2 an existing voucher '9'.
            Masters074Tests.Exec("INSERT INTO " & Db & ".billmaster (trnasid,coid,companyid,menutype,voucherno,bill,actrnasid,netamount) VALUES (1,1,1,201,'5','S-5',3,600);" &
                                 "INSERT INTO " & Db & ".billmaster (trnasid,coid,companyid,menutype,voucherno,bill) VALUES (2,2,2,201,'9','T-9');" &
                                 "INSERT INTO " & Db & ".btrans (trnasid,billid,companyid,itemcode,amount,ccd) VALUES (1,1,1,11,100,'1'),(2,1,1,12,200,'2'),(3,1,1,13,300,'2');")
            Using conn As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & Db)
                conn.Open()
                Dim cf As New comfunc
                Assert.False(cf.IsBillAutoGenerated(1, conn))
                Assert.True(cf.SlipBillDataToCompanies(1, conn))
                Dim made As DataRow = Masters074Tests.Table("select trnasid,coid,voucherno,netamount,slipvoucher,actrnasid from billmaster where slipvoucher=1", Db).Rows(0)
                Assert.Equal(2, CInt(made("coid")))
                ' Company 2's highest voucher is 9, so the created bill takes 10.
                Assert.Equal("10", made("voucherno").ToString)
                ' The two ccd '2' items add up to 200 + 300 = 500, and the ccd '1' item of 100 is
                ' not carried over.
                Assert.Equal(500D, CDec(made("netamount")))
                ' The party of the source bill, 3, is carried over unchanged.
                Assert.Equal(3, CInt(made("actrnasid")))
                Assert.Equal(2, Masters074Tests.Table("select trnasid from btrans where billid=" & made("trnasid").ToString, Db).Rows.Count)
                Assert.True(cf.IsBillAutoGenerated(1, conn))
                Assert.True(cf.CheckAutoGeneratedInvoice(CInt(made("trnasid")), conn))
                Assert.False(cf.CheckAutoGeneratedInvoice(1, conn))
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub MillGatePassReadsTheMenuSettings()
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' Each menumaster column is read back under a different alias: menudesc as menu_name,
            ' actrnasid as book_id, templateid as ept_id, taka_wise as taka_wise and ewaygen as
            ' gen_eway. The '1' and '0' strings come back as 1 and 0.
            Masters074Tests.Exec("INSERT INTO " & Db & ".menumaster (trnasid,menutype,menudesc,actrnasid,templateid,taka_wise,ewaygen) VALUES (1,205,'MILL SALE',8,4,'1','0');")
            Using conn As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & Db)
                conn.Open()
                Dim r As DataRow = New comfunc().GetMenuTypeData(205, conn).Rows(0)
                Assert.Equal("MILL SALE", r("menu_name").ToString)
                Assert.Equal(8, CInt(r("book_id")))
                Assert.Equal(4, CInt(r("ept_id")))
                Assert.Equal(1, CInt(r("taka_wise")))
                Assert.Equal(0, CInt(r("gen_eway")))
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A bill once viewed opens again: the Sales pad (DefaultRowsTests' company) moves by Previous to
    ''' bill 2 and on to bill 1, which gives bill 2's edit reservation back, so bill 2 opened again by its
    ''' voucher number loads with no "under editing" box.
    ''' </summary>
    <Fact>
    Public Sub BillLeftByPreviousOpensAgainWithoutTheUnderEditingBox()
        ' Invokes a private shared method of DefaultRowsTests by name, with its arguments as an
        ' object array.
        Dim helper = Function(name As String, args As Object()) GetType(DefaultRowsTests).GetMethod(name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, args)
        ' The fetch service, the connection and the thread culture are kept so that CloseCompany
        ' can put them back.
        Dim oldFetch As RaldaDor.Services.Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Const YearDb As String = "garretra_defrows_20612062"
        helper("LoadByTableBat", {})
        ' Two bills for party 20 in company 1 and menu 201, with vouchers 1 and 2, are written
        ' into the year database loaded just above.
        MiscDb.Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                            "INSERT INTO billmaster (trnasid, voucherno, bill, billno, coid, menutype, actrnasid, mnuactransid, billdate, lrdate, netamount) VALUES (1,1,'1',1,1,201,20,3,'2061-04-10','2061-04-10',500),(2,2,'2',2,1,201,20,3,'2061-04-11','2061-04-11',600);")
        Try
            ' BoxCloser closes message boxes and records their text in shown, which is checked at
            ' the end.
            Using CType(helper("BoxCloser", {shown}), Timer)
                Dim main As MDI_frm_Main = CType(helper("OpenCompany", {}), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "&Sales").PerformClick()
                ' Single fails the test unless the Sales menu item opened exactly one sales form.
                Dim f As sales.salesfrm = main.MdiChildren.OfType(Of sales.salesfrm).Single()
                Dim bill As Control = CType(Masters074Tests.Member(f, "txt_Bill"), Control)
                ' The first Previous from the new bill reaches the highest voucher, bill 2.
                ' txt_Bill's Tag holds the id of the loaded bill.
                CType(Masters074Tests.Member(f, "btn_Previous"), Button).PerformClick()
                Assert.Equal(2, CInt(Val(bill.Tag)))
                CType(Masters074Tests.Member(f, "btn_Previous"), Button).PerformClick()
                Assert.Equal(1, CInt(Val(bill.Tag)))
                ' Only bill 1 is still reserved, so moving on from bill 2 gave its reservation
                ' back.
                Assert.Equal("1", String.Join(",", MiscDb.Rows(YearDb, "SELECT billid FROM billreservation").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)))
                CType(Masters074Tests.Member(f, "txt_VucherNo"), Control).Text = "2"
                ' Reloading by voucher 2 succeeds and loads bill 2 again.
                Assert.True(CBool(Masters074Tests.Run(f, "PrepareToLoadExistedBill")))
                Assert.Equal(2, CInt(Val(bill.Tag)))
                ' The recorded box texts are joined into the failure message so that a failing run
                ' shows which box appeared.
                Assert.False(shown.Any(Function(b) b.Contains("under editing")), String.Join(" | ", shown))
            End Using
        Finally
            ' CloseCompany restores the saved globals whether or not the asserts passed.
            helper("CloseCompany", {oldFetch, oldConn, oldCulture})
        End Try
    End Sub

End Class
