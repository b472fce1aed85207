Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' What a run of the program by keys and eyes showed: the sales and purchase pads as a user keys them
''' in (the bills of SalesPurchaseBillsTests, whose masters and line typing they use): the bill date
''' typed into the date box, add/less descriptions typed into the list cell, the Insert key that gives
''' the add/less grid its next row, Ctrl+S on the purchase pad; the period boxes of Total Transactions;
''' the drop-down button of a checked list whose designer lists no buttons; a cash receipt reopened by
''' its voucher number and Enter; the payment transfer grid's column editors hidden while no cell is edited;
''' the user manager's unmatched-password box and the purchase and sale return saves' boxes shown once; a sale
''' order closed by F9 from its voucher box; the user manager's accountant loaded again; the User Account window's
''' operator and administrator told apart.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class GuiRunTests

    Private Const YearDb As String = "garretra_defrows_20612062"

    Private Shared Function Helper(ByVal name As String, ParamArray args As Object()) As Object
        Return GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
    End Function

    Private Shared Function Bills(ByVal name As String, ParamArray args As Object()) As Object
        Return GetType(SalesPurchaseBillsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
    End Function

    ''' <summary>Keys as the window receives them (WM_KEYDOWN, WM_CHAR, WM_KEYUP), as StandInKeysTests types.</summary>
    Private Shared Sub KeyIn(ByVal box As Control, ByVal keys As String)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each ch As Char In keys
            For Each msg As Integer In {&H100, &H102, &H101}
                wndProc.Invoke(box, New Object() {Message.Create(box.Handle, msg, New IntPtr(AscW(ch)), IntPtr.Zero)})
            Next
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A key pressed in a focused control, as the message loop hands it on (shortcut keys first).</summary>
    Private Shared Sub Press(ByVal c As Control, ByVal key As Keys)
        Dim m As Message = Message.Create(c.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        If Not c.PreProcessMessage(m) Then GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {m})
        Application.DoEvents()
    End Sub

    ''' <summary>An add/less description typed into the grid's list cell (its first key opens the editor), then Enter.</summary>
    Private Shared Sub AddLessKeys(ByVal grid As C1FlexGrid, ByVal description As String)
        KeyIn(grid, description.Substring(0, 1))
        KeyIn(grid.Editor, description.Substring(1))
        Press(grid.Editor, Keys.Enter)
    End Sub

    Private Shared Function Open(Of T As Form)(ByVal main As MDI_frm_Main, ByVal menu As ToolStripMenuItem, ByVal caption As String) As T
        Dim before As List(Of T) = main.MdiChildren.OfType(Of T).ToList()
        menu.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = caption).PerformClick()
        Return main.MdiChildren.OfType(Of T).Single(Function(x) Not before.Contains(x))
    End Function

    Private Shared Function Grid(ByVal f As Form, ByVal name As String) As C1FlexGrid
        Return CType(Member(f, name), C1FlexGrid)
    End Function

    ''' <summary>
    ''' Transactions > Sales > Sales: 02/05/2061 typed into the date box, the two lines, CGST typed into
    ''' the add/less grid's first row, Insert for its next row, SGST typed there; Save: the bill is dated
    ''' 2 May with net 2100 and both GST lines.
    ''' </summary>
    <Fact>
    Public Sub Sale_TypedDateAndInsertForTheSecondGstRow_SavesBoth()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Bills("Masters")
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim f As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                Dim dt As MaskedTextBox = CType(Member(f, "txtmsk_Date"), MaskedTextBox)
                dt.Focus()
                dt.SelectionStart = 0
                KeyIn(dt, "02052061")
                Assert.Equal("02/05/2061", dt.Text)
                CType(Member(f, "txt_Account"), Control).Text = "A"
                Dim entry As C1FlexGrid = Grid(f, "flx_Entry")
                Bills("ItemLine", f, entry, 1, "COTTON SAREE", "10", "100")
                Bills("ItemLine", f, entry, 2, "SILK DUPATTA", "4", "250")
                Dim al As C1FlexGrid = Grid(f, "flx_AddLess")
                al.Focus()
                al.Select(1, al.Cols("Description").Index)
                AddLessKeys(al, "CGST 2.5%")
                Press(al, Keys.Insert)
                Assert.Equal(3, al.Rows.Count)
                AddLessKeys(al, "SGST 2.5%")
                Assert.Equal(2100.0, CDbl(Member(f, "NET_AMOUNT")))
                CType(Member(f, "btn_Save"), Button).PerformClick()
                Dim bill As DataRow = Rows(YearDb, "SELECT trnasid, billdate, netamount FROM billmaster WHERE menutype=201").Rows(0)
                Assert.Equal("2061-05-02 2100.000", CDate(bill("billdate")).ToString("yyyy-MM-dd") & " " & Convert.ToString(bill("netamount"), CultureInfo.InvariantCulture))
                Assert.Equal({"CGST 2.5%", "SGST 2.5%"}, Rows(YearDb, "SELECT description FROM bill_add_less_trans WHERE billtransid=" & bill("trnasid").ToString & " ORDER BY srno").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Transactions > Purchases > Purchase: the purchase BM-101 with IGST 5 %, saved by Ctrl+S as its
    ''' Save [Ctrl+S] button names: the bill is stored with 6300, and the new bill's add/less grid
    ''' starts blank.
    ''' </summary>
    <Fact>
    Public Sub Purchase_CtrlS_SavesTheBill()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Bills("Masters")
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                Bills("BillHeader", p, "B", "BETA MILLS", "BM-101")
                Dim entry As C1FlexGrid = Grid(p, "flx_Entry")
                Bills("ItemLine", p, entry, 1, "COTTON SAREE", "50", "80")
                Bills("ItemLine", p, entry, 2, "SILK DUPATTA", "10", "200")
                Bills("AddLessLine", Grid(p, "flx_AddLess"), 1, "IGST 5%")
                Run(p, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.S))
                Assert.Equal("BM-101 6300.000", String.Join(" ", Rows(YearDb, "SELECT bill, netamount FROM billmaster WHERE menutype=101").Rows(0).ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture))))
                Assert.Equal("", Grid(p, "flx_AddLess").GetDataDisplay(1, "Description"))
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Reports > Total Transactions (083): its period boxes (C1 date boxes in the general date format)
    ''' show the company's year as dates, without a time.
    ''' </summary>
    <Fact>
    Public Sub TotalTransactions_PeriodBoxes_ShowTheYearsDates()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Try
            Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
            Using f As New GARRETRA.Printing.xtraAGTotalTrans(YearDb)
                f.xShow(main, 1, 2, 0, IO.Path.GetTempPath(), "")
                Application.DoEvents()
                Assert.Equal({"01/04/2061", "31/03/2062"}, {CType(Member(f, "TXT_DT_FROM"), Control).Text, CType(Member(f, "TXT_DT_TO"), Control).Text})
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Transactions > Receipts > Cash Receipt: a receipt of 500 from ALPHA saved, then its voucher number
    ''' typed into the voucher box and Enter: the saved receipt is back (its party and amount).
    ''' </summary>
    <Fact>
    Public Sub CashReceipt_VoucherNumberAndEnter_ReopensTheSavedReceipt()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Bills("Masters")
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim f As GARRETRA.Transactions.xtraReceiptDetail = Open(Of GARRETRA.Transactions.xtraReceiptDetail)(main, main.Receipt_Trans, "&Cash Receipt")
                Dim party As Control = CType(Member(f, "TXT_PARTY"), Control)
                For Each d As String In {"TXT_VH_DATE", "TXT_CLG_DATE", "TXT_CHQ_DT"}
                    CType(Member(f, d), C1.Win.C1Input.C1DateEdit).Value = New Date(2061, 12, 15)
                Next
                party.Text = "ALPHA FABRICS [AF1]" : party.Tag = 20
                CType(Member(f, "TXT_CHQ_AMT"), Control).Text = "500.00"
                CType(Member(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                Dim voucher As String = Rows(YearDb, "SELECT voucherno FROM recdtrn WHERE mnutype=401").Rows(0)(0).ToString
                Assert.Equal("", party.Text)
                ' No bill in its bills line: the receipt's one cheque line.
                Assert.Equal("500", Rows(YearDb, "SELECT GROUP_CONCAT(ROUND(cramount)) FROM recdtrn_trans WHERE billid=0").Rows(0)(0).ToString)
                Dim box As Control = CType(Member(f, "TXT_VOUCHER"), Control)
                box.Focus()
                Dim inner As Control = box.Controls.OfType(Of TextBoxBase).First()
                inner.Text = voucher
                KeyIn(inner, vbCr)
                Assert.Equal({"ALPHA FABRICS [AF1]", "500.00"}, {party.Text, CType(Member(f, "TXT_CHQ_AMT"), Control).Text})
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Transactions > Payment Transfer: the grid's date box and bank list (the NEW BANK and CHQ. DT
    ''' columns' editors) stay hidden while no cell is edited.
    ''' </summary>
    <Fact>
    Public Sub PaymentTransfer_ColumnEditorsHiddenUntilACellIsEdited()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Try
            Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
            main.PAY_TRANSFER.PerformClick()
            Dim f As Form = main.MdiChildren.OfType(Of GARRETRA.Transactions.xtraChqPrint).Single()
            Application.DoEvents()
            Assert.Equal({False, False}, {CType(Member(f, "TXT_CHDT"), Control).Visible, CType(Member(f, "CMB_BANK"), Control).Visible})
            f.Close()
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Payment Transfer: a payment moved to another bank whose cheque line cannot be written keeps
    ''' its ledger on the old bank, as its voucher does.
    ''' </summary>
    <Fact>
    Public Sub PaymentTransfer_ChequeLineNotWritten_LedgerStaysOnTheOldBank()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", New List(Of String)), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.PAY_TRANSFER.PerformClick()
                Dim f As Form = main.MdiChildren.OfType(Of GARRETRA.Transactions.xtraChqPrint).Single()
                Exec(YearDb, "INSERT INTO garretra (trnasid, menutype, voucherno, companyid, actrnasid, refactrnasid) VALUES (1,301,'7',1,3,5),(2,301,'7',1,5,3);" &
                     "INSERT INTO recdtrn (trnasid, voucherno, mnutype, companyid, actransid, mnuactransid) VALUES (70,'7','301',1,3,5);" &
                     "ALTER TABLE recdtrn_trans DROP COLUMN billorchqdate;")
                Assert.False(CBool(Run(f, "UpdatePayments", 1, 7, 301, 6, 5, 70, "000124", "2061/12/15", "STATE BANK")))
                Assert.Equal("3 5 5 3", String.Join(" ", Rows(YearDb, "SELECT actrnasid, refactrnasid FROM garretra ORDER BY trnasid").Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray)))
                f.Close()
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Final Reports > Trial Balance: the company list (a checked list whose designer lists no buttons)
    ''' has its drop-down button, and clicking it opens the list.
    ''' </summary>
    <Fact>
    Public Sub TrialBalance_CompanyList_OpensByItsDropDownButton()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Try
            Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
            Dim f As New GARRETRA.Printing.xtraTrialBal(YearDb)
            f.xShow(main, 1, 2)
            Application.DoEvents()
            Dim list As DevExpress.XtraEditors.CheckedComboBoxEdit = CType(Member(f, "cmbCompany"), DevExpress.XtraEditors.CheckedComboBoxEdit)
            list.Controls.OfType(Of Button).Single(Function(b) b.Text = "▼").PerformClick()
            Assert.True(list.IsPopupOpen)
            list.ClosePopup()
            f.Close()
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' A window brought forward by a tab (another's, then its own) or by the closing of the window over
    ''' it has the keys back in the box it was left in: the purchase pad's Challan goes on from "CH-5" to
    ''' "CH-5123" (the last key after a sales pad over it closed by F9); the cash receipt under a cash payment closed by F9 has its voucher box.
    ''' </summary>
    <Fact>
    Public Sub WindowBroughtForward_KeysGoOnInTheBoxItWasLeftIn()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Using CType(Helper("BoxCloser", shown), Timer) ' also while the windows close with the company
            Try
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                Dim challan As Control = CType(Member(p, "txt_Challan"), Control)
                challan.Focus()
                KeyIn(challan, "CH-5")
                Bills("ClickTab", main, "Home")
                Bills("ClickTab", main, p.Text)
                KeyIn(CType(Bills("InFront", main), Control), "1")
                Bills("ClickTab", main, p.Text)
                KeyIn(CType(Bills("InFront", main), Control), "2")
                Assert.Equal("CH-512", challan.Text)
                Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales") ' its tab the rightmost
                Bills("Key", Bills("InFront", main), Keys.F9)
                KeyIn(CType(Bills("InFront", main), Control), "3")
                Assert.Equal("CH-5123", challan.Text)
                Open(Of GARRETRA.Transactions.xtraReceiptDetail)(main, main.Receipt_Trans, "&Cash Receipt")
                Dim voucher As Object = Bills("InFront", main)
                Open(Of GARRETRA.Transactions.xtraPaymentDetail)(main, main.Payment_Trans, "&Cash Payment")
                Bills("Key", Bills("InFront", main), Keys.F9)
                Assert.Same(voucher, Bills("InFront", main))
            Finally
                Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Inventories > Handwork Outward: "G" typed into the Item cell (its editor and item list open), the
    ''' Home tab and the window's tab clicked, then "R": the cell's editor has it ("GR").
    ''' </summary>
    <Fact>
    Public Sub HandworkOutward_ItemEditBackFromTheHomeTab_TakesTheNextKey()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Exec(YearDb, "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'GREY CLOTH 60',1);")
        Using CType(Helper("BoxCloser", New List(Of String)), Timer)
            Try
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Inventories_MenuDropDown()
                main.inv_handwork_out_TS.DropDownItems(0).PerformClick()
                Dim hw As Form = main.MdiChildren.Single(Function(c) c.GetType.Name = "hndwoutform")
                Dim entry As C1FlexGrid = Grid(hw, "flx_Entry")
                entry.Focus()
                entry.Select(1, entry.Cols("DESC1").Index)
                KeyIn(entry, "G")
                Bills("ClickTab", main, "Home")
                Bills("ClickTab", main, hw.Text)
                KeyIn(CType(Bills("InFront", main), Control), "R")
                Assert.Equal("GR", entry.Editor?.Text)
            Finally
                Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            End Try
        End Using
    End Sub

    ''' <summary>For 3 s, as each box goes, the window manager activates the main window and Mono sends it
    ''' WM_ACTIVATE (the test display has no window manager).</summary>
    Private Shared Sub ActivateAfterEachBox(ByVal main As MDI_frm_Main, ByVal shown As List(Of String))
        Dim activated As Integer = 0
        Dim pumped As Stopwatch = Stopwatch.StartNew()
        While pumped.ElapsedMilliseconds < 3000
            If shown.Count > activated Then
                activated = shown.Count
                Run(main, "WndProc", Message.Create(main.Handle, &H6, New IntPtr(1), IntPtr.Zero))
            End If
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>
    ''' Tools > User Management, Ctrl+N, a new user whose re-entered password differs, Ctrl+S from the
    ''' re-enter box: the one "Paswword could not be matched." box, not another "Password could not be
    ''' matched." each time a closed box activates the main window; matched, Ctrl+S saves the user.
    ''' </summary>
    <Fact>
    Public Sub UserManager_UnmatchedPasswordSaved_ShowsOneBox()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Using CType(Helper("BoxCloser", shown), Timer)
            Try
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.stmi_userm.PerformClick()
                Dim u As GARRETRA.Users.umanager = main.MdiChildren.OfType(Of GARRETRA.Users.umanager).Single()
                Run(u, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.N))
                For Each box As String() In {({"txt_name", "RAVI KUMAR"}), ({"txt_uname", "ravi_gui99"}), ({"txt_pass", "ravi123"}), ({"txt_re_pass", "ravi124"})}
                    CType(Member(u, box(0)), Control).Text = box(1)
                Next
                Dim rePass As Control = CType(Member(u, "txt_re_pass"), Control)
                rePass.Focus()
                Run(u, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.S))
                ActivateAfterEachBox(main, shown)
                Assert.True(shown.Count = 1 AndAlso shown(0).Contains("Paswword could not be matched."), String.Join(vbLf, shown))
                rePass.Text = "ravi123"
                Run(u, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.S))
                Application.DoEvents()
                Assert.Contains("User data have been saved.", shown.Last())
                Assert.Equal("RAVI KUMAR", Rows("defaultsas", "SELECT uname FROM usermster WHERE ulogname='ravi_gui99'").Rows(0)(0))
            Finally
                Exec("defaultsas", "DELETE FROM usersub WHERE uid IN (SELECT uid FROM usermster WHERE ulogname='ravi_gui99'); DELETE FROM usermster WHERE ulogname='ravi_gui99';")
                Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            End Try
        End Using
    End Sub

    ''' <summary>Tools > User Management, a new user saved as Accountant and loaded again: the type shows as Accountant.</summary>
    <Fact>
    Public Sub UserManager_AccountantSaved_ReloadsAsAccountant()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Try
            Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
            main.stmi_userm.PerformClick()
            Dim u As GARRETRA.Users.umanager = main.MdiChildren.OfType(Of GARRETRA.Users.umanager).Single()
            Run(u, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.N))
            For Each box As String() In {({"txt_name", "ASHA"}), ({"txt_uname", "asha_gui99"}), ({"txt_pass", "asha1"}), ({"txt_re_pass", "asha1"})}
                CType(Member(u, box(0)), Control).Text = box(1)
            Next
            CType(Member(u, "rb_admaccnt"), RadioButton).Checked = True
            Run(u, "GetUserData", Run(u, "SaveUserData"))
            Assert.Equal("Accountant", CType(Member(u, "lbl_usertype"), Label).Text)
        Finally
            Exec("defaultsas", "DELETE FROM usermster WHERE ulogname='asha_gui99';")
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>Admin's User Account window: an operator and an administrator loaded give their own type values.</summary>
    <Fact>
    Public Sub UserAccount_OperatorAndAdministratorLoaded_GiveTheirOwnTypes()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Exec("defaultsas", "INSERT INTO usermster (uid, uname, ulogname, utype) VALUES (9961,'OPR','opr_gui99','OPERATORS');")
        Try
            Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
            Dim x As New GARRETRA.Users.XtraUserMaster(InitializeApp.service_fetch.GetConnectedDatabaseName)
            Using CType(Helper("BoxCloser", New List(Of String)), Timer)
                x.XShow(main, 2, main.Controls.OfType(Of MenuStrip).First())
                Dim types As DevExpress.XtraEditors.RadioGroup = CType(Member(x, "RbUserType"), DevExpress.XtraEditors.RadioGroup)
                Run(x, "LoadUserData", 9961)
                Dim operatorType As Object = types.EditValue
                Run(x, "LoadUserData", 2)
                Assert.Equal({"OPERATORS", "ADMINISTRATORS"}, {operatorType, types.EditValue})
                x.Close()
            End Using
        Finally
            Exec("defaultsas", "DELETE FROM usermster WHERE uid=9961;")
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Purchase and sale return pads, voucher 1 saved: "1" typed over a new voucher's number, Ctrl+S from
    ''' that box gives the save's boxes once (the sale return's save checks the number itself and asks to
    ''' load it), not "Referred Voucher already existed" again each time a closed box activates the main window.
    ''' </summary>
    <Fact>
    Public Sub VoucherPads_TakenNumberSaved_ShowTheSavesBoxesOnce()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Exec(YearDb, "INSERT INTO billmaster (trnasid, voucherno, bill, challn, billno, coid, menutype, billdate, lrdate) VALUES (1,1,'1','1',1,1,101,'2061-04-10','2061-04-10'),(2,1,'1','1',1,1,701,'2061-04-10','2061-04-10');")
        Using CType(Helper("BoxCloser", shown), Timer)
            Try
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim pads As Form() = {Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase"), Nothing}
                main.SalesReturn_trans.DropDownItems(0).PerformClick()
                pads(1) = main.MdiChildren.OfType(Of salereturn.salereturnfrm).Single()
                Dim boxes As String()() = {({"Party account is not selected.", "Invalid entries found."}), ({"Referred Voucher already existed.", "Invalid entries found."})}
                For i As Integer = 0 To 1
                    pads(i).Activate()
                    Dim voucher As Control = CType(Member(pads(i), "txt_VucherNo"), Control)
                    CType(Member(pads(i), "txtmsk_Date"), Control).Text = "10/04/2061"
                    voucher.Text = "1"
                    voucher.Focus()
                    shown.Clear()
                    Run(pads(i), "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.S))
                    ActivateAfterEachBox(main, shown)
                    Assert.True(shown.Count = 2 AndAlso shown(0).Contains(boxes(i)(0)) AndAlso shown(1).Contains(boxes(i)(1)), String.Join(vbLf, shown))
                Next
            Finally
                Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Transactions > Sale Order: a sale order with "1" typed into its voucher box, closed by F9: the
    ''' window is disposed and its tab is gone from the main window's tab strip.
    ''' </summary>
    <Fact>
    Public Sub SaleOrder_F9FromTheVoucherBox_DropsItsTab()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Helper("LoadByTableBat")
        Using CType(Helper("BoxCloser", New List(Of String)), Timer)
            Try
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.SaleOrderTS.DropDownItems(0).PerformClick()
                Dim f As GARRETRA.Orders.sorderform = main.MdiChildren.OfType(Of GARRETRA.Orders.sorderform).Single()
                Dim voucher As Control = CType(Member(f, "txt_VucherNo"), Control)
                voucher.Focus()
                KeyIn(voucher, "1")
                Bills("Key", voucher, Keys.F9)
                ' Disposed, among the main window's children, has a tab:
                Assert.Equal({True, False, False}, {f.IsDisposed, main.MdiChildren.Contains(f), main.mdimngr.Tabs.Any(Function(t) t.Form Is f)})
            Finally
                Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            End Try
        End Using
    End Sub

End Class
