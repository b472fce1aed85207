' Drives the program's own windows against a scratch MariaDB year database to check that a freshly
' loaded company gets usable default menus and that typed sales, handwork outward and outward
' bills reach billmaster, btrans and the ledger table. Each test runs LoadByTableBat first, then
' OpenCompany inside a Try whose Finally calls CloseCompany. CloseCompany puts back the
' InitializeApp globals, the culture and the connection saved at the test's start, then drops the
' database. A BoxCloser timer runs the whole time, so a modal box never blocks the test; the text
' of each box it closes is kept for the asserts.
Imports System.Globalization
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' A new company's year database as table.bat loads it (table.sql, then the default rows of
''' tabledata.sql): opened in the main window (105 MDI_frm_Main), its Transactions and Inventories
''' menus hold the default entries and each opens its window without an error box; and a sales bill
''' typed into the default Sales pad (050 sales.salesfrm) is saved by its Save button, found again
''' by the pad's Previous button, changed and saved again, with its bill, item and ledger rows.
''' MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DefaultRowsTests

    ''' <summary>
    ''' Scratch year database shared by every test here; LoadByTableBat drops and recreates it and
    ''' CloseCompany drops it, so tests in this class must not run at the same time.
    ''' </summary>
    Private Const YearDb As String = "garretra_defrows_20612062"

    ''' <summary>Runs table.bat beside the program as compmstform does (no password word).</summary>
    Private Shared Sub LoadByTableBat()
        ' Starts table.bat from an empty database, so rows left by an earlier run cannot change
        ' the defaults being tested.
        Exec("", "DROP DATABASE IF EXISTS " & YearDb & "; CREATE DATABASE " & YearDb & ";")
        Dim dir As String = IO.Path.GetDirectoryName(GetType(MDI_frm_Main).Assembly.Location)
        ' The arguments are, in order: client program, host, port, user, database and the path of
        ' table.sql, all found beside the program's assembly.
        Dim psi As New ProcessStartInfo("sh", """" & IO.Path.Combine(dir, "table.bat") & """ mysql 127.0.0.1 3310 root " & YearDb & " """ & IO.Path.Combine(dir, "table.sql") & """")
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' Standard error is read to the end before WaitForExit, so a full pipe cannot leave
            ' the script blocked while the test waits for it.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.bat fails: " & err)
        End Using
    End Sub

    ''' <summary>Opens the company in the main window; the caller's Finally runs CloseCompany.</summary>
    Private Shared Function OpenCompany() As MDI_frm_Main
        ' Delete then insert, so a rerun after a failed cleanup still leaves exactly one company
        ' row pointing at YearDb.
        Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';" &
             "INSERT INTO existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature) VALUES (90612,'DEFROWS TEXTILES','DT',1,'2061-2062','" & YearDb & "','TRADERS');")
        ' The year runs from 2061-04-01 to 2062-03-31; the bill dates used later (10 and 15 June
        ' 2061) fall inside it.
        Exec(YearDb, "INSERT INTO companymaster (trnasid, coname, fromdt, todate, decimals, conaturebuss) VALUES (1,'DEFROWS TEXTILES','2061-04-01','2062-03-31','2',3);")
        ' en-GB reads typed dates day first, so "15/06/2061" in the pads is 15 June; CloseCompany
        ' restores the previous culture.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        InitializeApp.gblUserID = 2 ' ADMIN of defaultsas.usermster
        InitializeApp.service_fetch = New Fetch("defaultsas")
        ' A fresh connection becomes the program's global one; CloseCompany closes it and puts the
        ' caller's connection back.
        InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
        InitializeApp.mysql_conn.Open()
        ' Shown, so that its MDI children get their windows.
        Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
        main.Show()
        ' Name and year must match the existedcompanyinfo row inserted above, or OpenCompany
        ' returns False and the test stops here.
        Assert.True(main.OpenCompany("defrows textiles", "2061-2062"))
        ' Called once the company is open, before any menu is filled or clicked.
        Call New Utilities.MDIForm().SetMenuStrip(True, "")
        Return main
    End Function

    Private Shared Sub CloseCompany(ByVal oldFetch As Fetch, ByVal oldConn As MySqlConnection, ByVal oldCulture As CultureInfo)
        ' The list is copied first, because closing a form changes Application.OpenForms while it
        ' is being walked.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not TypeOf f Is MDI_frm_Main Then f.Close()
        Next
        ' The main window is the shared default instance, so it is hidden rather than closed; the
        ' next OpenCompany shows it again.
        Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main.Hide()
        Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
        InitializeApp.service_fetch = oldFetch
        InitializeApp.mysql_conn = oldConn
        ' The company, user and name globals go back to their empty values, so a later test cannot
        ' use this company by mistake.
        InitializeApp.gblCompanyID = 0
        InitializeApp.gblUserID = 0
        InitializeApp.gblCompanyName = ""
        Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';")
        ' Pooled connections are released before the drop, so none of them is still using the
        ' database being dropped.
        MySqlConnection.ClearAllPools()
        Exec("", "DROP DATABASE IF EXISTS " & YearDb)
    End Sub

    ''' <summary>Closes modal boxes, noting their text.</summary>
    Private Shared Function BoxCloser(ByVal shown As List(Of String)) As Timer
        ' A Windows Forms timer ticks on the UI thread, and a modal box pumps messages, so the
        ' tick fires while ShowDialog is waiting.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       ' The title and message are recorded before closing; tests
                                       ' compare counts of this list before and after an action to
                                       ' find new boxes.
                                       shown.Add(f.Text & ": " & BoxText(f))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        ' The caller disposes the returned timer with Using, which stops it when the test body
        ' ends.
        t.Start()
        Return t
    End Function

    ''' <summary>The message of a box: Mono's MessageBox form keeps it in a field, not in a control.</summary>
    Private Shared Function BoxText(ByVal f As Form) As String
        Dim texts As New List(Of String)
        ' Only non-public instance String fields that are not Nothing are read; other fields are
        ' skipped.
        For Each fi As Reflection.FieldInfo In f.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If fi.FieldType Is GetType(String) AndAlso fi.GetValue(f) IsNot Nothing Then texts.Add(CStr(fi.GetValue(f)))
        Next
        ' The text of each child control is added after the fields, so button captions also appear
        ' in the joined text.
        texts.AddRange(f.Controls.Cast(Of Control).Select(Function(c) c.Text))
        Return String.Join(" ", texts)
    End Function

    <Fact>
    Public Sub NewYearDatabaseFillsTheMenusAndEachDefaultEntryOpensItsWindow()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Dim faults As New List(Of String)
        LoadByTableBat()
        Try
            ' The box closer covers OpenCompany and every click below; leaving the Using stops it
            ' before CloseCompany runs.
            Using BoxCloser(shown)
                Dim main As MDI_frm_Main = OpenCompany()
                ' Both drop-downs are filled from the new database's menu rows before they are
                ' checked.
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.AddMenuMaster_Inventories_MenuDropDown()
                Dim menus As ToolStripMenuItem() = {main.Purchase_Trns, main.Sales_Trns, main.Payment_Trans, main.Receipt_Trans, main.Journal_trans,
                    main.PurchaseReturn_trans, main.SalesReturn_trans, main.DebitNote_trans, main.CreditNote_Trans, main.PurchaseOrderTS, main.SaleOrderTS,
                    main.tsm_inv_Purchase, main.tsm_inv_Sales, main.tsm_inv_Inward, main.tsm_inv_Outward,
                    main.inv_mill_out_TS, main.inv_mill_in_TS, main.inv_handwork_out_TS, main.inv_handwork_in_TS,
                    main.tsm_inv_Production, main.tsm_inv_Consumption, main.tsm_inv_cutingcrd}
                For Each m As ToolStripMenuItem In menus
                    ' An empty drop-down means table.sql or the default rows gave that menu no
                    ' entries.
                    Assert.True(m.DropDownItems.Count > 0, m.Text & " is empty")
                    ' Copied first, so a handler that changes the drop-down cannot break the loop.
                    For Each item As ToolStripItem In m.DropDownItems.Cast(Of ToolStripItem).ToList()
                        ' Snapshot of every window before the click; an MDI child can appear in
                        ' both collections.
                        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form).Concat(main.MdiChildren))
                        Dim boxes As Integer = shown.Count
                        item.PerformClick()
                        ' Lets the new window load and lets the timer close any box the load
                        ' raised.
                        Application.DoEvents()
                        ' The new windows are the difference from the snapshot; Distinct drops a
                        ' child listed both as an open form and as an MDI child.
                        Dim opened As List(Of Form) = Application.OpenForms.Cast(Of Form).Concat(main.MdiChildren).Distinct().Where(Function(f) Not before.Contains(f)).ToList()
                        ' An entry fails if it opens no window or raises any box; faults are
                        ' collected, so one run reports every bad entry at once.
                        If opened.Count = 0 OrElse shown.Count > boxes Then faults.Add(m.Text & " > " & item.Text & " (" & opened.Count & " windows): " & String.Join(" | ", shown.Skip(boxes)))
                        ' Each new window is closed and disposed, so the next entry starts from
                        ' the same set of open forms.
                        For Each f As Form In opened
                            f.Close()
                            f.Dispose()
                        Next
                    Next
                Next
                Assert.True(faults.Count = 0, String.Join(vbLf, faults))
            End Using
        Finally
            CloseCompany(oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    <Fact>
    Public Sub PreviousYearMenusOfThePendingListImportAreListedInTheTransactionsMenu()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        LoadByTableBat()
        Try
            Using BoxCloser(shown)
                Dim main As MDI_frm_Main = OpenCompany()
                ' The menus that Data > Import from Previous Year > Pending List adds when it finishes.
                Dim imp As New GARRETRA.Win.winimpform(YearDb)
                Run(imp, "GenerateMenus")
                Run(imp, "CloseMeNow")
                ' The Transactions menus are rebuilt from the database, so entries added by
                ' GenerateMenus now show in them.
                main.AddMenuMaster_Transaction_MenuDropDown()
                ' No box may have been raised during generation or while the menus were rebuilt.
                Assert.True(shown.Count = 0, String.Join(vbLf, shown))
                ' The ampersand marks the access key, so the test matches the item's full Text.
                Assert.Contains("&Previous Year Purchases", main.Purchase_Trns.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                Assert.Contains("&Previous Year Sales", main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                Assert.Contains("&Previous Year (Part Paid)", main.Payment_Trans.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                Assert.Contains("&Previous Year (Part Paid)", main.Receipt_Trans.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            End Using
        Finally
            CloseCompany(oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>A value typed into a cell of the pad: stored, then the grid's AfterEdit as when its editor closes.</summary>
    Private Shared Sub Type(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal col As String, ByVal text As String)
        ' Selecting the cell first puts the cursor where a user typing there would have it.
        grid.Select(row, grid.Cols(col).Index)
        grid(row, grid.Cols(col).Index) = text
        ' Assigning through the indexer does not pass through the editor, so the grid's
        ' OnAfterEdit is called by hand; the amount checks after Type depend on the handling that
        ' event triggers.
        Run(grid, "OnAfterEdit", New C1.Win.C1FlexGrid.RowColEventArgs(row, grid.Cols(col).Index))
        Application.DoEvents()
    End Sub

    Private Shared Function Balance(ByVal ledger As DataTable, ByVal account As Integer) As Double
        ' Net debit of one account: the sum of dramount minus cramount over its rows. One row with
        ' 500 debit and 0 credit gives 500; a 500 credit gives -500.
        Return ledger.Rows.Cast(Of DataRow).Where(Function(r) CInt(r("actrnasid")) = account).Sum(Function(r) CDbl(r("dramount")) - CDbl(r("cramount")))
    End Function

    <Fact>
    Public Sub SalesBillIsSavedReopenedChangedAndPostedThroughTheDefaultSalesPad()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        LoadByTableBat()
        ' Account 20 and item 30 are what the asserts below expect the saved bill and item row to
        ' reference.
        Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'COTTON',1);")
        Try
            Using BoxCloser(shown)
                Dim main As MDI_frm_Main = OpenCompany()
                main.AddMenuMaster_Transaction_MenuDropDown()
                ' Fails if the default Sales menu has no entry whose Text is exactly "&Sales".
                Dim entry As ToolStripItem = main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "&Sales")
                entry.PerformClick()
                ' Single also proves that exactly one Sales pad is open.
                Dim f As sales.salesfrm = main.MdiChildren.OfType(Of sales.salesfrm).Single()
                Dim account As Control = CType(Member(f, "txt_Account"), Control)
                ' Typing one letter is enough: the next line expects the account box to complete
                ' it to the only matching account.
                account.Text = "Z"
                Assert.Equal("ZEN FABRICS", account.Text)
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                grid.Select(1, grid.Cols("DESC1").Index)
                ' StartEditing returns True only if the cell's editor actually opened.
                Assert.True(grid.StartEditing(1, grid.Cols("DESC1").Index))
                grid.Editor.Text = "COTTON"
                ' Enter goes through the pad's own key handler, which resolves the typed name to
                ' item 30 (checked against btrans below).
                Run(f, "txt_GrdEditor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
                grid.FinishEditing()
                Type(grid, 1, "PCS", "2")
                Type(grid, 1, "QTY", "10")
                Type(grid, 1, "RATE", "50")
                ' AMOUNT follows quantity times rate here: 10 × 50 = 500; the 2 pieces play no
                ' part in the figure.
                Assert.Equal(500.0, Val(grid.GetDataDisplay(1, "AMOUNT")))
                CType(Member(f, "btn_Save"), Button).PerformClick()
                ' Only one bill of this menu type exists in the new database, so the saved bill is
                ' the only row.
                Dim bill As DataTable = Rows(YearDb, "SELECT trnasid, voucherno, netamount, actrnasid FROM billmaster WHERE menutype=201")
                Assert.Equal(1, bill.Rows.Count)
                Dim billId As Integer = CInt(bill.Rows(0)("trnasid"))
                Assert.Equal(20, CInt(bill.Rows(0)("actrnasid")))
                Assert.Equal(500.0, CDbl(bill.Rows(0)("netamount")))
                Dim items As DataTable = Rows(YearDb, "SELECT itemcode, pcs, qty, rate, amount FROM btrans WHERE billtransid=" & billId)
                Assert.Equal(1, items.Rows.Count)
                Assert.Equal(30, CInt(items.Rows(0)("itemcode")))
                Assert.Equal(500.0, CDbl(items.Rows(0)("amount")))
                ' The ledger: the party debited and the sales account credited with the bill amount.
                Dim ledger As String = "SELECT actrnasid, dramount, cramount FROM garretra WHERE billid=" & billId & " AND menutype=201 ORDER BY actrnasid"
                Dim posted As DataTable = Rows(YearDb, ledger)
                Assert.Equal(500.0, Balance(posted, 20))
                ' Account 3 holds the credit side, so its net debit is -500, matching the party's
                ' +500.
                Assert.Equal(-500.0, Balance(posted, 3))
                ' The pad is closed, so the second pass must load the bill from the database
                ' rather than from the open form.
                f.Close()

                ' Reopened from the menu, the bill is found by the pad's Previous button, its rate
                ' changed and saved again: the same bill, item row and ledger rows, with the new amount.
                entry.PerformClick()
                ' A new pad instance; Single also shows that the closed one is no longer an MDI
                ' child.
                f = main.MdiChildren.OfType(Of sales.salesfrm).Single()
                grid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                CType(Member(f, "btn_Previous"), Button).PerformClick()
                ' The bill box's Tag carries the bill's trnasid; Val reads it whatever type the
                ' Tag holds.
                Assert.Equal(billId, CInt(Val(CType(Member(f, "txt_Bill"), Control).Tag)))
                Assert.Equal("COTTON", grid.GetDataDisplay(1, "DESC1"))
                Assert.Equal("ZEN FABRICS", CType(Member(f, "txt_Account"), Control).Text)
                ' Only the rate changes: 10 × 60 = 600.
                Type(grid, 1, "RATE", "60")
                Assert.Equal(600.0, Val(grid.GetDataDisplay(1, "AMOUNT")))
                CType(Member(f, "btn_Save"), Button).PerformClick()
                ' Still one bill row after the second save, so the save updated the loaded bill
                ' instead of adding one.
                bill = Rows(YearDb, "SELECT trnasid, netamount FROM billmaster WHERE menutype=201")
                Assert.Equal(1, bill.Rows.Count)
                Assert.Equal(600.0, CDbl(bill.Rows(0)("netamount")))
                items = Rows(YearDb, "SELECT amount FROM btrans WHERE billtransid=" & billId)
                Assert.Equal(1, items.Rows.Count)
                Assert.Equal(600.0, CDbl(items.Rows(0)("amount")))
                posted = Rows(YearDb, ledger)
                Assert.Equal(600.0, Balance(posted, 20))
                Assert.Equal(-600.0, Balance(posted, 3))
                ' The item has no stock yet: the pad warns and goes on. The print dialog follows a new bill;
                ' closed by the timer (not cancelled) it prints, and this machine has no printer.
                Assert.True(shown.All(Function(b) b.Contains("There is no stock.") OrElse b.StartsWith("Print:") OrElse b.Contains("No printers are installed.")), String.Join(" | ", shown))
            End Using
        Finally
            CloseCompany(oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>Picks an item into the pad's item cell through its own lister (typed name, Enter), as in the sales test.</summary>
    Private Shared Sub PickItem(ByVal f As Form, ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal item As String)
        grid.Select(row, grid.Cols("DESC1").Index)
        ' Same steps as the item entry in the sales test: open the editor, type the name, let the
        ' pad's Enter handler resolve it, then close the editor.
        Assert.True(grid.StartEditing(row, grid.Cols("DESC1").Index))
        grid.Editor.Text = item
        Run(f, "txt_GrdEditor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
        grid.FinishEditing()
    End Sub

    ''' <summary>
    ''' Inventories > Handwork Outward (default menu row, no reference account) and Inventories >
    ''' Outward: two lines typed (GREY CLOTH 60, 2 pcs, 100 m at 40; COTTON SHIRTING, 1 pc, 50 m at 65)
    ''' are priced by the pad, saved with the Save button (7250) and found again by Previous; after a
    ''' goods inward, Product Stock with Jobber Details shows both issued to the jobber.
    ''' </summary>
    <Fact>
    Public Sub HandworkOutwardAndOutwardSaveTwoTypedLinesAndReopen()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        LoadByTableBat()
        ' Seeds a goods inward bill (menu type 1101) bringing in 5 pieces of item 30 and 3 of item
        ' 31; this is the stock that the report at the end counts from.
        Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, actype, actypegrpid, companyid) VALUES (20,'RAJ FABRICS','RF',3,9,1);" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'GREY CLOTH 60',1), (31,'COTTON SHIRTING',1);" &
                     "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, bill, billdate) VALUES (1,1,1,1101,20,'GI-1','2061-06-10');" &
                     "INSERT INTO btrans (trnasid, billtransid, srno, itemcode, companyid, menu_type, ppcs, pqty) VALUES ('1.1',1,1,30,1,1101,5,250), ('1.2',1,2,31,1,1101,3,150);")
        Try
            Using BoxCloser(shown)
                Dim main As MDI_frm_Main = OpenCompany()
                main.AddMenuMaster_Inventories_MenuDropDown()
                ' The first entry of each inventory drop-down is its default menu row.
                main.inv_handwork_out_TS.DropDownItems(0).PerformClick()
                Dim hw As Form = main.MdiChildren.Single(Function(c) c.GetType.Name = "hndwoutform")
                ' The text is set without picking from the lister, so the account id the pad saves
                ' is put in Tag by hand.
                CType(Member(hw, "txt_Account"), Control).Text = "RAJ FABRICS" : CType(Member(hw, "txt_Account"), Control).Tag = 20
                CType(Member(hw, "txt_bill"), Control).Text = "HO-1"
                ' Read day first under en-GB: 15 June 2061, inside the company's year.
                CType(Member(hw, "txtmsk_Date"), Control).Text = "15/06/2061"
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(hw, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Each array is row, item name, pieces, quantity and rate; row 1 gives 100 × 40 =
                ' 4000 and row 2 gives 50 × 65 = 3250.
                For Each line As String() In {New String() {"1", "GREY CLOTH 60", "2", "100", "40"}, New String() {"2", "COTTON SHIRTING", "1", "50", "65"}}
                    PickItem(hw, grid, CInt(line(0)), line(1))
                    Type(grid, CInt(line(0)), "PCS", line(2)) : Type(grid, CInt(line(0)), "QTY", line(3)) : Type(grid, CInt(line(0)), "RATE", line(4))
                Next
                CType(Member(hw, "btn_Save"), Button).PerformClick()
                Dim bill As DataTable = Rows(YearDb, "SELECT trnasid, netamount, refacid FROM billmaster WHERE menutype=5201")
                Assert.True(bill.Rows.Count = 1, String.Join(" | ", shown))
                ' Net amount is the sum of the two lines: 4000 + 3250 = 7250.
                Assert.Equal(7250.0, CDbl(bill.Rows(0)("netamount")))
                ' Zero here means the bill was saved with no reference account, as the default
                ' menu row gives none.
                Assert.Equal(0, CInt(bill.Rows(0)("refacid")))
                Assert.Equal(2, Rows(YearDb, "SELECT * FROM btrans WHERE billtransid=" & CInt(bill.Rows(0)("trnasid"))).Rows.Count)
                ' Previous must reload the bill just saved, including its second line.
                CType(Member(hw, "btn_Previous"), Button).PerformClick()
                Assert.Equal("HO-1", CType(Member(hw, "txt_bill"), Control).Text)
                Assert.Equal("COTTON SHIRTING", grid.GetDataDisplay(2, "DESC1"))
                hw.Close()

                ' The outward's lines come from the voucher lister (item code and name); the user types the rest.
                main.tsm_inv_Outward.DropDownItems(0).PerformClick()
                Dim ow As Form = main.MdiChildren.Single(Function(c) c.GetType.Name = "outwardform")
                CType(Member(ow, "txt_Account"), Control).Text = "RAJ FABRICS" : CType(Member(ow, "txt_Account"), Control).Tag = 20
                CType(Member(ow, "txt_bill"), Control).Text = "OW-1"
                CType(Member(ow, "txtmsk_Date"), Control).Text = "15/06/2061"
                grid = CType(Member(ow, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Each array is row, item code, item name, pieces, quantity and rate; the code and
                ' name are stored as the voucher lister would put them.
                For Each line As String() In {New String() {"1", "30", "GREY CLOTH 60", "2", "100", "40"}, New String() {"2", "31", "COTTON SHIRTING", "1", "50", "65"}}
                    Dim r As Integer = CInt(line(0))
                    ' The grid has its fixed row plus one row per line so far, so line r must find
                    ' exactly r + 1 rows.
                    Assert.Equal(r + 1, grid.Rows.Count)
                    ' Stored directly, without Type, so no after-edit runs for these two cells.
                    grid(r, "ITEMCODE") = line(1) : grid(r, "DESC1") = line(2)
                    ' CONPCS and CONQTY are given the same pieces and quantity as PCS and QTY.
                    Type(grid, r, "PCS", line(3)) : Type(grid, r, "QTY", line(4)) : Type(grid, r, "CONPCS", line(3)) : Type(grid, r, "CONQTY", line(4)) : Type(grid, r, "RATE", line(5))
                Next
                ' Row 1 priced by the pad: 100 × 40 = 4000.
                Assert.Equal(4000.0, Val(grid.GetDataDisplay(1, "AMOUNT")))
                CType(Member(ow, "btn_Save"), Button).PerformClick()
                bill = Rows(YearDb, "SELECT trnasid, netamount FROM billmaster WHERE menutype=8201")
                Assert.True(bill.Rows.Count = 1, String.Join(" | ", shown))
                Assert.Equal(7250.0, CDbl(bill.Rows(0)("netamount")))
                Assert.Equal(2, Rows(YearDb, "SELECT * FROM btrans WHERE billtransid=" & CInt(bill.Rows(0)("trnasid"))).Rows.Count)
                CType(Member(ow, "btn_Previous"), Button).PerformClick()
                Assert.Equal("OW-1", CType(Member(ow, "txt_bill"), Control).Text)
                ' Row 2 reloaded by Previous still gives 50 × 65 = 3250.
                Assert.Equal(3250.0, Val(grid.GetDataDisplay(2, "AMOUNT")))
                ow.Close()

                ' Inventories > Product Stock with Jobber Details: the goods inward brought in 5 and 3 pieces,
                ' the handwork outward and the outward issued 2 + 2 and 1 + 1 of them to jobbers.
                main.ProductStockWithJobberDetailToolStripMenuItem.PerformClick()
                Dim rep As Form = main.MdiChildren.Single(Function(c) c.GetType.Name = "xtraStkRepKLKTA")
                ' BTN_LOAD is reached through IButtonControl, so the cast works for any control
                ' that implements it.
                CType(Member(rep, "BTN_LOAD"), IButtonControl).PerformClick()
                grid = CType(Member(rep, "FLX_MONTH"), C1.Win.C1FlexGrid.C1FlexGrid)
                Dim figures As New List(Of String)
                ' Row 0 is the header, so data starts at row 1.
                For r As Integer = 1 To grid.Rows.Count - 1
                    figures.Add(String.Join(":", {"MONTHS", "OP_VALUE", "PU_VALUE", "JO_VALUE", "CL_VALUE"}.Select(Function(c) grid.GetDataDisplay(r, c).Trim)))
                Next
                ' Per item: a name row with empty figures, then June and a total. GREY CLOTH 60: 5
                ' in, 2 + 2 issued, 1 left; COTTON SHIRTING: 3 in, 1 + 1 issued, 1 left.
                Assert.Equal({"COTTON SHIRTING::::", "JUNE:0:3:2:1", "TOTAL:0:3:2:1", "GREY CLOTH 60::::", "JUNE:0:5:4:1", "TOTAL:0:5:4:1"}, figures.ToArray())
                ' Stock with jobbers is the sum of the issues: 4 + 2 = 6.
                Assert.Equal("6", CType(Member(rep, "TXT_JOBSTCK"), Control).Text)
            End Using
        Finally
            CloseCompany(oldFetch, oldConn, oldCulture)
        End Try
    End Sub

End Class
