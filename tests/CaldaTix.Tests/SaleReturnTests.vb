' Tests the sale return screen and the shared GST routines of comfunc that its save calls. Most
' tests make a fresh year database from table.sql, seed rows with plain SQL and run one routine or
' private form step. They then read the written columns back with Scalar or from the form's tables
' before dropping the database in Finally. Private form members are reached through
' Masters074Tests' helpers, and the last test drives the whole main window through private static
' helpers of DefaultRowsTests on a year database of its own. A timer closes modal boxes so
' failures end in assertions.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The sale return and credit note (049, salereturnfrm) and the GST rules its save rests on
''' (comfunc): which GST kind a party takes, item-wise GST of an entry line, the tax totals kept
''' with a saved return, the sale bills it refers to, and the purchase return passed on to a
''' reference account. Against a scratch year database loaded from table.sql; needs MariaDB on
''' 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SaleReturnTests

    Private Const ScratchDb As String = "garretra_salereturntest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing standard input ends the script; standard error is read out before the wait
            ' so the client cannot stall on a full pipe.
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' IF EXISTS keeps the Finally blocks from failing when the database was never created.
    ''' </summary>
    Private Shared Sub DropScratch()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Scalar(ByVal conn As MySqlConnection, ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A modal box that a failing step shows is closed, so the test goes on and fails.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        ' Ticks run on the UI thread's message loop, which a modal box keeps pumping, so the box
        ' closes while its ShowDialog holds the test.
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' A company in Gujarat (state code 24, as table.sql seeds the states), a party there (7, its state
    ''' by name) and one in Maharashtra (8, by the state's id), and the GST add/less entries.
    ''' </summary>
    Private Shared Sub SeedStates(ByVal conn As MySqlConnection)
        ' The company's state is stored by name, while party 7 names the same state and party 8
        ' gives a state id, so both forms are exercised.
        Exec(conn, "INSERT INTO companymaster (trnasid,coname,costate) VALUES (1,'CO','GUJARAT');")
        Exec(conn, "INSERT INTO accountmaster (trnasid,acname,acstate) VALUES (7,'LOCAL PARTY','GUJARAT'),(8,'OUTSTATE PARTY','26');")
        ' One add/less entry per GST kind with its own account: IGST 31/91, CGST 32/92, SGST
        ' 33/93; the line-tax test expects these ids copied into the grid.
        Exec(conn, "INSERT INTO addless_master (trnasid,aldescptn,albehavior,actrnasid,companyid,showorder) VALUES (31,'IGST','IGST',91,1,1),(32,'CGST','CGST',92,1,2),(33,'SGST','SGST',93,1,3);")
    End Sub

    <Fact>
    Public Sub GSTKindFollowsThePartysStateAndLineTaxIsWorkedOutFromTheSlab()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                SeedStates(conn)
                Dim cf As New GARRETRA.Common.comfunc(1, "2024-2025", conn)
                ' IGST only for a party of another state, CGST/SGST only for one of the company's.
                Assert.False(cf.ValidateGSTAddLessType("IGST", 1, 7, conn))
                Assert.True(cf.ValidateGSTAddLessType("CGST", 1, 7, conn))
                Assert.True(cf.ValidateGSTAddLessType("IGST", 1, 8, conn))
                Assert.False(cf.ValidateGSTAddLessType("SGST", 1, 8, conn))
                ' ADD is not a GST kind and is accepted for either party.
                Assert.True(cf.ValidateGSTAddLessType("ADD", 1, 8, conn))

                ' A line of 1000 at the 12% slab: 120 IGST out of state, 60 + 60 within it.
                Dim grid As New C1.Win.C1FlexGrid.C1FlexGrid()
                ' A bare grid, on no form, with one fixed row, data in row 1 and columns named as
                ' GSTItemwiseManage reads and writes them.
                grid.Rows.Count = 2 : grid.Rows.Fixed = 1
                Dim names() As String = {"SrNo", "ItemCode", "GST_SGR", "ACC_VALUE", "IGST_RATE", "IGST", "IGST_ALID", "IGST_ACID", "CGST_RATE", "CGST", "CGST_ALID", "CGST_ACID", "SGST_RATE", "SGST", "SGST_ALID", "SGST_ACID", "HSNCODE"}
                grid.Cols.Count = names.Length
                For i As Integer = 0 To names.Length - 1 : grid.Cols(i).Name = names(i) : Next
                ' GST_SGR holds the 12% slab as text and ACC_VALUE 1000 is the base the tax is
                ' worked out on.
                grid(1, "ItemCode") = 5 : grid(1, "GST_SGR") = "12" : grid(1, "ACC_VALUE") = 1000 : grid(1, "HSNCODE") = "5208"
                ' Party 8 is out of state, so all 12% goes to IGST: 1000 × 12 / 100 = 120, CGST
                ' stays 0 and the IGST entry's ids 31 and 91 are written in. The last argument is
                ' the same 24 that SeedStates gives as the company's state code.
                cf.GSTItemwiseManage(True, "10/08/2024", grid, 1, 1, 8, conn, 5, "", 24)
                Assert.Equal(12.0, Val(grid(1, "IGST_RATE")))
                Assert.Equal(120.0, Val(grid(1, "IGST")))
                Assert.Equal(0.0, Val(grid(1, "CGST")))
                Assert.Equal(31, CInt(grid(1, "IGST_ALID")))
                Assert.Equal(91, CInt(grid(1, "IGST_ACID")))
                ' The same row for local party 7: the 12% is split 6 + 6, giving 60 CGST and 60
                ' SGST, and IGST is cleared to 0, so a second call overwrites the first.
                cf.GSTItemwiseManage(True, "10/08/2024", grid, 1, 1, 7, conn, 5, "", 24)
                Assert.Equal(0.0, Val(grid(1, "IGST")))
                Assert.Equal(60.0, Val(grid(1, "CGST")))
                Assert.Equal(60.0, Val(grid(1, "SGST")))
                ' The item-wise postings: one row per GST entry with its base and tax.
                Dim post As DataTable = cf.GetGSTAddLessData(1, 0, grid, conn, "10/08/2024", True, 24)
                Assert.Equal(2, post.Rows.Count)
                Assert.Equal(60.0, CDbl(post.Select("altransid=32")(0)("amount")))
                Assert.Equal(1000.0, CDbl(post.Select("altransid=33")(0)("onamount")))
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SavedReturnKeepsItsTaxTotalsHsnSplitAndTheSaleBillsItRefersTo()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' A return of two lines (600 and 400) with 9% CGST/SGST charged on the bill as add/less rows.
                Exec(conn, "INSERT INTO billmaster (trnasid,menutype,actrnasid,netamount) VALUES (10,701,7,1180);")
                Exec(conn, "INSERT INTO btrans (trnasid,billtransid,hsncode,amount) VALUES (1,10,'5208',600),(2,10,'5208',400);")
                ' The ADD row is not a GST row, so none of its 10 reaches the tax columns checked
                ' below.
                Exec(conn, "INSERT INTO bill_add_less_trans (trnasid,billtransid,behavior,rateamount,amount) VALUES (1,10,'CGST',9,90),(2,10,'SGST',9,90),(3,10,'ADD',0,10);")
                Dim cf As New GARRETRA.Common.comfunc(1, "2024-2025", conn)
                ' CGST 90 and SGST rate 9 come from the GST rows, igst_amt is 0 as there is no
                ' IGST row, and the taxable 1000 equals both the lines' 600 + 400 and netamount
                ' 1180 less the 180 of GST.
                cf.UpdateTaxValuesInBillMaster(10, conn, True)
                Assert.Equal(90D, CDec(Scalar(conn, "SELECT cgst_amt FROM billmaster WHERE trnasid=10")))
                Assert.Equal(9D, CDec(Scalar(conn, "SELECT sgst_rate FROM billmaster WHERE trnasid=10")))
                Assert.Equal(0D, CDec(Scalar(conn, "SELECT igst_amt FROM billmaster WHERE trnasid=10")))
                Assert.Equal(1000D, CDec(Scalar(conn, "SELECT taxble_amt FROM billmaster WHERE trnasid=10")))
                Assert.Equal("1", CStr(Scalar(conn, "SELECT rcm FROM billmaster WHERE trnasid=10")))

                ' The bill's GST is shared over its lines by amount for the HSN summary.
                cf.SplitGSTAmountForHSN(10, Nothing, conn, "")
                Assert.Equal(54D, CDec(Scalar(conn, "SELECT cgst_amt_hsn FROM btrans WHERE trnasid=1")))
                Assert.Equal(36D, CDec(Scalar(conn, "SELECT sgst_amt_hsn FROM btrans WHERE trnasid=2")))

                ' The referred bills' ids and numbers are stored on return 10 as the
                ' comma-separated strings given, with 1180 as rg_amt.
                cf.ManageReturnAndNotes("3,4", "S-3,S-4", 10, "10/08/2024", 701, 1180, conn, Nothing, 1)
                Assert.Equal("3,4", CStr(Scalar(conn, "SELECT rgbillids FROM billmaster WHERE trnasid=10")))
                Assert.Equal("S-3,S-4", CStr(Scalar(conn, "SELECT rg_billno FROM billmaster WHERE trnasid=10")))
                Assert.Equal(1180D, CDec(Scalar(conn, "SELECT rg_amt FROM billmaster WHERE trnasid=10")))
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReturnOfAReferenceAccountMenuIsPassedOnAsItsPurchaseReturn()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' Menu type 601 is tied to account 55, the same id REFERENCE_ACCOUNT_ID is later
                ' set to; return 10 has two lines worth 300 and 200.
                Exec(conn, "INSERT INTO menumaster (trnasid,menutype,actrnasid,menudesc) VALUES (1,601,55,'PURCHASE RETURN');")
                Exec(conn, "INSERT INTO billmaster (trnasid,menutype,actrnasid,voucherno,bill,netamount) VALUES (10,701,7,'3','SR-3',500);")
                Exec(conn, "INSERT INTO btrans (trnasid,billid,amount,pcs) VALUES (1,10,300,3),(2,10,200,2);")
                Dim frm As New salereturn.salereturnfrm(Nothing, ScratchDb, 1, "2024-2025", 1, 0)
                Dim t As Type = frm.GetType()
                ' Kept as a lambda because GeneratePurchaseReturn is invoked twice, both times for
                ' return 10.
                Dim call_ = Sub() t.GetMethod("GeneratePurchaseReturn", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, New Object() {10})
                ' Without a reference account nothing is made.
                call_()
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM billmaster")))
                ' Only this field changes between the two calls, so it alone decides whether a
                ' purchase return is made.
                t.GetField("REFERENCE_ACCOUNT_ID", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, 55)
                call_()
                ' The new header is a type 601 bill of account 55 that names return 10 in
                ' old_billid.
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM billmaster WHERE menutype=601 AND actrnasid=55 AND old_billid=10")))
                Dim newID As Integer = CInt(Scalar(conn, "SELECT trnasid FROM billmaster WHERE menutype=601"))
                ' Its lines add up to the return's 300 + 200 = 500 while return 10 keeps its own
                ' two, so the lines are copied, not moved.
                Assert.Equal(500D, CDec(Scalar(conn, "SELECT SUM(amount) FROM btrans WHERE billid=" & newID)))
                Assert.Equal(2L, CLng(Scalar(conn, "SELECT COUNT(*) FROM btrans WHERE billid=10")))
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The item-wise VAT summary of a return: two 5% lines under different add/less heads (gross 100
    ''' and 200, tax 5 and 10) give one row per head with that head's own totals.
    ''' </summary>
    <Fact>
    Public Sub ItemwiseVATIsSummedPerHeadAtOneRate()
        ' Built against defaultsas, a database this test neither creates nor drops; only the
        ' form's grid and table are used.
        Using closer As Timer = CloseDialogsSoon(), frm As New salereturn.salereturnfrm(Nothing, "defaultsas", 1, "2026-2027", 1, 0)
            Dim entry = CType(Masters074Tests.Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
            Dim names() As String = {"SrNo", "DESC1", "ITEMCODE", "VATPERCENTAGE", "GROSSAMT", "VATAMT", "AL_ID", "AL_AC_ID", "AL_DESC", "KIND"}
            entry.Cols.Count = names.Length : entry.Rows.Count = 3
            For i As Integer = 0 To names.Length - 1 : entry.Cols(i).Name = names(i) : Next
            entry(1, "DESC1") = "COTTON" : entry(1, "ITEMCODE") = 11 : entry(1, "VATPERCENTAGE") = 5 : entry(1, "GROSSAMT") = 100 : entry(1, "VATAMT") = 5
            entry(1, "AL_ID") = 31 : entry(1, "AL_AC_ID") = 91 : entry(1, "AL_DESC") = "VAT 5%" : entry(1, "KIND") = "VAT"
            entry(2, "DESC1") = "SILK" : entry(2, "ITEMCODE") = 12 : entry(2, "VATPERCENTAGE") = 5 : entry(2, "GROSSAMT") = 200 : entry(2, "VATAMT") = 10
            entry(2, "AL_ID") = 32 : entry(2, "AL_AC_ID") = 92 : entry(2, "AL_DESC") = "CST 5%" : entry(2, "KIND") = "VAT"
            ' Two heads at one rate stay apart: AL_ID 31 keeps 100 and 5, AL_ID 32 keeps 200 and
            ' 10, instead of one row of 300 and 15.
            Masters074Tests.Run(frm, "VATSummery")
            Dim vat = CType(Masters074Tests.Member(frm, "ITEMWISE_VAT_TABLE"), DataTable)
            Assert.Equal(2, vat.Rows.Count)
            Assert.Equal(100.0, CDbl(vat.Select("AL_ID=31")(0)("GROSSAMT")))
            Assert.Equal(5.0, CDbl(vat.Select("AL_ID=31")(0)("VATAMT")))
            Assert.Equal(200.0, CDbl(vat.Select("AL_ID=32")(0)("GROSSAMT")))
            Assert.Equal(10.0, CDbl(vat.Select("AL_ID=32")(0)("VATAMT")))
        End Using
    End Sub

    ''' <summary>
    ''' The lines of a return are saved when its first grid row was left without a description.
    ''' </summary>
    <Fact>
    Public Sub ReturnLinesAreSavedWhenTheFirstGridRowHoldsNoItem()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim frm As New salereturn.salereturnfrm(Nothing, ScratchDb, 1, "2024-2025", 1, 0)
                CType(Masters074Tests.Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                ' A cleared first line, then an item line of 3 pieces, 12.5 metres.
                Dim entry = CType(Masters074Tests.Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Row 1 has an empty desc1 and item code 0; row 2 is the line that must be saved.
                Dim names() As String = {"srno", "desc1", "ITEMCODE", "pcs", "qty"}
                entry.Cols.Count = names.Length : entry.Rows.Count = 3
                For i As Integer = 0 To names.Length - 1 : entry.Cols(i).Name = names(i) : Next
                entry(1, 0) = 1 : entry(1, 1) = "" : entry(1, 2) = 0 : entry(1, 3) = 0 : entry(1, 4) = 0
                entry(2, 0) = 2 : entry(2, 1) = "COTTON" : entry(2, 2) = 11 : entry(2, 3) = 3 : entry(2, 4) = 12.5
                Dim services = CType(Masters074Tests.Member(frm, "Services"), RaldaDor.Services.Fetch)
                ' SchemaDataTable is filled from the btrans schema read over the form's own
                ' connection before the save runs.
                frm.GetType().GetField("SchemaDataTable", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, services.GetSchema("btrans", ScratchDb, CType(Masters074Tests.Member(frm, "conn"), MySqlConnection)).Tables(0))

                ' This form's SaveBillTransactions takes four arguments: the billtransid 5 and
                ' three zeros.
                Assert.True(CBool(Masters074Tests.Run(frm, "SaveBillTransactions", 5, 0, 0, 0)))
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM btrans WHERE billtransid=5")))
                ' The return line's 12.5 metres land in pqty, where the sale screen's line puts
                ' them in sqty.
                Assert.Equal(12.5D, CDec(Scalar(conn, "SELECT pqty FROM btrans WHERE billtransid=5")))
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A bill viewed and closed opens again (DefaultRowsTests' company): sale return 1 loaded by its
    ''' voucher number, the window closed, leaves no billreservation row and loads again with no "under
    ''' editing" box; a design-wise sale (a Sales menu of entry type 1, its pad with a design column) viewed
    ''' by Previous and closed too.
    ''' </summary>
    <Fact>
    Public Sub ReturnAndDesignSaleViewedAndClosedLeaveNoReservation()
        ' DefaultRowsTests' private static helpers are called by name, each with its arguments as
        ' an object array.
        Dim helper = Function(name As String, args As Object()) GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
        ' The shared fetch service, shared connection and thread culture are saved before anything
        ' changes them and handed to CloseCompany in Finally.
        Dim oldFetch As RaldaDor.Services.Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Const YearDb As String = "garretra_defrows_20612062"
        helper("LoadByTableBat", {})
        ' Seeds debtor 20, a DESIGN SALE menu of type 202 on template 6, returns 1 and 2 of type
        ' 701 for party 20, and design sale bill 3 of type 202. Template 6 copies input design 2
        ' with an extra DESG child at order 0 given id 90, and the copied children are moved to
        ' ids 30 higher so they do not collide with design 2's own.
        MiscDb.Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                            "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,actrnasid,templateid,shortentry,showasmenu) VALUES (30,'DESIGN SALE',202,'T',3,6,'1','1');" &
                            "CREATE TEMPORARY TABLE t AS SELECT * FROM inputdesign_master WHERE trnasid=2; UPDATE t SET trnasid=6; INSERT INTO inputdesign_master SELECT * FROM t;" &
                            "CREATE TEMPORARY TABLE c AS SELECT * FROM inputdesign_child WHERE MasterTransID=2 LIMIT 1; UPDATE c SET MasterTransID=6, trnasid=90, coldbfield='DESG', coltext='DESIGN', colorder=0;" &
                            "INSERT INTO c SELECT * FROM inputdesign_child WHERE MasterTransID=2; UPDATE c SET MasterTransID=6, trnasid=trnasid+30 WHERE trnasid<90; INSERT INTO inputdesign_child SELECT * FROM c;" &
                            "INSERT INTO billmaster (trnasid, voucherno, bill, challn, billno, coid, menutype, actrnasid, mnuactransid, billdate, lrdate, netamount) VALUES (1,1,'1','R1',1,1,701,20,6,'2061-04-10','2061-04-10',595),(2,2,'2','R2',2,1,701,20,6,'2061-04-11','2061-04-11',645),(3,1,'D1','D1',1,1,202,20,3,'2061-04-10','2061-04-10',500);")
        ' Counts billreservation rows; after each window closes the count must be back to 0.
        Dim reserved = Function() CLng(MiscDb.Rows(YearDb, "SELECT COUNT(*) FROM billreservation").Rows(0)(0))
        Try
            ' Disposing the returned timer at End Using stops the box collection before
            ' CloseCompany runs.
            Using CType(helper("BoxCloser", {shown}), Timer)
                Dim main As MDI_frm_Main = CType(helper("OpenCompany", {}), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                ' Two rounds of open, load voucher 1 and close; the second shows that the first
                ' close left nothing that blocks a reload.
                For i As Integer = 1 To 2
                    main.SalesReturn_trans.DropDownItems(0).PerformClick()
                    ' Single fails the test if the click opened no return window or more than one,
                    ' as it would if a previous round's window had stayed open.
                    Dim f As salereturn.salereturnfrm = main.MdiChildren.OfType(Of salereturn.salereturnfrm).Single()
                    CType(Masters074Tests.Member(f, "txt_VucherNo"), Control).Text = "1"
                    Assert.True(CBool(Masters074Tests.Run(f, "PrepareToLoadExistedBill")), String.Join(" | ", shown))
                    f.Close()
                    Assert.Equal(0L, reserved())
                Next
                ' The design sale's menu item is found by its text, the & marking its access key.
                main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text = "&Design Sale").PerformClick()
                Dim d As SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm = main.MdiChildren.OfType(Of SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm).Single()
                CType(Masters074Tests.Member(d, "btn_Previous"), Button).PerformClick()
                ' txt_Bill's Tag holds the loaded bill's id; 3 is the only type 202 bill seeded.
                Assert.Equal(3, CInt(Val(CType(Masters074Tests.Member(d, "txt_Bill"), Control).Tag)))
                d.Close()
                Assert.Equal(0L, reserved())
                ' Checked once over every box caught in the whole test, the return rounds
                ' included.
                Assert.False(shown.Any(Function(b) b.Contains("under editing")), String.Join(" | ", shown))
            End Using
        Finally
            helper("CloseCompany", {oldFetch, oldConn, oldCulture})
        End Try
    End Sub

End Class
