' Each test runs inside InCompany. LoadByTableBat builds the year database from table.sql and adds
' two parties and two items. OpenCompany records the company in defaultsas and opens it in the
' shared main window, while a BoxCloser timer notes and closes modal boxes during the check.
' Checks open an entry with OpenEntry, fill its private controls through Member, Run, Type and
' TypeItem, press its buttons, and read saved rows back with Rows, Balance and LedgerBalance.
' InCompany's Finally restores the globals and drops the year database, so the fixed names are
' reused by each test in turn.
Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' The Transactions entries of a new company, opened from the main window (105 MDI_frm_Main) on a
''' year database as table.bat loads it (table.sql, then the default rows of tabledata.sql), with
''' the party RAM TEXTILES (debtor) and the items COTTON SHIRTING and SILK SAREE: each entry saved
''' through its own Save (or loaded through its own Load) and read back in the database. MariaDB
''' 127.0.0.1:3310 (db.sh) and the mysql client are needed.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class TransactionsTests

    ''' <summary>The accounting year of today, in which the entries open, and its year database as a company's is named.</summary>
    Private Shared ReadOnly FromYear As Integer = If(Now.Month >= 4, Now.Year, Now.Year - 1)
    ''' <summary>
    ''' AcYear joins the start year and the next with a dash, and YearDb appends both years to
    ''' garretra with no separator. Because FromYear takes the previous year in months 1 to 3, a
    ''' January to March run opens the year that began the April before. All three are fixed once,
    ''' when the class is first used.
    ''' </summary>
    Private Shared ReadOnly AcYear As String = FromYear & "-" & (FromYear + 1)
    Private Shared ReadOnly YearDb As String = "garretra" & FromYear & (FromYear + 1)
    ''' <summary>
    ''' Ends with a semicolon so that a database clause can be appended directly.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Each call opens its own connection. With an empty db no database is selected, which CREATE
    ''' and DROP DATABASE need while the year database may not exist; otherwise the statements run
    ''' in the named database.
    ''' </summary>
    Private Shared Sub Exec(ByVal db As String, ByVal sql As String)
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Always reads the year database. The adapter opens and closes its own connection, so nothing
    ''' stays open between calls, and column names come from the SELECT.
    ''' </summary>
    Private Shared Function Rows(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, ServerText & "database=" & YearDb)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Walks from the object's type up through its base types, because reflection on a derived type
    ''' does not return private fields of its bases. Fields are tried before properties at each
    ''' level, names match regardless of case, and MissingMemberException is thrown when no level
    ''' has the name.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = o.GetType
        While t IsNot Nothing
            Dim fi As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            Dim pi As PropertyInfo = t.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            If pi IsNot Nothing Then Return pi.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingMemberException(o.GetType.Name, name)
    End Function

    ''' <summary>
    ''' Finds the first instance method, public or not, whose name matches exactly and whose
    ''' parameter count equals the arguments given, searching base types too. This lets protected
    ''' handlers such as the grid's OnAfterEdit or the form's OnKeyDown be raised directly. The
    ''' arguments go to Invoke unchanged, so their runtime types must suit that method.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim t As Type = o.GetType
        While t IsNot Nothing
            Dim mi As MethodInfo = t.GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).FirstOrDefault(Function(m) m.Name = name AndAlso m.GetParameters.Length = args.Length)
            If mi IsNot Nothing Then Return mi.Invoke(o, args)
            t = t.BaseType
        End While
        Throw New MissingMethodException(o.GetType.Name, name)
    End Function

    ''' <summary>The year database as table.bat loads it, with the company's parties and items.</summary>
    Private Shared Sub LoadByTableBat()
        ' Starts from an empty database each time, so rows left by an earlier test cannot reach
        ' this one.
        Exec("", "DROP DATABASE IF EXISTS " & YearDb & "; CREATE DATABASE " & YearDb & ";")
        Dim dir As String = IO.Path.GetDirectoryName(GetType(MDI_frm_Main).Assembly.Location)
        ' sh runs table.bat with the client, host, port, user, database and table.sql as
        ' arguments. The quotes keep a path containing spaces as one argument.
        Dim psi As New ProcessStartInfo("sh", """" & IO.Path.Combine(dir, "table.bat") & """ mysql 127.0.0.1 3310 root " & YearDb & " """ & IO.Path.Combine(dir, "table.sql") & """")
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' Standard error is read to the end before WaitForExit, so a script writing much to it
            ' cannot block on a full pipe while the test waits for it to exit. The text goes into
            ' the failure message.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.bat fails: " & err)
        End Using
        ' Parties 20 and 21 and items 30 and 31 are the ids the tests assert on, for example
        ' Balance(posted, 20) and itemcode 30 in btrans.
        Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid, percentage) VALUES " &
                     "(20,'RAM TEXTILES','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1,'0.00'),(21,'SHYAM FABRICS','SC1','SUNDRY CREDITORS','BALANCE SHEET',3,10,1,'0.00');" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'COTTON SHIRTING',1),(31,'SILK SAREE',1);")
    End Sub

    Private Shared Function OpenCompany() As MDI_frm_Main
        ' The company row is deleted by its fixed trnasid before being inserted, so a row left by
        ' an interrupted run does not become a second entry for the same company.
        Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE trnasid=90613;" &
             "INSERT INTO existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature) VALUES (90613,'KAPPA TRADERS','KT',1,'" & AcYear & "','" & YearDb & "','TRADERS');")
        ' The company's year runs from the April of FromYear to the March after, the same range
        ' LedgerBalance passes.
        Exec(YearDb, "INSERT INTO companymaster (trnasid, coname, fromdt, todate, decimals, conaturebuss) VALUES (1,'KAPPA TRADERS','" & FromYear & "-04-01','" & (FromYear + 1) & "-03-31','2',3);")
        ' en-GB puts the day before the month, the order of the dd/MM/yyyy strings LedgerBalance
        ' passes and the LR date the LR Entry test expects.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        InitializeApp.gblUserID = 2 ' ADMIN of defaultsas.usermster
        ' The shared fetch service and connection point at defaultsas and are set before the main
        ' window opens. InCompany keeps the values they replace and puts them back afterwards.
        InitializeApp.service_fetch = New Fetch("defaultsas")
        InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
        InitializeApp.mysql_conn.Open()
        ' The default instance from My.Forms is the same window across tests, which is why
        ' InCompany hides it instead of closing it.
        Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
        main.Show()
        ' The company is asked for in lower case and by its accounting year, and the call must
        ' report success before any menu is built.
        Assert.True(main.OpenCompany("kappa traders", AcYear))
        Call New Utilities.MDIForm().SetMenuStrip(True, "")
        ' Tests that insert menumaster rows call this again after the insert, so that their new
        ' entries can then be found in the menu.
        main.AddMenuMaster_Transaction_MenuDropDown()
        Return main
    End Function

    ''' <summary>A window (or a window type) the test drives itself, which the box closer leaves open.</summary>
    Private Shared _keepOpen As Object

    ''' <summary>Closes modal boxes, noting their caption and text.</summary>
    Private Shared Function BoxCloser(ByVal shown As List(Of String)) As Timer
        ' Every 300 ms the timer notes each open modal form, except the one _keepOpen names either
        ' as that instance or as its type, and then answers or closes it. A WinForms timer ticks
        ' inside a modal box's own message loop, so boxes raised in the middle of a Save are
        ' handled while Save waits.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal AndAlso Not (f Is _keepOpen OrElse f.GetType Is _keepOpen) Then
                                       Dim texts As New List(Of String) From {f.Text}
                                       ' Non-public string fields of the box are added too, so
                                       ' text held in a field rather than in a control can still
                                       ' be searched by the tests.
                                       For Each fi As FieldInfo In f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                           If fi.FieldType Is GetType(String) AndAlso fi.GetValue(f) IsNot Nothing Then texts.Add(CStr(fi.GetValue(f)))
                                       Next
                                       texts.AddRange(f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                       ' All the texts of one box become one line of shown. Tests
                                       ' search these lines for words such as Saved. or a
                                       ' bracketed method name.
                                       shown.Add(String.Join(" ", texts))
                                       ' A save that asks to be confirmed is confirmed.
                                       Dim yes As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                       ' Only a box with a Yes button whose text holds "Are you
                                       ' sure" or "paid this voucher" is answered Yes. Every other
                                       ' box, including one with Yes but other text, is closed,
                                       ' which leaves its answer to how that box treats closing.
                                       If yes IsNot Nothing AndAlso (String.Join(" ", texts).Contains("Are you sure") OrElse String.Join(" ", texts).Contains("paid this voucher")) Then yes.PerformClick() Else f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Opens the company, runs the check with the boxes closed and noted, and drops it all.</summary>
    Private Shared Sub InCompany(ByVal check As Action(Of MDI_frm_Main, List(Of String)))
        ' The globals and culture are saved before OpenCompany replaces them, so Finally can
        ' restore them.
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        LoadByTableBat()
        Try
            Using BoxCloser(shown)
                ' The company is opened inside the BoxCloser's Using, so boxes raised while
                ' opening are noted too, and the timer is disposed as soon as the check returns or
                ' throws.
                check(OpenCompany(), shown)
            End Using
        Finally
            ' Windows the check left open are closed, apart from the main window, so the next
            ' test's OpenEntry finds exactly one entry window.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not TypeOf f Is MDI_frm_Main Then f.Close()
            Next
            Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main.Hide()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' The test's connection is closed before the saved one is put back. The company and
            ' user globals are reset to 0 and an empty name, not restored.
            If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
            InitializeApp.service_fetch = oldFetch
            InitializeApp.mysql_conn = oldConn
            InitializeApp.gblCompanyID = 0
            InitializeApp.gblUserID = 0
            InitializeApp.gblCompanyName = ""
            Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';")
            ' Pooled connections still bound to the year database are released before it is
            ' dropped. The next test recreates a database of the same name and so gets fresh
            ' connections.
            MySqlConnection.ClearAllPools()
            Exec("", "DROP DATABASE IF EXISTS " & YearDb)
        End Try
    End Sub

    ''' <summary>Clicks the entry of a Transactions menu and returns the window it opened.</summary>
    Private Shared Function OpenEntry(Of T As Form)(ByVal main As MDI_frm_Main, ByVal menu As ToolStripMenuItem, ByVal entry As String, Optional ByVal shown As List(Of String) = Nothing) As T
        ' Matches the entry text with ampersands removed and case ignored. First throws if the
        ' menu lacks the entry, for example when a menumaster row was added without rebuilding the
        ' menu.
        menu.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text.Replace("&", "").ToUpper = entry.ToUpper).PerformClick()
        ' DoEvents lets the clicked window finish opening before it is looked for.
        Application.DoEvents()
        ' When shown is passed, the boxes noted so far are added to the failure message.
        If shown IsNot Nothing Then entry &= " (" & String.Join(" | ", shown) & ")"
        ' The window may be a top-level form or an MDI child, so both lists are searched and
        ' Distinct drops one found in both. Exactly one must exist, which is why tests close a
        ' window before opening the same entry again.
        Dim opened As List(Of T) = Application.OpenForms.OfType(Of T).Concat(main.MdiChildren.OfType(Of T)).Distinct().ToList()
        Assert.True(opened.Count = 1, entry & " opened " & opened.Count & " windows")
        Return opened(0)
    End Function

    ''' <summary>A value typed into a cell of a pad: stored, then the grid's AfterEdit as when its editor closes.</summary>
    Private Shared Sub Type(ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal col As String, ByVal text As String)
        ' Selecting first puts the grid's current row and column where an editor would leave them.
        grid.Select(row, grid.Cols(col).Index)
        ' Writing through the indexer stores the text without raising AfterEdit. The protected
        ' OnAfterEdit is therefore raised by hand, running whatever the window does after an edit,
        ' such as the amounts the later asserts read.
        grid(row, grid.Cols(col).Index) = text
        Run(grid, "OnAfterEdit", New RowColEventArgs(row, grid.Cols(col).Index))
        Application.DoEvents()
    End Sub

    ''' <summary>An item (or design) picked in the pad's item column by its name, as the pad's editor takes it.</summary>
    Private Shared Sub TypeItem(ByVal f As Form, ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal item As String, Optional ByVal col As String = "DESC1")
        ' The grid is focused and events pumped first. StartEditing must then return True, so a
        ' column that cannot be edited fails here.
        grid.Focus()
        Application.DoEvents()
        grid.Select(row, grid.Cols(col).Index)
        Assert.True(grid.StartEditing(row, grid.Cols(col).Index))
        grid.Editor.Text = item
        ' The form's own grid-editor KeyDown handler is called with Enter, as a key press would
        ' call it, so the window looks up the typed name and fills the line.
        Run(f, "txt_GrdEditor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
        grid.FinishEditing()
    End Sub

    ''' <summary>An account's balance (debit less credit) as the Account Ledger window lists it for the year.</summary>
    Private Shared Function LedgerBalance(ByVal main As MDI_frm_Main, ByVal account As Integer) As Double
        ' A fresh Account Ledger window is made for each call and closed at the end. Its date
        ' range is given day first, matching the en-GB culture OpenCompany sets.
        Dim f As New GARRETRA.Accounts.ledgerform(YearDb, "TRADERS")
        f.LoadMeNow(main, 1, AcYear, 2, account.ToString, "01/04/" & FromYear, "31/03/" & (FromYear + 1), False)
        Dim g As C1FlexGrid = CType(Member(f, "_flx_ledger"), C1FlexGrid)
        ' Only rows whose E_TYPE cell reads BODY are summed; rows of any other E_TYPE are left
        ' out.
        Dim body As IEnumerable(Of Integer) = Enumerable.Range(1, g.Rows.Count - 1).Where(Function(r) g.GetDataDisplay(r, g.Cols("E_TYPE").Index) = "BODY")
        ' Commas are stripped because Val stops at the first character it cannot read: a cell
        ' showing 1,000.00 would give 1 instead of 1000. Each row adds debit less credit, so a
        ' party credited 770 ends at -770.
        Dim total As Double = body.Sum(Function(r) Val(g.GetDataDisplay(r, g.Cols("DEBIT").Index).Replace(",", "")) - Val(g.GetDataDisplay(r, g.Cols("CREDIT").Index).Replace(",", "")))
        f.Close()
        Return total
    End Function

    Private Shared Function Balance(ByVal ledger As DataTable, ByVal account As Integer) As Double
        ' Sums debit less credit over one account's posting rows. For a return of 770 the party's
        ' rows give 0 - 770 = -770, and the account debited gives +770.
        Return ledger.Rows.Cast(Of DataRow).Where(Function(r) CInt(r("actrnasid")) = account).Sum(Function(r) CDbl(r("dramount")) - CDbl(r("cramount")))
    End Function

    ''' <summary>Sales Returns > SALES RETURN and Credit Note > CREDIT NOTE: RAM, 1 x 120 + 1 x 650.</summary>
    <Theory>
    <InlineData("SALES RETURN", 701)>
    <InlineData("CREDIT NOTE", 901)>
    Public Sub SaleReturnAndCreditNoteSaveTheirLinesAndCreditTheParty(ByVal entry As String, ByVal menuType As Integer)
        InCompany(Sub(main, shown)
                      ' Menu type 701 opens the Sales Returns menu and any other value the Credit
                      ' Note menu; both open the same window type.
                      Dim f As salereturn.salereturnfrm = OpenEntry(Of salereturn.salereturnfrm)(main, If(menuType = 701, main.SalesReturn_trans, main.CreditNote_Trans), entry)
                      Dim account As Control = CType(Member(f, "txt_Account"), Control)
                      ' Typing R alone is enough, because the window completes the account box to
                      ' the party's full name, as the next assert checks.
                      account.Text = "R"
                      Assert.Equal("RAM TEXTILES", account.Text)
                      CType(Member(f, "txt_Challan"), Control).Text = "S-12"
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      TypeItem(f, grid, 1, "COTTON SHIRTING")
                      Type(grid, 1, "PCS", "1") : Type(grid, 1, "QTY", "1") : Type(grid, 1, "RATE", "120")
                      ' Row 0 is the header, so fewer than three rows means the second line does
                      ' not exist yet.
                      If grid.Rows.Count < 3 Then grid.Rows.Add()
                      TypeItem(f, grid, 2, "SILK SAREE")
                      Type(grid, 2, "PCS", "1") : Type(grid, 2, "QTY", "1") : Type(grid, 2, "RATE", "650")
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      Dim bill As DataTable = Rows("SELECT trnasid, netamount FROM billmaster WHERE menutype=" & menuType)
                      Assert.Equal(1, bill.Rows.Count)
                      ' 1 x 120 + 1 x 650 = 770.
                      Assert.Equal(770.0, CDbl(bill.Rows(0)("netamount")))
                      Dim billId As Integer = CInt(bill.Rows(0)("trnasid"))
                      ' Both lines are written to btrans under the bill's trnasid, read here in
                      ' item code order 30 then 31.
                      Assert.Equal({30, 31}, Rows("SELECT itemcode FROM btrans WHERE billtransid=" & billId & " ORDER BY itemcode").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray())
                      Dim posted As DataTable = Rows("SELECT actrnasid, dramount, cramount FROM garretra WHERE billid=" & billId & " AND menutype=" & menuType)
                      ' Party 20 is credited 770 and account 6 debited 770, so the two balances
                      ' cancel. The ledger window must agree with the posting rows.
                      Assert.Equal(-770.0, Balance(posted, 20))
                      Assert.Equal(770.0, Balance(posted, 6))
                      Assert.Equal(-770.0, LedgerBalance(main, 20))
                      ' Reopened by Previous, the silk line changed to 700 and saved again over the same bill.
                      CType(Member(f, "btn_Previous"), Button).PerformClick()
                      ' Previous loads the saved bill, whose trnasid is kept in the bill box's
                      ' Tag.
                      Assert.Equal(billId, CInt(Val(CType(Member(f, "txt_Bill"), Control).Tag)))
                      Assert.Equal("SILK SAREE", grid.GetDataDisplay(2, "DESC1"))
                      Type(grid, 2, "RATE", "700")
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      ' 1 x 120 + 1 x 700 = 820 on the same single bill row. The count of two
                      ' lines shows the old lines were replaced rather than added to.
                      Assert.Equal(820.0, CDbl(Rows("SELECT netamount FROM billmaster WHERE menutype=" & menuType).Rows(0)(0)))
                      Assert.Equal(2, CInt(Rows("SELECT COUNT(*) FROM btrans WHERE billtransid=" & billId).Rows(0)(0)))
                      Assert.Equal(-820.0, LedgerBalance(main, 20))
                      ' A bracket in any noted box fails the test.
                      Assert.False(shown.Any(Function(b) b.Contains("[")), String.Join(" | ", shown))
                  End Sub)
    End Sub

    ''' <summary>Transactions > LR Entry: the sales of the period listed by Load, a bill with no LR yet among them.</summary>
    <Fact>
    Public Sub LREntryLoadsTheSalesOfThePeriodWithABillThatHasNoLR()
        InCompany(Sub(main, shown)
                      ' A sales bill as the sales pad saves it: the LR date is the bill date, no LR number.
                      Exec(YearDb, "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate, lrdate, netamount) VALUES " &
                                   "(1,1,1,201,20,3,'S-1',CURDATE(),CURDATE(),4400);")
                      main.LREntryToolStripMenuItem.PerformClick()
                      Application.DoEvents()
                      ' The LR window opens as an MDI child, and Single fails unless exactly one
                      ' exists.
                      Dim f As sales.xtraLREntry = main.MdiChildren.OfType(Of sales.xtraLREntry).Single()
                      ' The menu filter takes menu type 201 as text.
                      CType(Member(f, "CMB_MENU"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                      CType(Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = New Date(FromYear, 4, 1)
                      CType(Member(f, "TXT_DT_TO"), C1.Win.C1Input.C1DateEdit).Value = Now.Date
                      CType(Member(f, "BTN_LOAD"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                      Assert.True(shown.Count = 0, String.Join(" | ", shown))
                      Dim grid As C1FlexGrid = CType(Member(f, "FLX"), C1FlexGrid)
                      Dim fcol As Object = Member(f, "_fcol")
                      ' Two rows: the header and the one sales bill.
                      Assert.Equal(2, grid.Rows.Count)
                      ' Column numbers are read by name from the window's _fcol object.
                      Assert.Equal("RAM TEXTILES", grid.GetDataDisplay(1, CInt(Member(fcol, "party"))))
                      ' No LR received yet: the LR date stands for it.
                      Assert.Equal(Now.Date.ToString("dd/MM/yyyy"), grid.GetDataDisplay(1, CInt(Member(fcol, "recdlr"))))
                      Assert.True(CType(Member(f, "BTN_OPEN"), Control).Enabled)
                  End Sub)
    End Sub

    ''' <summary>Transactions > All Transaction Entries: a purchase of SHYAM (10 x 100) saved by Save, with its line and posting.</summary>
    <Fact>
    Public Sub AllTransactionEntriesSavesAPurchaseWithItsLineAndPosting()
        InCompany(Sub(main, shown)
                      main.AllTransactionEntriesToolStripMenuItem.PerformClick()
                      Application.DoEvents()
                      Dim f As GARRETRA.AllDataEntry.xtraAllTrans = Application.OpenForms.OfType(Of GARRETRA.AllDataEntry.xtraAllTrans).Single()
                      ' The window opens on today's date with PURCHASE chosen, so the save below
                      ' is a purchase of menu type 101.
                      Assert.Equal(Now.Date, CDate(CType(Member(f, "TXT_BDATE"), C1.Win.C1Input.C1TextBox).Value).Date)
                      Assert.Equal("PURCHASE", CType(Member(f, "CMB_SUB_MNUS"), Control).Text)
                      ' The party as its lister sets it.
                      Dim party As Control = CType(Member(f, "TXT_PARTY"), Control)
                      ' The Tag carries account trnasid 21, which the saved bill's actrnasid must
                      ' then show.
                      party.Text = "SHYAM FABRICS" : party.Tag = 21
                      CType(Member(f, "TXT_BNO"), Control).Text = "PB-101"
                      CType(Member(f, "TXT_ITEM"), Control).Text = "COTTON SHIRTING"
                      CType(Member(f, "TXT_PCS"), Control).Text = "10"
                      CType(Member(f, "TXT_QTY"), Control).Text = "10"
                      CType(Member(f, "TXT_RATE"), Control).Text = "100"
                      CType(Member(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                      ' All is also true when no box was shown, so this passes with or without a
                      ' confirmation but fails on any box lacking Saved.
                      Assert.True(shown.All(Function(b) b.Contains("Saved.")), String.Join(" | ", shown))
                      Dim bill As DataTable = Rows("SELECT trnasid, voucherno, bill, netamount, actrnasid, mnuactransid, eptid FROM billmaster WHERE menutype=101")
                      Assert.Equal(1, bill.Rows.Count)
                      ' The net is formatted with three decimals in the invariant culture, so 10 x
                      ' 100 compares as 1000.000. The bill is voucher 1, party 21, mnuactransid 2
                      ' and eptid 1.
                      Assert.Equal({"1", "PB-101", "1000.000", "21", "2", "1"}, {bill.Rows(0)("voucherno").ToString, bill.Rows(0)("bill").ToString, CDec(bill.Rows(0)("netamount")).ToString("0.000", CultureInfo.InvariantCulture),
                                                                             bill.Rows(0)("actrnasid").ToString, bill.Rows(0)("mnuactransid").ToString, bill.Rows(0)("eptid").ToString})
                      Dim billId As Integer = CInt(bill.Rows(0)("trnasid"))
                      Dim line As DataTable = Rows("SELECT itemcode, pqty, rate, amount FROM btrans WHERE billtransid=" & billId)
                      Assert.Equal(1, line.Rows.Count)
                      ' One btrans line: item 30, quantity 10 at rate 100, amount 1000.
                      Assert.Equal({30.0, 10.0, 100.0, 1000.0}, {CDbl(line.Rows(0)(0)), CDbl(line.Rows(0)(1)), CDbl(line.Rows(0)(2)), CDbl(line.Rows(0)(3))})
                      Dim posted As DataTable = Rows("SELECT actrnasid, dramount, cramount FROM garretra WHERE billid=" & billId & " AND menutype=101")
                      ' The purchase credits party 21 with 1000 and debits account 2 with 1000,
                      ' and the ledger window shows the same -1000.
                      Assert.Equal(-1000.0, Balance(posted, 21))
                      Assert.Equal(1000.0, Balance(posted, 2))
                      Assert.Equal(-1000.0, LedgerBalance(main, 21))
                  End Sub)
    End Sub

    ''' <summary>A Transactions > Purchase entry of entry type 3 (Retail purchase, made in Masters > Create Menus) on the PURCHASE pad.</summary>
    <Fact>
    Public Sub RetailPurchaseOpensAndSavesABillWithItsLines()
        InCompany(Sub(main, shown)
                      ' A menumaster row of menu type 102 under Purchases, with shortentry 3 and
                      ' template 1, makes the RETAIL PURCHASE entry. The menu is rebuilt next so
                      ' the entry appears.
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(40,'RETAIL PURCHASE',102,'T','Purchases','',2,0,1,'3','0','0','0','0','0','0','0','1',0,'','0');")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As GARRETRA.Retail.Purchasefrm = OpenEntry(Of GARRETRA.Retail.Purchasefrm)(main, main.Purchase_Trns, "RETAIL PURCHASE")
                      Assert.True(shown.Count = 0, String.Join(" | ", shown))
                      ' The party lookup takes account trnasid 21 as its value.
                      CType(Member(f, "lueParty"), DevExpress.XtraEditors.LookUpEdit).EditValue = 21
                      CType(Member(f, "txtBNO"), Control).Text = "RP-1"
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      TypeItem(f, grid, 1, "COTTON SHIRTING")
                      Type(grid, 1, "PCS", "10") : Type(grid, 1, "QTY", "10") : Type(grid, 1, "RATE", "100")
                      If grid.Rows.Count < 3 Then grid.Rows.Add()
                      TypeItem(f, grid, 2, "SILK SAREE")
                      Type(grid, 2, "PCS", "5") : Type(grid, 2, "QTY", "5") : Type(grid, 2, "RATE", "500")
                      CType(Member(f, "btnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                      Dim bill As DataTable = Rows("SELECT trnasid, netamount FROM billmaster WHERE menutype=102")
                      Assert.True(bill.Rows.Count = 1, String.Join(" | ", shown))
                      ' 10 x 100 + 5 x 500 = 1000 + 2500 = 3500.
                      Assert.Equal(3500.0, CDbl(bill.Rows(0)("netamount")))
                      Dim billId As Integer = CInt(bill.Rows(0)("trnasid"))
                      Assert.Equal({30, 31}, Rows("SELECT itemcode FROM btrans WHERE billtransid=" & billId & " ORDER BY itemcode").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray())
                      Dim posted As DataTable = Rows("SELECT actrnasid, dramount, cramount FROM garretra WHERE billid=" & billId & " AND menutype=102")
                      Assert.Equal(-3500.0, Balance(posted, 21))
                      Assert.Equal(3500.0, Balance(posted, 2))
                      Assert.Equal(-3500.0, LedgerBalance(main, 21))
                      ' Reopened by Previous, the cotton line changed to 110 and saved again over the same bill.
                      CType(Member(f, "btnPrevious"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                      ' After Previous, the bill's trnasid is in the bill number box's Tag.
                      Assert.Equal(billId, CInt(Val(CType(Member(f, "txtBNO"), Control).Tag)))
                      Assert.Equal("COTTON SHIRTING", grid.GetDataDisplay(1, "DESC1"))
                      Type(grid, 1, "RATE", "110")
                      CType(Member(f, "btnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                      ' 10 x 110 + 2500 = 3600 on the same bill, still with two lines.
                      Assert.Equal(3600.0, CDbl(Rows("SELECT netamount FROM billmaster WHERE menutype=102").Rows(0)(0)))
                      Assert.Equal(2, CInt(Rows("SELECT COUNT(*) FROM btrans WHERE billtransid=" & billId).Rows(0)(0)))
                      Assert.Equal(-3600.0, LedgerBalance(main, 21))
                      ' A bracketed box is allowed only when it also carries the no-printer
                      ' message.
                      Assert.False(shown.Any(Function(b) b.Contains("[") AndAlso Not b.Contains("No printers are installed.")), String.Join(" | ", shown))
                  End Sub)
    End Sub

    ''' <summary>A Transactions > Sales entry of entry type 1 (design-wise sales, made in Masters > Create Menus) on the SALES pad.</summary>
    <Fact>
    Public Sub DesignWiseSalesOpensAndSavesABillWithItsLines()
        InCompany(Sub(main, shown)
                      ' Menu 41 points at template 6, whose six columns put DESIGN first and
                      ' compute AMOUNT as QTY;*;RATE. The two designs map D-101 to item 30 at 120
                      ' and D-202 to item 31 at 650.
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(41,'DESIGN SALES',202,'T','Sales','',3,0,6,'1','0','0','0','0','0','0','0','1',0,'','0');" &
                                   "INSERT INTO inputdesign_master (trnasid,companyid,padname,sourcetransmenuname,naturecode,singlepost,rndoff_net,transtype,trans_get_type,style,prnmode,ac_post,itmlistertype) VALUES " &
                                   "(6,0,'DESIGN SALES','SALES','','0','0','BTRANS','CTRANS','DEFAULT','WINDOWS','1','DEFAULT');" &
                                   "INSERT INTO inputdesign_child (trnasid,mastertransid,colorder,coltext,coldbfield,coldatatype,decimals,editable,skip,showsum,colformula,showingformula,showinbill,colwidth_800,colwidth_other,colcombo,coltype) VALUES " &
                                   "(60,6,'1','DESIGN','DESG','varchar','0','1','0','0','','','1','100',110,'0','')," &
                                   "(61,6,'2','ITEM','DESC1','varchar','0','0','0','0','','','1','200',220,'0','')," &
                                   "(62,6,'3','PCS','PCS','int','0','1','0','1','','','1','60',70,'0','')," &
                                   "(63,6,'4','QTY','QTY','double','2','1','0','1','','','1','80',90,'0','')," &
                                   "(64,6,'5','RATE','RATE','double','2','1','0','0','','','1','80',90,'0','')," &
                                   "(65,6,'6','AMOUNT','AMOUNT','double','2','0','0','1','QTY;*;RATE','','1','100',110,'0','');" &
                                   "INSERT INTO designmaster (trnasid, design, qualityid, rate) VALUES (1,'D-101',30,120),(2,'D-202',31,650);")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      ' shown is passed so that a failure to open lists the boxes met on the way.
                      Dim f As SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm = OpenEntry(Of SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm)(main, main.Sales_Trns, "DESIGN SALES", shown)
                      Assert.True(shown.Count = 0, String.Join(" | ", shown))
                      Dim account As Control = CType(Member(f, "txt_Account"), Control)
                      account.Focus()
                      account.Text = "RAM"
                      ' The account box's KeyDown with Enter turns RAM into the full party name
                      ' and sets its Tag to account trnasid 20.
                      Run(f, "txt_Account_KeyDown", account, New KeyEventArgs(Keys.Enter))
                      Assert.Equal("RAM TEXTILES", account.Text)
                      Assert.Equal(20, CInt(account.Tag))
                      CType(Member(f, "txt_Bill"), Control).Text = "DS-1"
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      ' The design is typed into the DESG column rather than the item column.
                      TypeItem(f, grid, 1, "D-101", "DESG")
                      Type(grid, 1, "PCS", "1") : Type(grid, 1, "QTY", "1")
                      If grid.Rows.Count < 3 Then grid.Rows.Add()
                      TypeItem(f, grid, 2, "D-202", "DESG")
                      Type(grid, 2, "PCS", "1") : Type(grid, 2, "QTY", "1")
                      ' Choosing D-101 fills the item name from quality 30 and the rate 120, so
                      ' the amount is 1 x 120, shown with the pad's two decimals.
                      Assert.Equal({"COTTON SHIRTING", "120.00"}, {grid.GetDataDisplay(1, "DESC1"), grid.GetDataDisplay(1, "AMOUNT")})
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      Dim bill As DataTable = Rows("SELECT trnasid, netamount FROM billmaster WHERE menutype=202")
                      Assert.True(bill.Rows.Count = 1, String.Join(" | ", shown))
                      ' 120 + 650 = 770.
                      Assert.Equal(770.0, CDbl(bill.Rows(0)("netamount")))
                      Dim billId As Integer = CInt(bill.Rows(0)("trnasid"))
                      ' Each btrans line keeps both its item code and its design.
                      Assert.Equal({"30 D-101", "31 D-202"}, Rows("SELECT itemcode, desg FROM btrans WHERE billtransid=" & billId & " ORDER BY itemcode").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray())
                      Dim posted As DataTable = Rows("SELECT actrnasid, dramount, cramount FROM garretra WHERE billid=" & billId & " AND menutype=202")
                      ' The sale debits party 20 with 770 and credits account 3 with 770.
                      Assert.Equal(770.0, Balance(posted, 20))
                      Assert.Equal(-770.0, Balance(posted, 3))
                      Assert.Equal(770.0, LedgerBalance(main, 20))
                      ' Reopened by Previous, two sarees on the second line, saved again over the same bill.
                      CType(Member(f, "txt_VucherNo"), Control).Focus()
                      CType(Member(f, "btn_Previous"), Button).PerformClick()
                      Assert.Equal(billId, CInt(Val(CType(Member(f, "txt_Bill"), Control).Tag)))
                      Assert.Equal("D-202", grid.GetDataDisplay(2, "DESG"))
                      Type(grid, 2, "QTY", "2")
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      ' Two sarees make 120 + 2 x 650 = 1420, on the same bill and still with two
                      ' lines.
                      Assert.Equal(1420.0, CDbl(Rows("SELECT netamount FROM billmaster WHERE menutype=202").Rows(0)(0)))
                      Assert.Equal(2, CInt(Rows("SELECT COUNT(*) FROM btrans WHERE billtransid=" & billId).Rows(0)(0)))
                      Assert.Equal(1420.0, LedgerBalance(main, 20))
                      Assert.False(shown.Any(Function(b) b.Contains("[")), String.Join(" | ", shown))
                  End Sub)
    End Sub

    ''' <summary>Picks the first bill a bill lister offers and takes it (OK), as a user ticks it and presses Esc.</summary>
    Private Shared Function BillPicker() As Timer
        ' Every 200 ms, each open bill lister with at least one bill row has its first row ticked,
        ' its AfterEdit raised for that cell, and its OK pressed. A lister that is still empty is
        ' left for a later tick.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each lister As GARRETRA.Listers.xtraBillLister In Application.OpenForms.OfType(Of GARRETRA.Listers.xtraBillLister).ToList()
                                   Dim grid As C1FlexGrid = CType(Member(lister, "FLX"), C1FlexGrid)
                                   If grid.Rows.Count < 2 Then Continue For
                                   ' The SEL column number comes from the lister's _fcol object.
                                   Dim sel As Integer = CInt(Member(Member(lister, "_fcol"), "SEL"))
                                   grid.SetCellCheck(1, sel, CheckEnum.Checked)
                                   Run(lister, "FLX_AfterEdit", grid, New RowColEventArgs(1, sel))
                                   ' BTN_OK is only known as a Control, which has no PerformClick,
                                   ' so the method is looked up on the button's own type and
                                   ' invoked.
                                   CType(Member(lister, "BTN_OK"), Control).GetType.GetMethod("PerformClick").Invoke(Member(lister, "BTN_OK"), Nothing)
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Receipts > CASH RECEIPT against RAM's sale S-1 and Payments > CASH PAYMENT against SHYAM's
    ''' purchase P-1 (4400 each): saved with the bill's line, then reopened by voucher number with
    ''' the line loaded, changed and saved again.
    ''' </summary>
    <Theory>
    <InlineData(401, 20, 201, 3)>
    <InlineData(301, 21, 101, 2)>
    Public Sub ReceiptAndPaymentReopenWithTheirLines(ByVal menuType As Integer, ByVal party As Integer, ByVal billMenu As Integer, ByVal billBook As Integer)
        InCompany(Sub(main, shown)
                      ' Bill 1 of the party under the theory's bill menu and mnuactransid, 4400
                      ' with upd 0. For 401 it is party 20's sale under menu 201; for 301, party
                      ' 21's purchase under menu 101.
                      Exec(YearDb, "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate, netamount, actualnetamount, upd) VALUES " &
                                   "(1,1,1," & billMenu & "," & party & "," & billBook & ",'B-1',CURDATE(),4400,4400,'0');")
                      ' BillPicker runs while the bill cells are typed, so any bill lister that
                      ' opens is answered with its first bill.
                      Using BillPicker()
                          Dim f As Form = OpenEntry(Of GARRETRA.Transactions.xtraReceiptDetail)(main, If(menuType = 401, main.Receipt_Trans, main.Payment_Trans), If(menuType = 401, "CASH RECEIPT", "CASH PAYMENT"), shown)
                          Dim partyBox As Control = CType(Member(f, "TXT_PARTY"), Control)
                          partyBox.Text = If(party = 20, "RAM TEXTILES", "SHYAM FABRICS") : partyBox.Tag = party
                          CType(Member(f, "TXT_CHQ_AMT"), Control).Text = "4400.00"
                          Dim bills As C1FlexGrid = CType(Member(f, "FLX_BILLS"), C1FlexGrid)
                          Dim fc As Object = Member(f, "_fcBills")
                          ' A new line is added only when the grid has nothing below its header.
                          If bills.Rows.Count < 2 Then Run(f, "InsertNewRow", bills, -1)
                          ' Each cell is stored and followed by AfterEdit, in the order type, bill
                          ' number, then amount.
                          For Each cell In {({"types", "BILL"}), ({"bill", "B-1"}), ({"currentpay", "4400"})}
                              Dim col As Integer = CInt(Member(fc, cell(0)))
                              bills.Select(1, col)
                              bills(1, col) = cell(1)
                              Run(bills, "OnAfterEdit", New RowColEventArgs(1, col))
                              Application.DoEvents()
                          Next
                          ' billid 1 shows the bill was found and picked into the line.
                          Assert.True(Val(bills.GetDataDisplay(1, CInt(Member(fc, "billid")))) = 1, String.Join(" | ", shown))
                          ' The payment line the amount made is taken back to the bill by Esc in the payment grid.
                          Dim pay As C1FlexGrid = CType(Member(f, "FLX_PAY"), C1FlexGrid)
                          ' Esc in the payment grid takes the amount back to the bill line, which
                          ' must then show 4400 as its current payment.
                          Run(f, "FLX_PAY_KeyDown", pay, New KeyEventArgs(Keys.Escape))
                          Assert.Equal(4400.0, Val(bills.GetDataDisplay(1, CInt(Member(fc, "currentpay")))))
                          CType(Member(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                          ' One slip of the theory's menu type must exist.
                          Dim slip As DataTable = Rows("SELECT trnasid, voucherno, amount FROM recdtrn WHERE mnutype=" & menuType)
                          Assert.True(slip.Rows.Count = 1, String.Join(" | ", shown))
                          ' The slip is linked to bill 1 by one recdtrn_trans row of type BILL.
                          Assert.Equal(1, Rows("SELECT COUNT(*) FROM recdtrn_trans WHERE slipid=" & slip.Rows(0)("trnasid").ToString & " AND billid=1 AND typeitem='BILL'").Rows(0)(0))
                          ' The bill is paid: the pending list reads its received amount.
                          Assert.Equal(4400.0, CDbl(Rows("SELECT recpayamount FROM billmaster WHERE trnasid=1").Rows(0)(0)))
                          ' The party credited by a receipt, debited by a payment.
                          Assert.Equal(If(menuType = 401, -4400.0, 4400.0), LedgerBalance(main, party))
                          ' Reopened by its number: the voucher and its bill's line are back.
                          CType(Member(f, "TXT_VOUCHER"), Control).Text = slip.Rows(0)("voucherno").ToString
                          ' Character 13 is Enter, so the voucher box's KeyPress handler loads the
                          ' voucher whose number was typed.
                          Run(f, "TXT_VOUCHER_KeyPress", Member(f, "TXT_VOUCHER"), New KeyPressEventArgs(ChrW(13)))
                          Assert.False(shown.Any(Function(b) b.Contains("[LoadVoucher]")), String.Join(" | ", shown))
                          Assert.Equal("B-1", bills.GetDataDisplay(1, CInt(Member(fc, "bill"))))
                          Assert.Equal(4400.0, Val(CType(Member(f, "TXT_CHQ_AMT"), Control).Text))
                          ' The loaded slip's trnasid is kept in the voucher box's Tag, the value
                          ' the next Save works on.
                          Assert.Equal(CInt(slip.Rows(0)("trnasid")), CInt(Val(CType(Member(f, "TXT_VOUCHER"), Control).Tag)))
                          ' Changed and saved again: the same voucher.
                          CType(Member(f, "TXT_REMARKS"), Control).Text = "SECOND LOOK"
                          CType(Member(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                          ' Still one slip, now with the new remarks, so the second save updated
                          ' the first.
                          slip = Rows("SELECT trnasid, remarks FROM recdtrn WHERE mnutype=" & menuType)
                          Assert.Equal(1, slip.Rows.Count)
                          Assert.Equal("SECOND LOOK", slip.Rows(0)("remarks").ToString)
                          ' The balance is unchanged and the bill link still single, so the second
                          ' save neither posted nor linked twice.
                          Assert.Equal(If(menuType = 401, -4400.0, 4400.0), LedgerBalance(main, party))
                          Assert.Equal(1, Rows("SELECT COUNT(*) FROM recdtrn_trans WHERE slipid=" & slip.Rows(0)("trnasid").ToString & " AND billid=1 AND typeitem='BILL'").Rows(0)(0))
                      End Using
                  End Sub)
    End Sub

    ''' <summary>
    ''' Receipts > CASH RECEIPT: RAM's bill B-1 typed straight into the first line's BILL/CHQ cell,
    ''' its type left at the BILL the new line starts with: the bill is picked into the line.
    ''' </summary>
    <Fact>
    Public Sub ReceiptBillTypedIntoANewLineIsPicked()
        InCompany(Sub(main, shown)
                      Exec(YearDb, "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate, netamount, actualnetamount, upd) VALUES (1,1,1,201,20,3,'B-1',CURDATE(),4400,4400,'0');")
                      Using BillPicker()
                          Dim f As Form = OpenEntry(Of GARRETRA.Transactions.xtraReceiptDetail)(main, main.Receipt_Trans, "CASH RECEIPT", shown)
                          Dim partyBox As Control = CType(Member(f, "TXT_PARTY"), Control)
                          partyBox.Text = "RAM TEXTILES" : partyBox.Tag = 20
                          CType(Member(f, "TXT_CHQ_AMT"), Control).Text = "4400.00"
                          Dim bills As C1FlexGrid = CType(Member(f, "FLX_BILLS"), C1FlexGrid)
                          Dim fc As Object = Member(f, "_fcBills")
                          If bills.Rows.Count < 2 Then Run(f, "InsertNewRow", bills, -1)
                          ' Only the bill number is typed, and the line's type stays at the BILL a
                          ' new line starts with.
                          Dim col As Integer = CInt(Member(fc, "bill"))
                          bills.Select(1, col)
                          bills(1, col) = "B-1"
                          Run(bills, "OnAfterEdit", New RowColEventArgs(1, col))
                          Application.DoEvents()
                          Assert.False(shown.Any(Function(b) b.Contains("[SetSelectedVoucherToGrd]")), String.Join(" | ", shown))
                          Assert.Equal(1.0, Val(bills.GetDataDisplay(1, CInt(Member(fc, "billid")))))
                          ' The balance cell shows the whole 4400, since the bill has no payment
                          ' yet.
                          Assert.Equal(4400.0, Val(bills.GetDataDisplay(1, CInt(Member(fc, "bilbal")))))
                      End Using
                  End Sub)
    End Sub

    ''' <summary>
    ''' A Transactions > Sale Order entry taken from the catalogue (catlgorder 1, made in Masters >
    ''' Create Menus on the CHALLAN pad, whose lines the order's Insert_ctrans takes): RAM, COTTON 12
    ''' and SILK 4, saved with its date's LR date and both lines.
    ''' </summary>
    <Fact>
    Public Sub CatalogueSaleOrderSavesWithItsLines()
        InCompany(Sub(main, shown)
                      ' Menu 44 is a Sale Order entry of menu type 200002 on template 3, with
                      ' catlgorder 1.
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(44,'CATALOG ORDER',200002,'T','Sale Order','',3,0,3,'0','0','0','0','0','1','0','0','1',0,'','0');")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As Form = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                      Dim acc As Control = CType(Member(f, "txt_Account"), Control)
                      acc.Text = "RAM TEXTILES" : acc.Tag = 20
                      ' The account is set directly, so its details and the date box's Validating
                      ' are run by hand, as picking the party and leaving the date box would run
                      ' them.
                      Run(f, "SetAccountMiscInfo", 20)
                      Run(f, "txtmsk_Date_Validating", Member(f, "txtmsk_Date"), New System.ComponentModel.CancelEventArgs())
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      TypeItem(f, grid, 1, "COTTON SHIRTING")
                      Type(grid, 1, "QTY", "12")
                      If grid.Rows.Count < 3 Then grid.Rows.Add()
                      TypeItem(f, grid, 2, "SILK SAREE")
                      Type(grid, 2, "QTY", "4")
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      Dim bill As DataTable = Rows("SELECT trnasid, lrdate FROM billmaster WHERE menutype=200002")
                      Assert.True(bill.Rows.Count = 1, String.Join(" | ", shown))
                      ' The saved LR date is today, the order's own date.
                      Assert.Equal(Date.Today, CDate(bill.Rows(0)("lrdate")).Date)
                      ' 12 and 4, in item order 30 then 31, are the quantities of the two ctrans
                      ' lines.
                      Assert.Equal({12.0, 4.0}, Rows("SELECT qty FROM ctrans WHERE billtransid=" & bill.Rows(0)("trnasid").ToString & " ORDER BY itemcode").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))).ToArray())
                      Assert.False(shown.Any(Function(b) b.Contains("[")), String.Join(" | ", shown))
                  End Sub)
    End Sub

    ''' <summary>
    ''' The catalogue order's party picked before any line (the pick sets the rate level) shows no
    ''' box; a rate level changed with COTTON 12 and SILK 4 at their sale rates 100 and 50 prices the
    ''' lines: 1400.
    ''' </summary>
    <Fact>
    Public Sub CatalogueOrderPartyPickedBeforeItsLinesShowsNoBox()
        InCompany(Sub(main, shown)
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(44,'CATALOG ORDER',200002,'T','Sale Order','',3,0,3,'0','0','0','0','0','1','0','0','1',0,'','0');" &
                                   "UPDATE itemmaster SET itemsalerate=IF(trnasid=30,100,50);")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As Form = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                      Dim acc As Control = CType(Member(f, "txt_Account"), Control)
                      acc.Text = "R"
                      Assert.Equal("RAM TEXTILES", acc.Text)
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      TypeItem(f, grid, 1, "COTTON SHIRTING")
                      Type(grid, 1, "QTY", "12")
                      If grid.Rows.Count < 3 Then grid.Rows.Add()
                      TypeItem(f, grid, 2, "SILK SAREE")
                      Type(grid, 2, "QTY", "4")
                      ' The rate level is changed after both lines exist, to index 2 of the combo.
                      CType(Member(f, "CMB_RATE_LVL"), ComboBox).SelectedIndex = 2
                      ' 12 x 100 + 4 x 50 = 1200 + 200 = 1400, read from the window's NET_AMOUNT.
                      Assert.Equal(1400.0, CDbl(Member(f, "NET_AMOUNT")))
                      Assert.False(shown.Any(Function(b) b.Contains("Gross Amount")), String.Join(" | ", shown))
                  End Sub)
    End Sub

    ''' <summary>Transactions > Sale Order > CATALOG ORDER (a point of the sale order pad) with Tools > Options "Sale enbl catlog" on.</summary>
    Private Shared Sub InCatalogueOrders(ByVal check As Action(Of MDI_frm_Main, List(Of String)))
        ' Turns the catalogue option on for company 1 and this year in defaultsas, replacing any
        ' earlier row. The row lives outside the year database, so it is deleted in the outer
        ' Finally after InCompany has dropped that database.
        Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=1 AND ac_year='" & AcYear & "'; INSERT INTO sasopt (co_id, ac_year, co_sale_enbl_catlog) VALUES (1,'" & AcYear & "','1');")
        Try
            InCompany(Sub(main, shown)
                          ' Each test run through here gets the CATALOG ORDER entry on menu type
                          ' 200002 and rebuilt menus before its check runs.
                          Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                       "(44,'CATALOG ORDER',200002,'T','Sale Order','',3,0,3,'0','0','0','0','0','1','0','0','1',0,'','0');")
                          main.AddMenuMaster_Transaction_MenuDropDown()
                          check(main, shown)
                      End Sub)
        Finally
            Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=1 AND ac_year='" & AcYear & "';")
        End Try
    End Sub

    ''' <summary>An order of RAM typed in the catalogue order window (item, quantity and rate a line) at a rate level, and saved.</summary>
    Private Shared Sub SaveCatalogueOrder(ByVal f As Form, ByVal level As Integer, ParamArray lines As String())
        ' R selects party 20, as the other tests show.
        CType(Member(f, "txt_Account"), Control).Text = "R"
        Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
        For r As Integer = 1 To lines.Length
            ' A line reads item;qty or item;qty;rate. For example, COTTON SHIRTING;12;120 gives
            ' the item, quantity 12 and a rate of 120 typed into AcItemRate.
            Dim line As String() = lines(r - 1).Split(";"c)
            ' Row 0 is the header, so line r needs at least r + 1 rows.
            If grid.Rows.Count <= r Then grid.Rows.Add()
            TypeItem(f, grid, r, line(0))
            Type(grid, r, "QTY", line(1))
            If line.Length > 2 Then Type(grid, r, "AcItemRate", line(2))
        Next
        ' The rate level is chosen after the lines, and then the order is saved.
        CType(Member(f, "CMB_RATE_LVL"), ComboBox).SelectedIndex = level
        CType(Member(f, "btn_Save"), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' A catalogue order of COTTON 12 saved at rate level 3 and taken by Previous in a new window
    ''' shows level 3, and its Update keeps rate_lvl 3.
    ''' </summary>
    <Fact>
    Public Sub CatalogueOrderReopenedShowsAndKeepsItsRateLevel()
        InCatalogueOrders(Sub(main, shown)
                              Dim f As Form = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                              ' The order is saved at level 3 and the window closed, so OpenEntry
                              ' then finds only the new window.
                              SaveCatalogueOrder(f, 3, "COTTON SHIRTING;12")
                              f.Close()
                              f = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                              CType(Member(f, "btn_Previous"), Button).PerformClick()
                              ' The reopened order shows level 3 in the combo.
                              Assert.Equal("3", CType(Member(f, "CMB_RATE_LVL"), ComboBox).Text)
                              CType(Member(f, "btn_Save"), Button).PerformClick()
                              ' After the reopened order is saved unchanged, billmaster still
                              ' holds rate_lvl 3.
                              Assert.Equal(3.0, CDbl(Rows("SELECT rate_lvl FROM billmaster WHERE menutype=200002").Rows(0)(0)))
                          End Sub)
    End Sub

    ''' <summary>Two catalogue orders typed one after the other in one window are both saved with their lines.</summary>
    <Fact>
    Public Sub CatalogueOrderSecondOneTypedInTheSameWindowIsSaved()
        InCatalogueOrders(Sub(main, shown)
                              Dim f As Form = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                              ' Both orders go through one window without closing it in between.
                              SaveCatalogueOrder(f, 3, "COTTON SHIRTING;12;120")
                              SaveCatalogueOrder(f, 1, "SILK SAREE;4;650")
                              ' Voucher 1 holds item 30 and voucher 2 item 31, one ctrans line
                              ' each, read in voucher order.
                              Assert.Equal({"1 30", "2 31"}, Rows("SELECT CONCAT(b.voucherno, ' ', c.itemcode) FROM billmaster b JOIN ctrans c ON c.billtransid=b.trnasid WHERE b.menutype=200002 ORDER BY b.voucherno").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
                          End Sub)
    End Sub

    ''' <summary>
    ''' Catalogue order 1 (level 3, 1440) reached by Previous after order 2 (level 1, 2600) shows its
    ''' own amount and, updated unchanged, keeps it; the window then leaves no reservation behind.
    ''' </summary>
    <Fact>
    Public Sub CatalogueOrderReachedByPreviousKeepsItsAmountAndLeavesNoReservation()
        InCatalogueOrders(Sub(main, shown)
                              ' The first character is the rate level and the rest, from index 2,
                              ' is the line: level 3 with 12 x 120 = 1440, then level 1 with 4 x
                              ' 650 = 2600.
                              For Each order As String In {"3 COTTON SHIRTING;12;120", "1 SILK SAREE;4;650"}
                                  Dim o As Form = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                                  SaveCatalogueOrder(o, CInt(order.Substring(0, 1)), order.Substring(2))
                                  o.Close()
                              Next
                              Dim f As Form = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                              ' From a new order, the first Previous reaches order 2 and the
                              ' second reaches order 1.
                              CType(Member(f, "btn_Previous"), Button).PerformClick()
                              CType(Member(f, "btn_Previous"), Button).PerformClick()
                              ' The label shows order 1's own 1440, not order 2's 2600.
                              Assert.Equal("Amount : 1440.00", CType(Member(f, "lbl_NetAmount"), Control).Text)
                              CType(Member(f, "btn_Save"), Button).PerformClick()
                              Assert.Equal(1440.0, CDbl(Rows("SELECT netamount FROM billmaster WHERE menutype=200002 AND voucherno=1").Rows(0)(0)))
                              ' The two counts are added, so 0 means billreservation and
                              ' getvourcherno are both empty after the update.
                              Assert.Equal(0, CInt(Rows("SELECT (SELECT COUNT(*) FROM billreservation) + (SELECT COUNT(*) FROM getvourcherno)").Rows(0)(0)))
                          End Sub)
    End Sub

    ''' <summary>
    ''' Transactions > Packing Slip (a point made in Masters > Create Menus on the CHALLAN pad): RAM
    ''' taken by the account lister on its first letter, COTTON SHIRTING 20 x 120 and SILK SAREE
    ''' 5 x 650: the slip is saved with its LR date and the lines' amounts (the pad's QTY;*;RATE).
    ''' </summary>
    <Fact>
    Public Sub PackingSlipSavesItsLinesWithTheirAmounts()
        InCompany(Sub(main, shown)
                      ' Menu 46 is a Packing Slip entry of menu type 2000001 on template 3.
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(46,'PACKING SLIP',2000001,'T','Packing Slip','',3,0,3,'0','0','0','0','0','0','0','0','1',0,'','0');")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As Form = OpenEntry(Of packingslip.packingslipfrm)(main, main.pckslipmnu, "PACKING SLIP", shown)
                      Dim account As Control = CType(Member(f, "txt_Account"), Control)
                      account.Text = "R"
                      Assert.Equal("RAM TEXTILES", account.Text)
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      ' Item names go into DESC1 through Type here, not through the item editor.
                      Type(grid, 1, "DESC1", "COTTON SHIRTING") : Type(grid, 1, "QTY", "20") : Type(grid, 1, "RATE", "120")
                      If grid.Rows.Count < 3 Then grid.Rows.Add()
                      Type(grid, 2, "DESC1", "SILK SAREE") : Type(grid, 2, "QTY", "5") : Type(grid, 2, "RATE", "650")
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      Dim slip As DataTable = Rows("SELECT trnasid, actrnasid, lrdate FROM billmaster WHERE menutype=2000001")
                      Assert.True(slip.Rows.Count = 1, String.Join(" | ", shown))
                      ' Both values are compared as doubles: the party 20, and the LR date as an
                      ' OLE automation date equal to today.
                      Assert.Equal({20.0, Date.Today.ToOADate}, {CDbl(slip.Rows(0)("actrnasid")), CDate(slip.Rows(0)("lrdate")).ToOADate})
                      ' Each amount is QTY x RATE: 20 x 120 = 2400 and 5 x 650 = 3250, in item
                      ' order.
                      Assert.Equal({2400.0, 3250.0}, Rows("SELECT amount FROM ctrans WHERE billtransid=" & slip.Rows(0)("trnasid").ToString & " ORDER BY itemcode").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))).ToArray())
                  End Sub)
    End Sub

    ''' <summary>The packing slip's party panel shows for the picked party and goes when the party box is left.</summary>
    <Fact>
    Public Sub PackingSlipPartyPanelGoesWhenThePartyBoxIsLeft()
        InCompany(Sub(main, shown)
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(46,'PACKING SLIP',2000001,'T','Packing Slip','',3,0,3,'0','0','0','0','0','0','0','0','1',0,'','0');")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As Form = OpenEntry(Of packingslip.packingslipfrm)(main, main.pckslipmnu, "PACKING SLIP", shown)
                      Dim account As Control = CType(Member(f, "txt_Account"), Control)
                      Dim panel As Control = CType(Member(f, "pnl_acinfo"), Control)
                      ' The account box has the focus when R is typed, so the party is picked
                      ' there and the panel shown.
                      account.Focus()
                      account.Text = "R"
                      Application.DoEvents()
                      Assert.True(panel.Visible, "the panel shows the picked party")
                      ' Moving the focus to the voucher box leaves the party box, after which the
                      ' panel must be hidden.
                      CType(Member(f, "txt_VucherNo"), Control).Focus()
                      Application.DoEvents()
                      Assert.False(panel.Visible)
                  End Sub)
    End Sub

    ''' <summary>
    ''' The packing slip's Ctrl+PgDn and Ctrl+PgUp, as its Previous and Next buttons name them, pressed
    ''' with the focus out of the party box: from a new slip to RAM's slips 2 and 1 and back to 2, the
    ''' party panel not shown over the entry rows.
    ''' </summary>
    <Fact>
    Public Sub PackingSlipCtrlPgDnAndCtrlPgUpMoveToThePreviousAndNextSlip()
        InCompany(Sub(main, shown)
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(46,'PACKING SLIP',2000001,'T','Packing Slip','',3,0,3,'0','0','0','0','0','0','0','0','1',0,'','0');" &
                                   "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate, upd) VALUES (1,1,1,2000001,20,3,'1',CURDATE(),'0'),(2,2,1,2000001,20,3,'2',CURDATE(),'0');")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As Form = OpenEntry(Of packingslip.packingslipfrm)(main, main.pckslipmnu, "PACKING SLIP", shown)
                      ' The focus goes to the voucher box, outside the party box, before the keys
                      ' are sent.
                      CType(Member(f, "txt_VucherNo"), Control).Focus()
                      Dim moved As New List(Of String)
                      For Each k As Keys In {Keys.PageDown, Keys.PageDown, Keys.PageUp}
                          ' The form's protected OnKeyDown is raised with Ctrl held: PageDown
                          ' twice, then PageUp.
                          Run(f, "OnKeyDown", New KeyEventArgs(Keys.Control Or k))
                          Application.DoEvents()
                          ' Each step records the slip number shown, plus " panel" when the party
                          ' panel is visible. The expected list of plain numbers therefore also
                          ' proves the panel stayed hidden.
                          moved.Add(CType(Member(f, "txt_Bill"), Control).Text & If(CType(Member(f, "pnl_acinfo"), Control).Visible, " panel", ""))
                      Next
                      ' From a new slip, PageDown gives 2, PageDown again gives 1, and PageUp
                      ' gives 2 again.
                      Assert.Equal({"2", "1", "2"}, moved.ToArray)
                  End Sub)
    End Sub

    ''' <summary>
    ''' The print dialog a saved sales bill opens, cancelled with its Cancel button (the form's
    ''' CancelButton): the dialog's own Click handler runs before the dialog closes, as in WinForms.
    ''' </summary>
    <Fact>
    Public Sub PrintDialogCancelledReportsNoFault()
        InCompany(Sub(main, shown)
                      ' The dialog is made directly for the invoice model, and a 20 ms timer is
                      ' made to press its Cancel.
                      Using dlg As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.INVOICE, ""),
                            canceller As New Timer With {.Interval = 20}
                          AddHandler canceller.Tick, Sub()
                                                         If dlg.Visible Then
                                                             ' The timer stops itself before clicking, so Cancel
                                                             ' is pressed only once.
                                                             canceller.Stop()
                                                             CType(Member(dlg, "btnCancel"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                         End If
                                                     End Sub
                          canceller.Start()
                          ' _keepOpen keeps the 300 ms BoxCloser from closing the dialog before
                          ' the timer presses Cancel.
                          _keepOpen = dlg
                          Try
                              dlg.ShowMeNow(main, 201, 1, AcYear)
                          Finally
                              ' Cleared in Finally, so later boxes are closed again even if
                              ' ShowMeNow throws.
                              _keepOpen = Nothing
                          End Try
                          Assert.False(shown.Any(Function(b) b.Contains("[SetObjectModels]")), String.Join(" | ", shown))
                          ' Cancelled reports that the dialog ended through its Cancel button.
                          Assert.True(dlg.Cancelled)
                      End Using
                  End Sub)
    End Sub

    ''' <summary>Sale Order > SALE ORDER of RAM (COTTON SHIRTING 10 x 120, the pieces keyed past the stock) saved with its order number left empty.</summary>
    <Fact>
    Public Sub SaleOrderWithAnEmptyOrderNumberIsSaved()
        InCompany(Sub(main, shown)
                      Dim f As GARRETRA.Orders.sorderform = OpenEntry(Of GARRETRA.Orders.sorderform)(main, main.SaleOrderTS, "SALE ORDER", shown)
                      Dim account As Control = CType(Member(f, "txt_Account"), Control)
                      account.Text = "R"
                      Assert.Equal("RAM TEXTILES", account.Text)
                      ' The order number box starts empty and is left that way.
                      Assert.Equal("", CType(Member(f, "txt_order"), Control).Text)
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      TypeItem(f, grid, 1, "COTTON SHIRTING")
                      ' The pieces keyed in their cell and Enter: the no-stock box, then the cursor goes on to Qty.
                      Assert.True(grid.StartEditing(1, grid.Cols("PCS").Index))
                      grid.Editor.Text = "10"
                      Run(grid, "Editor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
                      Application.DoEvents()
                      ' Item 30 was given no stock in this database, so keying 10 pieces raises
                      ' the no-stock box, which BoxCloser notes.
                      Assert.Contains(shown, Function(b) b.Contains("There is no stock"))
                      Assert.Equal("QTY", grid.Cols(grid.Col).Name.ToUpper)
                      ' Under a window manager the box takes the focus and gives it back to the lines, and Mono raises
                      ' their Leave and Enter while they keep it; the cursor stays on Qty (the grid's Enter handler
                      ' sends it to the item column, where the quantity typed next landed).
                      grid.Focus() : Application.DoEvents()
                      ' Leave and Enter are raised by hand while the grid already has the focus.
                      Run(grid, "OnLeave", EventArgs.Empty) : Run(grid, "OnEnter", EventArgs.Empty)
                      Assert.Equal("QTY", grid.Cols(grid.Col).Name.ToUpper)
                      Type(grid, 1, "QTY", "10") : Type(grid, 1, "RATE", "120")
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      ' Neither a box saying Incorrect nor a bracketed box may appear on Save.
                      Assert.False(shown.Any(Function(b) b.Contains("Incorrect") OrElse b.Contains("[")), String.Join(" | ", shown))
                      Dim order As DataTable = Rows("SELECT trnasid, orderno, netamount FROM billmaster WHERE menutype=200001")
                      Assert.Equal(1, order.Rows.Count)
                      Assert.Equal("", order.Rows(0)("orderno").ToString)
                      ' 10 x 120 = 1200, saved with orderno empty.
                      Assert.Equal(1200.0, CDbl(order.Rows(0)("netamount")))
                  End Sub)
    End Sub

    ''' <summary>
    ''' Sale Order > GARMENT ORDER (entry type Garments) of RAM: COTTON SHIRTING 10 x 120 and SILK SAREE
    ''' 4 x 650 (typed in its sizes) picked in the item column's list, saved by Save and reopened by Previous.
    ''' </summary>
    <Fact>
    Public Sub GarmentSaleOrderSavesItsLinesAndReopens()
        InCompany(Sub(main, shown)
                      ' Menu 45 is a Sale Order entry of menu type 200002 on template 3, with
                      ' shortentry 4.
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(45,'GARMENT ORDER',200002,'T','Sale Order','',3,0,3,'4','0','0','0','0','0','0','0','1',0,'','0');")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As GARRETRA.Orders.SalesOrderEntryForm = OpenEntry(Of GARRETRA.Orders.SalesOrderEntryForm)(main, main.SaleOrderTS, "GARMENT ORDER", shown)
                      Dim account As Control = CType(Member(f, "txt_Account"), Control)
                      account.Text = "R"
                      Assert.Equal("RAM TEXTILES", account.Text)
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      Dim sizes As Button = CType(Member(f, "btnListCancel"), Button)
                      ' The first item opens its sizes list, which is cancelled so the line is
                      ' typed straight into the grid.
                      TypeItem(f, grid, 1, "COTTON SHIRTING") : sizes.PerformClick()
                      Type(grid, 1, "PCS", "10") : Type(grid, 1, "QTY", "10") : Type(grid, 1, "RATE", "120")
                      If grid.Rows.Count < 3 Then grid.Rows.Add()
                      ' The second line opens its own sizes (SILK SAREE only); the rate typed in them is the line's on OK.
                      TypeItem(f, grid, 2, "SILK SAREE")
                      Dim subItems As C1FlexGrid = CType(Member(f, "flxsubItem"), C1FlexGrid)
                      ' The sizes grid lists only SILK SAREE for the second line.
                      Assert.Equal({"SILK SAREE"}, Enumerable.Range(1, subItems.Rows.Count - 1).Select(Function(r) subItems.GetDataDisplay(r, "DESC1")).ToArray())
                      Type(subItems, 1, "PCS", "4") : Type(subItems, 1, "QTY", "4") : Type(subItems, 1, "RATE", "650")
                      CType(Member(f, "btnListOK"), Button).PerformClick()
                      CType(Member(f, "btn_Save"), Button).PerformClick()
                      Dim order As DataTable = Rows("SELECT trnasid, actrnasid, netamount FROM billmaster WHERE menutype=200002")
                      Assert.True(order.Rows.Count = 1, String.Join(" | ", shown))
                      ' Party 20, and 10 x 120 + 4 x 650 = 1200 + 2600 = 3800.
                      Assert.Equal({20.0, 3800.0}, {CDbl(order.Rows(0)("actrnasid")), CDbl(order.Rows(0)("netamount"))})
                      Dim billId As Integer = CInt(order.Rows(0)("trnasid"))
                      Assert.Equal({30, 31}, Rows("SELECT itemcode FROM ctrans WHERE billtransid=" & billId & " ORDER BY itemcode").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray())
                      ' A new order is offered; Previous brings the saved one back with its lines.
                      Assert.Equal(0, CInt(Val(CType(Member(f, "txt_bill"), Control).Tag)))
                      CType(Member(f, "btn_Previous"), Button).PerformClick()
                      Assert.Equal(billId, CInt(Val(CType(Member(f, "txt_bill"), Control).Tag)))
                      Assert.Equal({"COTTON SHIRTING", "SILK SAREE"}, {grid.GetDataDisplay(1, "DESC1"), grid.GetDataDisplay(2, "DESC1")})
                      Assert.Equal(650.0, Val(grid.GetDataDisplay(2, "RATE")))
                      Assert.False(shown.Any(Function(b) b.Contains("An exception was encountered")), String.Join(" | ", shown))
                  End Sub)
    End Sub

    ''' <summary>Transactions > Cheque Return: a cheque received in the default BANK A/C (a bank receipt) is found by its number.</summary>
    <Fact>
    Public Sub ChequeReturnFindsAChequeOfTheDefaultBankAccount()
        InCompany(Sub(main, shown)
                      ' A bank receipt of RAM's cheque 000777 (5000) into BANK A/C, as the receipt saves it.
                      Exec(YearDb, "INSERT INTO recdtrn (trnasid, voucherno, mnutype, actransid, mnuactransid, amount, companyid, transdate, chq_dt, chq_no, bank, chq_ret) VALUES " &
                                   "(1,1,402,20,4,5000,1,CURDATE(),CURDATE(),'000777','SBI','0');")
                      ' The window is a dialog: it is driven while it is open and its fields read before it closes.
                      Dim found As String() = Nothing
                      ' The work is done in a timer because the menu click does not return while
                      ' the dialog is open.
                      Using driver As New Timer With {.Interval = 100}
                          AddHandler driver.Tick, Sub()
                                                      Dim f As GARRETRA.Transactions.xrtaChequeReturn = Application.OpenForms.OfType(Of GARRETRA.Transactions.xrtaChequeReturn).FirstOrDefault()
                                                      ' Ticks before the dialog is visible do nothing.
                                                      If f Is Nothing OrElse Not f.Visible Then Exit Sub
                                                      ' The timer is stopped first so the dialog is driven
                                                      ' only once.
                                                      driver.Stop()
                                                      Dim chq As Control = CType(Member(f, "TXT_CHQNO"), Control)
                                                      chq.Text = "000777"
                                                      ' Character 13 is Enter in the cheque box, which
                                                      ' finds the cheque and fills the party bank and
                                                      ' amount boxes read next.
                                                      Run(f, "TXT_CHQNO_KeyPress", chq, New KeyPressEventArgs(ChrW(13)))
                                                      found = {CInt(Val(chq.Tag)).ToString, CType(Member(f, "TXT_PARTY_BNK"), Control).Text, CType(Member(f, "TXT_CHQ_AMT"), Control).Text}
                                                      ' Hidden, not closed: its FormClosing disposes it, and Mono's loop then waits for a WM_QUIT that a DoEvents
                                                      ' can swallow; after the hide Mono raises FormClosing, and FormClosed (which re-enables the main window) once a result is set.
                                                      AddHandler f.FormClosing, Sub() f.DialogResult = DialogResult.Cancel
                                                      f.Hide()
                                                  End Sub
                          driver.Start()
                          ' The dialog instance does not exist until the click, so BoxCloser is
                          ' told its type instead.
                          _keepOpen = GetType(GARRETRA.Transactions.xrtaChequeReturn)
                          Try
                              main.ChequeReturnToolStripMenuItem.PerformClick()
                          Finally
                              _keepOpen = Nothing
                          End Try
                      End Using
                      Assert.True(shown.Count = 0, String.Join(" | ", shown))
                      ' The cheque's slip trnasid 1, the default BANK A/C and 5000.00 are what the
                      ' dialog found.
                      Assert.Equal("1", found(0))
                      Assert.StartsWith("BANK A/C", found(1))
                      Assert.Equal("5000.00", found(2))
                  End Sub)
    End Sub

    ''' <summary>
    ''' A catalogue order on a pad with a SCREEN NAME column (ITEM_SCREEN_NAME): COTTON SHIRTING picked
    ''' into the line takes its item code, and the order is saved with the line.
    ''' </summary>
    <Fact>
    Public Sub CatalogueOrderOnAPadWithScreenNameSavesThePickedItem()
        InCatalogueOrders(Sub(main, shown)
                              ' A SCREEN NAME column is added to template 3, the catalogue order's
                              ' pad, before the window opens, so the pad is built with it.
                              Exec(YearDb, "INSERT INTO inputdesign_child (trnasid,mastertransid,colorder,coltext,coldbfield,coldatatype,decimals,editable,skip,showsum,colformula,showingformula,showinbill,colwidth_800,colwidth_other,colcombo,coltype) VALUES " &
                                           "(29,3,'6','SCREEN NAME','ITEM_SCREEN_NAME','varchar','0','1','0','0','','','1','100',110,'0','');")
                              Dim f As Form = OpenEntry(Of GARRETRA.Orders.saleordercatlog)(main, main.SaleOrderTS, "CATALOG ORDER", shown)
                              SaveCatalogueOrder(f, 1, "COTTON SHIRTING;12;120")
                              Assert.False(shown.Any(Function(b) b.Contains("SelectItem")), String.Join(" | ", shown))
                              ' The order's one ctrans line carries item code 30.
                              Assert.Equal({"30"}, Rows("SELECT c.itemcode FROM ctrans c JOIN billmaster b ON b.trnasid=c.billtransid WHERE b.menutype=200002").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
                          End Sub)
    End Sub

    ''' <summary>A retail purchase whose first line is left blank still saves the line below it.</summary>
    <Fact>
    Public Sub RetailPurchaseSavesTheLinesBelowABlankFirstLine()
        InCompany(Sub(main, shown)
                      Exec(YearDb, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,ref_account,templateid,shortentry,designwise,taka_wise,mtype,ewaygen,catlgorder,out_after_purch,chkacp,showasmenu,companyid,tultip,stktypes) VALUES " &
                                   "(40,'RETAIL PURCHASE',102,'T','Purchases','',2,0,1,'3','0','0','0','0','0','0','0','1',0,'','0');")
                      main.AddMenuMaster_Transaction_MenuDropDown()
                      Dim f As GARRETRA.Retail.Purchasefrm = OpenEntry(Of GARRETRA.Retail.Purchasefrm)(main, main.Purchase_Trns, "RETAIL PURCHASE")
                      CType(Member(f, "lueParty"), DevExpress.XtraEditors.LookUpEdit).EditValue = 21
                      CType(Member(f, "txtBNO"), Control).Text = "RP-2"
                      Dim grid As C1FlexGrid = CType(Member(f, "flx_Entry"), C1FlexGrid)
                      While grid.Rows.Count < 3
                          grid.Rows.Add()
                      End While
                      TypeItem(f, grid, 2, "SILK SAREE")
                      Type(grid, 2, "PCS", "5") : Type(grid, 2, "QTY", "5") : Type(grid, 2, "RATE", "500")
                      CType(Member(f, "btnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                      Assert.Equal({"31"}, Rows("SELECT b.itemcode FROM btrans b JOIN billmaster m ON m.trnasid=b.billtransid WHERE m.menutype=102").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
                  End Sub)
    End Sub

    ''' <summary>Cheque Return reopens a bill that the returned cheque alone settled: its ledger rows are untallied.</summary>
    <Fact>
    Public Sub ChequeReturnUntalliesABillSettledOnlyByTheCheque()
        InCompany(Sub(main, shown)
                      ' Bill 5 has one ledger row, 9, marked tallied 1.
                      Exec(YearDb, "INSERT INTO billmaster (trnasid, menutype, companyid) VALUES (5,201,1);" &
                                   "INSERT INTO garretra (trnasid, billid, menutype, companyid, tallied) VALUES (9,5,201,1,'1');")
                      ' The window is built directly and never shown. Its private _COMPANYID is
                      ' set by reflection because Member only reads.
                      Dim f As New GARRETRA.Transactions.xrtaChequeReturn(YearDb)
                      GetType(GARRETRA.Transactions.xrtaChequeReturn).GetField("_COMPANYID", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, 1)
                      ' UpdateBillData must return True for bill 5.
                      Assert.True(CBool(Run(f, "UpdateBillData", 1, 5, False)))
                      ' Row 9 is back at tallied 0.
                      Assert.Equal("0", CStr(Rows("SELECT tallied FROM garretra WHERE trnasid=9").Rows(0)(0)))
                      ' Disposed here, since the window was never shown or closed.
                      f.Dispose()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Receipts > CASH RECEIPT: RAM's bill B-1 picked into the first line, then B-2 picked into the
    ''' same line instead: the line takes B-2's amount and balance.
    ''' </summary>
    <Fact>
    Public Sub ReceiptLineRepickedTakesTheNewBillsFigures()
        InCompany(Sub(main, shown)
                      ' Two unsettled sales of party 20: B-1 for 4400 and B-2 for 3000.
                      Exec(YearDb, "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate, netamount, actualnetamount, upd) VALUES " &
                                   "(1,1,1,201,20,3,'B-1',CURDATE(),4400,4400,'0'),(2,2,1,201,20,3,'B-2',CURDATE(),3000,3000,'0');")
                      Using BillPicker()
                          Dim f As Form = OpenEntry(Of GARRETRA.Transactions.xtraReceiptDetail)(main, main.Receipt_Trans, "CASH RECEIPT", shown)
                          Dim partyBox As Control = CType(Member(f, "TXT_PARTY"), Control)
                          partyBox.Text = "RAM TEXTILES" : partyBox.Tag = 20
                          CType(Member(f, "TXT_CHQ_AMT"), Control).Text = "5000.00"
                          Dim bills As C1FlexGrid = CType(Member(f, "FLX_BILLS"), C1FlexGrid)
                          Dim fc As Object = Member(f, "_fcBills")
                          If bills.Rows.Count < 2 Then Run(f, "InsertNewRow", bills, -1)
                          Dim col As Integer = CInt(Member(fc, "bill"))
                          ' The same bill cell gets B-1 and then B-2, each followed by AfterEdit,
                          ' while BillPicker takes whatever bill each lister offers.
                          For Each bill In {"B-1", "B-2"}
                              bills.Select(1, col)
                              bills(1, col) = bill
                              Run(bills, "OnAfterEdit", New RowColEventArgs(1, col))
                              Application.DoEvents()
                          Next
                          Assert.Equal(2.0, Val(bills.GetDataDisplay(1, CInt(Member(fc, "billid")))))
                          ' The line ends with bill 2 and its 3000 balance, with nothing left of
                          ' B-1's 4400.
                          Assert.Equal(3000.0, Val(bills.GetDataDisplay(1, CInt(Member(fc, "bilbal")))))
                          f.Dispose()
                      End Using
                  End Sub)
    End Sub

    ''' <summary>
    ''' Receipts > CASH RECEIPT saved with an RG line above an unpaid BILL line: the bill and its
    ''' ledger entry stay untallied.
    ''' </summary>
    <Fact>
    Public Sub ReceiptBillBelowAnRGLineStaysUntallied()
        InCompany(Sub(main, shown)
                      ' Bill 1 of 4400 and its ledger row 9 both start untallied.
                      Exec(YearDb, "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate, netamount, actualnetamount, upd) VALUES (1,1,1,201,20,3,'B-1',CURDATE(),4400,4400,'0');" &
                                   "INSERT INTO garretra (trnasid, billid, menutype, companyid, rectype, alcode, tallied) VALUES (9,1,201,1,1,0,'0');")
                      Dim f As Form = OpenEntry(Of GARRETRA.Transactions.xtraReceiptDetail)(main, main.Receipt_Trans, "CASH RECEIPT", shown)
                      Dim bills As C1FlexGrid = CType(Member(f, "FLX_BILLS"), C1FlexGrid)
                      Dim fc As Object = Member(f, "_fcBills")
                      ' Three rows: the header, an RG line and a BILL line.
                      bills.Rows.Count = 3
                      ' Cells are stored directly with no AfterEdit. The RG line gets billid 2 and
                      ' 100, and the BILL line gets bill 1 and 1000 of its 4400.
                      For Each cell In {({1, "types", "RG"}), ({1, "billid", "2"}), ({1, "currentpay", "100"}), ({2, "types", "BILL"}), ({2, "billid", "1"}), ({2, "currentpay", "1000"})}
                          bills(CInt(cell(0)), CInt(Member(fc, CStr(cell(1))))) = cell(2)
                      Next
                      ' SetNetAmountUpdateBill is called directly, without Save, and must return
                      ' True.
                      Assert.True(CBool(Run(f, "SetNetAmountUpdateBill", False, "0", 0)), String.Join(" | ", shown))
                      Assert.Equal("0", CStr(Rows("SELECT tallied FROM garretra WHERE trnasid=9").Rows(0)(0)))
                      ' 1000 of 4400 leaves the bill unpaid, so garretra row 9 and billmaster upd
                      ' both stay 0.
                      Assert.Equal("0", CStr(Rows("SELECT upd FROM billmaster WHERE trnasid=1").Rows(0)(0)))
                      f.Dispose()
                  End Sub)
    End Sub
End Class
