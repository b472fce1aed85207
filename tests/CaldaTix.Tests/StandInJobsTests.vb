' Runs windows that the menus open through their private members by reflection, each on a scratch
' year database. The checks cover what the windows store in the database or show on their grids
' and controls. InYear creates the database, switches to an en-GB culture, runs the seeding SQL
' and the job, then restores the culture, frees server connections and drops the database. While a
' job runs, a Windows Forms timer closes every modal box on the UI thread, and the texts it
' captures become the assertion messages. StandInModemTests instead point the machine registry at
' a temporary folder, register a modem on COM1, and compare the modem log lines written after a
' baseline count. The shared Dialog field must name the window under test while that window itself
' runs modally, so the timer leaves it open.
Imports System.Globalization
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' Jobs that rest on the stand-ins of stubs/ (DevExpress, C1, the GSM modem), each run through the
''' window the menu opens, on a scratch year database (table.sql) on MariaDB 127.0.0.1:3310 (db.sh).
''' Message boxes are closed by a timer and their texts kept.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class StandInJobsTests

    ''' <summary>Closes each modal box soon after it opens, keeping its caption and text.</summary>
    Private Shared Function BoxCloser(ByVal shown As List(Of String)) As Timer
        ' The timer ticks on the UI thread's message loop, which keeps running inside a modal
        ' box's own loop, so it can close boxes that block the test code. The caller owns the
        ' returned, already started timer and disposes it to stop the closing.
        Dim t As New Timer With {.Interval = 250}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' The window under test, when shown modally, is skipped, or the
                                   ' timer would close it before its scripted steps run.
                                   If f.Modal AndAlso f IsNot Dialog Then
                                       Dim texts As New List(Of String) From {f.Text}
                                       ' Message boxes may keep their text in private string
                                       ' fields rather than in controls, so every non-public
                                       ' instance string field is gathered too. Null fields are
                                       ' left out.
                                       For Each fi As FieldInfo In f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                           If fi.FieldType Is GetType(String) AndAlso fi.GetValue(f) IsNot Nothing Then texts.Add(CStr(fi.GetValue(f)))
                                       Next
                                       texts.AddRange(f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                       shown.Add(String.Join(" ", texts))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>The window under test when it is itself modal: left open.</summary>
    Private Shared Dialog As Form

    ''' <summary>
    ''' Fetches a private member of a window by name and casts it to the control or object type the
    ''' test needs. A wrong type fails at the cast.
    ''' </summary>
    Private Shared Function Ctl(Of T)(ByVal f As Object, ByVal name As String) As T
        Return CType(MiscDb.Member(f, name), T)
    End Function

    ''' <summary>Runs the job on a scratch year database with an en-GB culture, then drops it.</summary>
    Private Shared Sub InYear(ByVal db As String, ByVal sql As String, ByVal job As Action(Of List(Of String)))
        ' The database is created before the culture changes. The Finally restores the culture and
        ' drops the database even when creation of the seed rows or the job fails.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        MiscDb.NewYearDatabase(db)
        Try
            ' en-GB makes day/month/year text such as the windows' date boxes parse in that order.
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            ' An empty seed string skips seeding, leaving only the tables from table.sql.
            If sql <> "" Then MiscDb.Exec(db, sql)
            Using BoxCloser(shown)
                job(shown)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' Connections are released before the drop, so the windows' leftover sessions do not
            ' stay on the database being removed.
            ReleaseConnections()
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    ''' <summary>Gives back the server connections the windows left to the garbage collector, and the idle pooled ones.</summary>
    Friend Shared Sub ReleaseConnections()
        ' Windows that were never disposed may still hold open connections. Forcing a collection
        ' and waiting for finalizers lets those be finalized, and clearing all pools then closes
        ' the idle pooled connections too.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        MySql.Data.MySqlClient.MySqlConnection.ClearAllPools()
    End Sub

    ''' <summary>
    ''' A company whose accounting year runs from the first of April to the last of March, with two
    ''' decimals and nature code 3, the code SchemaTests expects defaultsas to give TRADERS.
    ''' </summary>
    Private Const Company As String = "INSERT INTO companymaster (trnasid, coname, fromdt, todate, decimals, conaturebuss) VALUES (1,'STUB TEXTILES','2061-04-01','2062-03-31','2',3);"

    ''' <summary>The company in the accounting year of today, for the windows that enter today's date.</summary>
    Private Shared Function CompanyOfToday() As String
        ' The year starts in April. A today in any month from April on gives this year to next,
        ' and a today in January to March gives last year to this, so today always lies inside the
        ' seeded company year.
        Dim y As Integer = If(Date.Today.Month >= 4, Date.Today.Year, Date.Today.Year - 1)
        Return Company.Replace("2061-04-01", y & "-04-01").Replace("2062-03-31", (y + 1) & "-03-31")
    End Function

    <Fact>
    Public Sub ChangePurchaser_ClosesTheCurrentPurchaserTheDayBeforeAndStartsTheNewOne()
        ' Account 7 starts with purchaser 1 over the whole year. Changing to purchaser 2 from a
        ' date in the middle of the year must close the first row the day before, with flag C, and
        ' add an open row with flag N from the new date.
        InYear("garretra_stubpurc_20612062", Company &
               "INSERT INTO accountmaster (trnasid, acname) VALUES (7,'ALPHA FABRICS');" &
               "INSERT INTO purchermst (trnasid, pname, perc) VALUES (1,'RAVI',2),(2,'SITA',3);" &
               "INSERT INTO purcher_trans (acid, flg, frmdt, pusrmstid, todt, trnasid) VALUES (7,'N','2061/04/01',1,'2062/03/31',1);",
               Sub(shown)
                   Using parent As New Form()
                       parent.Show()
                       Dim f As New GARRETRA.Masters.xtraPurcDetils("garretra_stubpurc_20612062")
                       ' xShow is given a visible parent form, because the window is shown as a
                       ' child of one.
                       f.xShow(parent, 1)
                       ' The window opens on its second option, Change Purchaser, whose item has the same value as Set Purchaser.
                       Dim options As DevExpress.XtraEditors.RadioGroup = Ctl(Of DevExpress.XtraEditors.RadioGroup)(f, "RG_OPTNS")
                       Assert.Equal(1, options.SelectedIndex)
                       Dim party As DevExpress.XtraEditors.TextEdit = Ctl(Of DevExpress.XtraEditors.TextEdit)(f, "TXT_PARTY")
                       party.Text = "ALPHA FABRICS"
                       party.Tag = 7
                       ' As picking the party in the account lister does.
                       Ctl(Of DevExpress.XtraEditors.SimpleButton)(f, "BTN_SAVE").Enabled = True
                       ' Loads the party's current purchaser row, which the change then closes.
                       MiscDb.Run(f, "LoadPartyExistedData", 7)
                       Dim purchaser As DevExpress.XtraEditors.ComboBoxEdit = Ctl(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CMB_PURCHSR")
                       ' Selects the second purchaser by name, so the test does not depend on the
                       ' list's order.
                       purchaser.SelectedIndex = purchaser.Properties.Items.IndexOf("SITA")
                       Ctl(Of C1.Win.C1Input.C1DateEdit)(f, "TXT_DT_FROM").Value = New Date(2061, 10, 1)
                       Ctl(Of DevExpress.XtraEditors.SimpleButton)(f, "BTN_SAVE").PerformClick()
                       ' Lets the messages queued by the click run, so the save and its message
                       ' box complete before the rows are read.
                       Application.DoEvents()
                       Dim rows As DataTable = MiscDb.Rows("garretra_stubpurc_20612062", "SELECT trnasid, pusrmstid, flg, frmdt, todt FROM purcher_trans ORDER BY trnasid")
                       ' The captured box texts are the failure message, so a refused save shows
                       ' its reason.
                       Assert.True(rows.Rows.Count = 2, String.Join(" | ", shown))
                       Assert.Equal({"1", "C", "2061/09/30"}, {rows.Rows(0)("pusrmstid").ToString, rows.Rows(0)("flg").ToString, rows.Rows(0)("todt").ToString})
                       Assert.Equal({"2", "N"}, {rows.Rows(1)("pusrmstid").ToString, rows.Rows(1)("flg").ToString})
                       ' The start date is parsed rather than compared as text, because the
                       ' column's text form is not fixed here.
                       Assert.Equal(New Date(2061, 10, 1), Date.Parse(rows.Rows(1)("frmdt").ToString))
                   End Using
                   ' Exactly one box, the update notice, must appear.
                   Assert.True(shown.Count = 1 AndAlso shown(0).Contains("Data have been updated"), String.Join(" | ", shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub PriceList_HeadedByTheCompanyAsSaved_TypedAccountIsFoundAndItsPricesLoad()
        Const db As String = "garretra_stubprice_20612062"
        ' Two debtor accounts with prices: account 7 has two items and account 8 one. Only account
        ' 7's rows may load after typing.
        InYear(db, "INSERT INTO acgroupmaster (trnasid, acgpname, accd) VALUES (20,'SUNDRY DEBTORS','SD');" &
               "INSERT INTO accountmaster (trnasid, acname, accode, actypegrpid, acgrpid) VALUES (7,'ALPHA FABRICS','AF',20,7),(8,'BETA MILLS','BM',20,8);" &
               "INSERT INTO itemmaster (trnasid, itemname, itemdesc) VALUES (1,'COTTON SAREE','PLAIN'),(2,'SILK DUPATTA','');" &
               "INSERT INTO party_item_trans (trnasid, acid, companyid, itemcode, rates, dis_perc) VALUES (1,7,1,'1',120,2),(2,7,1,'2',650,0),(3,8,1,'1',99,0);",
               Sub(shown)
                   ' The company as the company window saves it: its city (new to both databases) and the state it shows.
                   Using co As New GARRETRA.Masters.compmstform()
                       MiscDb.Run(co, "LoadOtherInfo")
                       ' The company window's connection is moved to the scratch database, so the
                       ' saves below write there and not to the database it opened on.
                       Dim conn As MySql.Data.MySqlClient.MySqlConnection = Ctl(Of MySql.Data.MySqlClient.MySqlConnection)(co, "conn")
                       conn.ChangeDatabase(db)
                       Ctl(Of TextBox)(co, "txtCoName").Text = "STUB TEXTILES"
                       Ctl(Of TextBox)(co, "txtOthers").Text = "NEAR STATION"
                       Ctl(Of ComboBox)(co, "cmb_City").Text = "ZSTUBCITY"
                       Ctl(Of Control)(co, "cmb_coyear").Text = "2061"
                       Ctl(Of Control)(co, "txt_frm_dt").Text = "01/04/2061"
                       Ctl(Of Control)(co, "txt_to_dt").Text = "31/03/2062"
                       Try
                           ' SaveTownCityInfo returns the id of the city it adds, which must be
                           ' the id the scratch citymaster holds for that name.
                           Dim city As Integer = CInt(MiscDb.Run(co, "SaveTownCityInfo", db))
                           Assert.Equal(city, CInt(MiscDb.Rows(db, "SELECT trnasid FROM citymaster WHERE cityname='ZSTUBCITY'").Rows(0)(0)))
                           ' The state code is read from the window's own private field, so the
                           ' company is saved with the state it shows, and a return of 1 means the
                           ' save succeeded.
                           Assert.Equal(1, CInt(MiscDb.Run(co, "SaveCompanyInfo", city, 1, 3, MiscDb.Member(co, "_StateKode"), 0)))
                       Finally
                           conn.Close()
                           ' The city is removed from defaultsas, because the save adds the new
                           ' city there as well.
                           MiscDb.Exec("defaultsas", "DELETE FROM citymaster WHERE cityname='ZSTUBCITY'")
                       End Try
                   End Using
                   Dim f As New PriceLister.PriceListPrintfrm(db)
                   Dim found As Integer = -1, typed As String = "", loaded As New List(Of String), header As String = ""
                   ' The user's steps run inside the window's own modal loop.
                   Dim steps As New Timer With {.Interval = 100}
                   ' ShowMeNow blocks in the window's modal loop. Starting the timer on Shown lets
                   ' the steps run inside that loop after the window is up, and the tick stops the
                   ' timer so they run once.
                   AddHandler f.Shown, Sub() steps.Start()
                   AddHandler steps.Tick, Sub()
                                           steps.Stop()
                                           Dim box As TextBox = Ctl(Of TextBox)(f, "txt_Selection")
                                           Dim list As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "flx_AccList")
                                           box.Focus()
                                           ' Letters are appended one by one, so each change fires
                                           ' the text box's search as typing would.
                                           For Each ch As Char In "ALPHA"
                                               box.Text &= ch
                                           Next
                                           typed = box.Text
                                           ' found is the list's current row while the list is not
                                           ' scrolled sideways, else -2. So 1, the first data row,
                                           ' shows that the typed text matched in the name column.
                                           found = If(list.LeftCol = 0, list.Row, -2)
                                           MiscDb.Run(f, "SelectAccount")
                                           MiscDb.Run(f, "btn_Load_Click", f, EventArgs.Empty)
                                           Dim prices As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "flx_Entry")
                                           ' Row 0 is skipped as the header. Each loaded row
                                           ' becomes its item text and price.
                                           For r As Integer = 1 To prices.Rows.Count - 1
                                               loaded.Add(prices.GetDataDisplay(r, "Particulr") & " " & prices.GetDataDisplay(r, "Price"))
                                           Next
                                           Dim info As Object = MiscDb.Member(f, "coInfo")
                                           ' The report's company info is a private object, and
                                           ' Address2 is read by reflection from its field.
                                           header = CStr(info.GetType.GetField("Address2").GetValue(info))
                                           f.Close()
                                       End Sub
                   ' Marking the price list as Dialog keeps the box closer off it. The Finally
                   ' clears the mark so later tests' boxes are closed as usual.
                   Dialog = f
                   Try
                       f.ShowMeNow(Nothing, 1)
                   Finally
                       Dialog = Nothing
                   End Try
                   Assert.True(shown.Count = 0, String.Join(" | ", shown))
                   Assert.Equal("ALPHA", typed)
                   ' The account names show in the list's first column, where the typed text is found.
                   Assert.Equal(1, found)
                   Assert.StartsWith("NEAR STATION ZSTUBCITY ", header)
                   ' Prices display with three decimals, so ".000" is dropped before comparing.
                   Assert.Equal({"COTTON SAREE 120", "SILK DUPATTA 650"}, loaded.Select(Function(l) l.Replace(".000", "")).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub CompanyWindow_SaveWithoutAShortNameWarnsOnce()
        Dim shown As New List(Of String)
        ' Runs without a scratch database. The short name is the only field among these left
        ' empty, and the box closer records what the click shows.
        Using co As New GARRETRA.Masters.compmstform(), t As Timer = BoxCloser(shown)
            For Each n As String In {"txtCoName", "txtShop", "txtRoadStret", "txtOthers", "cmb_City"}
                Ctl(Of Control)(co, n).Text = "STUB"
            Next
            MiscDb.Run(co, "btn_Addnew_Click", co, EventArgs.Empty)
        End Using
        ' One box only: the warning must not repeat or be followed by another.
        Assert.True(shown.Count = 1, String.Join(" | ", shown))
    End Sub

    <Fact>
    Public Sub CompanyWindow_AnEditTheProcedureRefusesKeepsTheFirmRow()
        Const db As String = "garretra_stubcoedit_20612062"
        InYear(db, Company,
               Sub(shown)
                   Using co As New GARRETRA.Masters.compmstform()
                       Ctl(Of MySql.Data.MySqlClient.MySqlConnection)(co, "conn").ChangeDatabase(db)
                       Ctl(Of Control)(co, "txt_frm_dt").Text = "01/04/2061"
                       Ctl(Of Control)(co, "txt_to_dt").Text = "31/03/2062"
                       ' A factory address that its box takes (254) and the procedure's 150 characters don't.
                       Ctl(Of Control)(co, "txt_FactAddr").Text = New String("A"c, 200)
                       ' Saves an edit with a factory address too long for the procedure. The edit
                       ' must fail without losing the company row.
                       MiscDb.Run(co, "SaveCompanyInfo", 0, 1, 3, 0, 1)
                       Ctl(Of MySql.Data.MySqlClient.MySqlConnection)(co, "conn").Close()
                   End Using
                   ' group_concat joins the names of every row, and IFNULL turns no rows into an
                   ' empty string. So a deleted row, a duplicate or a renamed row each fails the
                   ' comparison.
                   Assert.Equal("STUB TEXTILES", CStr(MiscDb.Rows(db, "SELECT IFNULL(group_concat(coname), '') FROM companymaster").Rows(0)(0)))
               End Sub)
    End Sub

    <Fact>
    Public Sub PurchaseShort_PartyTypedIntoTheRowIsFoundInTheListAndPicked()
        Const db As String = "garretra_stubpshort_20612062"
        ' The window enters today's date, so the company year is built around today. Accounts 7
        ' and 8 are debtors and 9 is a creditor.
        InYear(db, CompanyOfToday() & "INSERT INTO acgroupmaster (trnasid, acgpname, accd) VALUES (20,'SUNDRY DEBTORS','SD'),(21,'SUNDRY CREDITORS','SC');" &
               "INSERT INTO accountmaster (trnasid, acname, accode, actypegrpid, acgrpid) VALUES (7,'KIRAN SILK','KS',20,7),(8,'RAM TEXTILES','RT',20,8),(9,'SHYAM FABRICS','SF',21,9);",
               Sub(shown)
                   Using parent As New Form With {.IsMdiContainer = True}
                       parent.Show()
                       ' The year text is built as start year, dash, end year from the seeded
                       ' company's dates.
                       Dim f As New GARRETRA.Purchases.PurchaseShort(parent, db, 1, CStr(MiscDb.Rows(db, "SELECT CONCAT(YEAR(fromdt), '-', YEAR(todate)) FROM companymaster").Rows(0)(0)), 2)
                       f.ShowMeNow(2, "PURCHASE A/C", 2)
                       Dim box As TextBox = Ctl(Of TextBox)(f, "txt_GrdEd_Cust")
                       Dim list As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "flx_AccList_Cust")
                       ' Typing two letters must leave both in the box and move the list to the
                       ' first name they begin, shown with its code in brackets.
                       For Each ch As Char In "RA"
                           box.Text &= ch
                       Next
                       ' Each letter stays: the list's first column holds the account names.
                       Assert.Equal("RA", box.Text)
                       Assert.Equal("RAM TEXTILES [RT]", list.GetDataDisplay(list.Row, 0))
                       MiscDb.Run(f, "SelectCustomers")
                       Assert.Equal("RAM TEXTILES [RT]", box.Text)
                       Dim grd As Object = MiscDb.Member(f, "grd")
                       Dim entry As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "flx")
                       ' The hidden account-code column's index is read from the grid layout
                       ' object's field. The row must hold trnasid 8 of the picked account.
                       Assert.Equal("8", entry.GetDataDisplay(entry.Row, CInt(grd.GetType.GetField("H_AcCodeCust").GetValue(grd))))
                       ' Save, focused as Escape from the grid leaves it, paints its caption in the font it was given.
                       Dim save As Button = Ctl(Of Button)(f, "btn_Save")
                       ' DrawToBitmap makes the focused button paint, so a failure in painting its
                       ' caption fails the test. The bitmap itself is not checked.
                       save.Focus()
                       Application.DoEvents()
                       Using bmp As New Bitmap(save.Width, save.Height)
                           save.DrawToBitmap(bmp, save.ClientRectangle)
                       End Using
                       ' Closed before the parent is disposed, so its closing runs while the box
                       ' closer is still active.
                       f.Close()
                   End Using
                   Assert.True(shown.Count = 0, String.Join(" | ", shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub PartyGroup_ShownWithinTheMainWindow_SavesTwoAccountsIntoAGroupAccount()
        Const db As String = "garretra_stubpgrp_20612062"
        InYear(db, "INSERT INTO accountmaster (trnasid, acname, acgrpid, citycode, acstate) VALUES (7,'ALPHA FABRICS',7,1,24),(8,'BETA MILLS',8,1,24),(9,'GAMMA GROUP',9,1,24);",
               Sub(shown)
                   ' A fixed parent size gives a known MDI client area to measure the child's
                   ' controls against.
                   Using parent As New Form With {.IsMdiContainer = True, .Size = New Size(1000, 700)}
                       parent.Show()
                       Dim f As New PartyGroup.PartyGroup
                       f.ShowMeNow(parent, db, 1)
                       Application.DoEvents()
                       Dim client As MdiClient = parent.Controls.OfType(Of MdiClient).First()
                       Dim area As Rectangle = client.RectangleToScreen(client.ClientRectangle)
                       ' Each control's screen rectangle must lie inside the MDI client's, so the
                       ' window fits the main window without being cut off.
                       For Each b As String In {"btn_Save", "btn_Close", "gpBox_1"}
                           Dim c As Control = Ctl(Of Control)(f, b)
                           Assert.True(area.Contains(c.RectangleToScreen(c.ClientRectangle)), b & " lies outside the main window")
                       Next
                       Dim grid As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "flx_Entry")
                       Dim combo As ComboBox = Ctl(Of ComboBox)(f, "cmb_GpAccount")
                       For r As Integer = 1 To grid.Rows.Count - 1
                           ' Column 4 holds each row's account id. Rows for accounts 7 and 8 get
                           ' the group account picked through column 3's combo editor.
                           If {"7", "8"}.Contains(grid.GetDataDisplay(r, 4)) Then
                               grid.Select(r, 3)
                               grid.StartEditing(r, 3)
                               combo.SelectedIndex = combo.FindStringExact("GAMMA GROUP")
                               grid.FinishEditing()
                           End If
                       Next
                       ' The focused button paints its caption in the font it was given.
                       Dim save As Button = Ctl(Of Button)(f, "btn_Save")
                       save.Focus()
                       Application.DoEvents()
                       ' Painting the focused button must not fail before the save is clicked.
                       Using bmp As New Bitmap(save.Width, save.Height)
                           save.DrawToBitmap(bmp, save.ClientRectangle)
                       End Using
                       save.PerformClick()
                       Application.DoEvents()
                   End Using
                   ' Accounts 7 and 8 now point to 9, and the group account 9 keeps itself as its
                   ' group.
                   Assert.Equal({"7 9", "8 9", "9 9"}, MiscDb.Rows(db, "SELECT CONCAT(trnasid, ' ', acgrpid) FROM accountmaster WHERE trnasid > 6 ORDER BY trnasid").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
                   ' Exactly one box, the save notice, must appear.
                   Assert.True(shown.Count = 1 AndAlso shown(0).Contains("saved successfully"), String.Join(" | ", shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub PartyGroup_GroupTypedAfterAnotherWasPicked_SavesTheTypedGroup()
        Const db As String = "garretra_stubpgrp_20612062"
        InYear(db, "INSERT INTO accountmaster (trnasid, acname, acgrpid, citycode, acstate) VALUES (7,'ALPHA FABRICS',7,1,24),(8,'BETA MILLS',8,1,24),(9,'GAMMA GROUP',9,1,24);",
               Sub(shown)
                   Dim f As New PartyGroup.PartyGroup
                   ' Shown without a parent, to check the group editing apart from the main
                   ' window.
                   f.ShowMeNow(Nothing, db, 1)
                   Dim grid As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "flx_Entry")
                   Dim combo As ComboBox = Ctl(Of ComboBox)(f, "cmb_GpAccount")
                   Dim r As Integer = Enumerable.Range(1, grid.Rows.Count - 1).First(Function(i) grid.GetDataDisplay(i, 4) = "7")
                   grid.Select(r, 3)
                   grid.StartEditing(r, 3)
                   ' BETA MILLS is picked from the list, then GAMMA GROUP typed over it.
                   combo.SelectedIndex = combo.FindStringExact("BETA MILLS")
                   ' Text typed after a pick replaces that pick, trailing space included, so the
                   ' save must resolve the typed name to account 9.
                   combo.Text = "GAMMA GROUP "
                   grid.FinishEditing()
                   Ctl(Of Button)(f, "btn_Save").PerformClick()
                   Assert.Equal("9", MiscDb.Rows(db, "SELECT acgrpid FROM accountmaster WHERE trnasid = 7").Rows(0)(0).ToString)
               End Sub)
    End Sub

    <Fact>
    Public Sub AgencyPayment_CompanyListRefilledWhenACustomerIsPicked_KeepsItsCompany()
        Const db As String = "garretra_stubagpay_20612062"
        InYear(db, Company & "INSERT INTO companymaster (trnasid, coname) VALUES (2,'STUB AGENCIES');",
               Sub(shown)
                   Dim f As New GARRETRA.Agency.xtraagpay(db)
                   Try
                       ' The company and menu type are private fields that must be set before
                       ' InitializeCtrls, which fills the company list from them.
                       MiscDb.SetField(f, "COMPANY_ID", 2)
                       MiscDb.SetField(f, "MENU_TYPE", 3002)
                       Assert.True(CBool(MiscDb.Run(f, "InitializeCtrls")))
                       Dim brokerage As DevExpress.XtraEditors.ComboBoxEdit = Ctl(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "CMB_BROK_COMPANY")
                       ' The list opens on the window's own company, 2.
                       Assert.Equal(2, CInt(brokerage.Tag))
                       ' A customer picked from the lister refills the list for the company it belongs to.
                       MiscDb.Run(f, "LoadCompanyList", 1)
                       ' Refilling for company 1 moves both the shown name and the Tag to that
                       ' company.
                       Assert.Equal("STUB TEXTILES", brokerage.Text)
                       Assert.Equal(1, CInt(brokerage.Tag))
                   Finally
                       ' CloseMe runs even after a failed assertion, so the window's resources are
                       ' given back before the database is dropped.
                       MiscDb.Run(f, "CloseMe")
                   End Try
                   Assert.True(shown.Count = 0, String.Join(" | ", shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub PaymentRegister_OpenedFromItsMenuListsThePeriodsBills()
        Const db As String = "garretra_stubpayreg_20612062"
        ' Bill B1 is unpaid on 1000, and B2 has 300 received of 800. The pending amounts are
        ' therefore 1000 and 500.
        InYear(db, Company & "INSERT INTO accountmaster (trnasid, acname, cityname) VALUES (7,'RAM TRADERS','SURAT');" &
               "INSERT INTO billmaster (trnasid, coid, menutype, billdate, voucherno, bill, actrnasid, netamount, recpayamount, upd) VALUES " &
               "(1,1,10001,'2061-05-01','1','B1',7,1000,0,'0'),(2,1,10001,'2061-06-01','2','B2',7,800,300,'0');",
               Sub(shown)
                   Using parent As New Form With {.IsMdiContainer = True}
                       parent.Show()
                       Dim f As New GARRETRA.Reports.payregform(db)
                       f.ShowMeNow(parent, 1, 2)
                       Ctl(Of Control)(f, "txt_frm_dt").Text = "01/04/2061"
                       Ctl(Of Control)(f, "txt_to_dt").Text = "31/03/2062"
                       Ctl(Of Control)(f, "cmb_gp1").Text = "NONE"
                       Ctl(Of Control)(f, "cmb_gp2").Text = "NONE"
                       Ctl(Of Control)(f, "cmb_type").Text = "Pending"
                       ' The dates, grouping and Pending type are set on the controls before the
                       ' Show handler reads them.
                       MiscDb.Run(f, "btn_show_Click", Nothing, EventArgs.Empty)
                       Dim grid As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "flx")
                       Dim bills As New List(Of String)
                       ' Starts after the fixed header rows and reads the bill number and pending
                       ' amount columns by name.
                       For r As Integer = grid.Rows.Fixed To grid.Rows.Count - 1
                           bills.Add(grid.GetDataDisplay(r, "BILL_NO") & " " & grid.GetDataDisplay(r, "PENDING_AMT"))
                       Next
                       Assert.Equal({"B1 1000.000", "B2 500.000"}, bills.ToArray())
                       f.Close()
                   End Using
                   Assert.True(shown.Count = 0, String.Join(" | ", shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkOrder_OpensWithTheImagesOfItsDesigner()
        Const db As String = "garretra_stubwo_20612062"
        ' The window starts on today's date, so the company year must contain today.
        InYear(db, CompanyOfToday(),
               Sub(shown)
                   Using parent As New Form With {.IsMdiContainer = True}
                       parent.Show()
                       Dim f As New GARRETRA.Corporate.workorder(db)
                       f.ShowGUI(parent, 1, "2061-2062", 2, 0, 0)
                       Application.DoEvents()
                       ' The window must still be open after showing, not closed by a failure
                       ' during its load.
                       Assert.True(f.Visible AndAlso Not f.IsDisposed)
                       ' The add-new link must have its image.
                       Assert.NotNull(Ctl(Of DevExpress.XtraEditors.HyperLinkEdit)(f, "HLINK_ADDNEW").Properties.Image)
                       f.Close()
                   End Using
                   Assert.True(shown.Count = 0, String.Join(" | ", shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub FinalizeAccounts_LoadMarksTheStatementsWithItsImages_PreviewEnabled()
        Const db As String = "garretra_stubfinal_20612062"
        InYear(db, Company,
               Sub(shown)
                   Using parent As New Form With {.IsMdiContainer = True}
                       parent.Show()
                       Dim f As New GARRETRA.Accounts.xtraFinalize(db, "TRADERS")
                       ' Opened with the nature name TRADERS, which matches the seeded company's
                       ' nature code 3.
                       f.ShowMeNow(parent, 1, 2, "2061-2062")
                       ' Load stands inside its layout, which fits the tab page a little smaller than designed.
                       Dim load As Control = Ctl(Of Control)(f, "BTN_LOAD")
                       Application.DoEvents()
                       ' Load must fit inside its parent's client area with no vertical scroll
                       ' bar, so it can be seen without scrolling.
                       Assert.True(load.Bottom <= load.Parent.ClientSize.Height AndAlso Not CType(load.Parent, ScrollableControl).VerticalScroll.Visible,
                                   "Load at " & load.Bounds.ToString() & " in " & load.Parent.ClientSize.ToString())
                       Ctl(Of DevExpress.XtraEditors.SimpleButton)(f, "BTN_LOAD").PerformClick()
                       Application.DoEvents()
                       Assert.True(shown.Count = 0, String.Join(" | ", shown))
                       ' After loading, the trading statement's picture is set and Print is
                       ' enabled, with no box shown.
                       Assert.NotNull(Ctl(Of DevExpress.XtraEditors.PictureEdit)(f, "PIC_TRAD").Image)
                       Assert.True(Ctl(Of Control)(f, "BTN_PRINT").Enabled)
                       f.Close()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MultipleAccountJournal_SavesWithTheChequeColumnLeftBlank()
        Const db As String = "garretra_stubmjrnl_20612062"
        ' The journal enters today's date, hence the company built around today. Accounts 7 and 8
        ' are the two sides.
        InYear(db, CompanyOfToday() & "INSERT INTO accountmaster (trnasid, acname) VALUES (7,'RAM TEXTILES'),(8,'SHYAM FABRICS');",
               Sub(shown)
                   Using parent As New Form With {.IsMdiContainer = True}
                       parent.Show()
                       Dim f As New GARRETRA.Transactions.xtraMultiTallyJournal(db)
                       f.xShow(parent, 1, 2, "", 500)
                       Dim grid As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "FLXENTRY")
                       Dim cols As Object = MiscDb.Member(f, "fcols")
                       ' The column indexes come from public fields of the window's private column
                       ' layout object, looked up by name.
                       Dim col As Func(Of String, Integer) = Function(n) CInt(cols.GetType.GetField(n).GetValue(cols))
                       ' Each account as the account lister puts it in its row; the cheque cells stay empty.
                       grid(1, col("account")) = "RAM TEXTILES" : grid(1, col("acid")) = 7 : grid(1, col("dramt")) = 300
                       ' InsertNewRow adds row 2, which is then made the credit side of equal
                       ' amount, so the voucher balances before the save.
                       MiscDb.Run(f, "InsertNewRow")
                       grid(2, col("account")) = "SHYAM FABRICS" : grid(2, col("acid")) = 8
                       grid(2, col("drcr")) = "CR" : grid(2, col("dramt")) = 0 : grid(2, col("cramt")) = 300
                       ' Totals are recomputed as the grid would after editing, so the save sees
                       ' the balanced totals.
                       MiscDb.Run(f, "CalculateTotal")
                       Ctl(Of DevExpress.XtraEditors.SimpleButton)(f, "BTN_SAVE").PerformClick()
                       Application.DoEvents()
                       f.Close()
                   End Using
                   ' The voucher print that follows the save finds no printer here.
                   Assert.True(shown.All(Function(b) Not b.Contains("[DataSaver") AndAlso Not b.Contains("SQL syntax")), String.Join(" | ", shown))
                   ' Summing by account shows the posting: 300 debited to account 7 and 300
                   ' credited to account 8.
                   Assert.Equal({"7 300.000 0.000", "8 0.000 300.000"},
                                MiscDb.Rows(db, "SELECT CONCAT(actrnasid, ' ', SUM(dramount), ' ', SUM(cramount)) FROM garretra WHERE actrnasid IN (7, 8) GROUP BY actrnasid ORDER BY actrnasid").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub MultipleAccountJournal_NewLineAfterADebitTakesTheCreditSide()
        Const db As String = "garretra_stubmjrnl_20612062"
        InYear(db, CompanyOfToday(),
               Sub(shown)
                   Using parent As New Form With {.IsMdiContainer = True}
                       parent.Show()
                       Dim f As New GARRETRA.Transactions.xtraMultiTallyJournal(db)
                       f.xShow(parent, 1, 2, "", 500)
                       Dim grid As C1FlexGrid = Ctl(Of C1FlexGrid)(f, "FLXENTRY")
                       Dim cols As Object = MiscDb.Member(f, "fcols")
                       Dim col As Func(Of String, Integer) = Function(n) CInt(cols.GetType.GetField(n).GetValue(cols))
                       grid(1, col("account")) = "RAM TEXTILES" : grid(1, col("acid")) = 7 : grid(1, col("dramt")) = 300
                       ' With a 300 debit in row 1, the new row must open as CR with 0 debit and
                       ' 300 credit. Val reads the cells whatever their stored type.
                       MiscDb.Run(f, "InsertNewRow")
                       ' The new line offsets the debit.
                       Assert.Equal("CR 0 300", grid.GetDataDisplay(2, col("drcr")) & " " & Val(grid(2, col("dramt"))) & " " & Val(grid(2, col("cramt"))))
                       f.Close()
                   End Using
               End Sub)
    End Sub

End Class

''' <summary>
''' The three SMS jobs of Tools > Messaging through the GSM modem stand-in: a modem set up as
''' README says (its device-class key in the machine registry, attached to COM1, the first serial
''' port), each job appends its messages to GsmModem.log beside the program. Mono keeps the machine
''' registry in files; the tests point it at a folder of their own for their run. The queue form
''' reads prefix+defaultsas: the settings file gets the prefix "aostub_" for that test.
''' </summary>
<Collection("ServerSettingsFile")>
Public Class StandInModemTests

    ''' <summary>
    ''' The modem is registered under the 0000 subkey of this class key, the first device instance
    ''' there.
    ''' </summary>
    Private Const ModemClass As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}"

    Private Shared Sub WithModem(ByVal job As Action(Of List(Of String)))
        ' The private static fields of the registry's KeyHandler hold the folder for the machine
        ' registry and a table of cached key handlers. Both are reached by reflection.
        Dim kh As Type = GetType(Microsoft.Win32.RegistryKey).Assembly.GetType("Microsoft.Win32.KeyHandler")
        Dim store As FieldInfo = kh.GetField("machine_store", BindingFlags.Static Or BindingFlags.NonPublic)
        Dim handlers As Hashtable = CType(kh.GetField("key_to_handler", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Hashtable)
        Dim oldStore As Object = store.GetValue(Nothing)
        ' A fresh folder per run keeps the modem key from other runs and from the real machine
        ' registry.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "stubmodem-" & Guid.NewGuid.ToString("N"))
        Dim shown As New List(Of String)
        Dim answer As New Timer With {.Interval = 250}
        ' Each box is answered Yes where it asks (the confirmation before sending), else closed.
        AddHandler answer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If Not f.Modal Then Continue For
                                        shown.Add(f.Text & " " & String.Join(" ", f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                                        ' A box with a Yes button is answered Yes, with the &
                                        ' mnemonic removed before comparing. Any other box is
                                        ' closed.
                                        Dim yes As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                        If yes IsNot Nothing Then yes.PerformClick() Else f.Close()
                                    Next
                                End Sub
        Try
            store.SetValue(Nothing, dir)
            ' The cached handler for LocalMachine is dropped, so the next access opens it under
            ' the new folder.
            handlers.Remove(Microsoft.Win32.Registry.LocalMachine)
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(ModemClass & "\0000")
                k.SetValue("AttachedTo", "COM1")
                k.SetValue("Model", "STUB GSM MODEM")
            End Using
            answer.Start()
            job(shown)
        Finally
            answer.Dispose()
            StandInJobsTests.ReleaseConnections()
            store.SetValue(Nothing, oldStore)
            ' Dropped again after restoring the old folder, so later code does not keep a handler
            ' bound to the deleted temporary one.
            handlers.Remove(Microsoft.Win32.Registry.LocalMachine)
            ' Deleted recursively, because the folder holds the key files written for the modem.
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>The modem log's lines written since <paramref name="before"/>: port, number and text of each.</summary>
    Private Shared Function Sent(ByVal before As Integer) As String()
        Dim log As String = GsmComm.GsmCommunication.GsmCommMain.LogFile
        Dim lines As String() = If(IO.File.Exists(log), IO.File.ReadAllLines(log), New String() {})
        ' Each line is split on tabs. The first field is dropped, then the third of the remaining
        ' ones: fields f0 to f4 give "f1 f2 f4", the port, number and text the assertions compare.
        Return lines.Skip(before).Select(Function(l) String.Join(" ", l.Split(ControlChars.Tab).Skip(1).Where(Function(x, i) i <> 2))).ToArray()
    End Function

    Private Shared Function LogLength() As Integer
        ' The count of lines already in the log, taken before a job, so Sent returns only that
        ' job's messages.
        Return Sent(0).Length
    End Function

    <Fact>
    Public Sub SendSms_StartSendingSendsTheQueuedRowsThroughTheModem()
        Const db As String = "aostub_defaultsas"
        WithModem(Sub(shown)
                      Using cfg As New GARRETRA.Core.serverconfiguration
                          ' The window is given "defaultsas" and reads prefix plus that name, so
                          ' writing the prefix aostub_ makes it read aostub_defaultsas. The
                          ' Finally writes the old prefix back.
                          Dim oldPrefix As String = cfg(GARRETRA.Core.serverconfiguration.xmlTag.server_dbprefix)
                          Try
                              cfg.ReplaceElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_dbprefix, "aostub_")
                              ' Two queued rows with status US, each with its account's mobile
                              ' number.
                              MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
                                   "CREATE TABLE " & db & ".smssend (trnasid INT PRIMARY KEY, acid INT, acname VARCHAR(150), coid INT, mobile VARCHAR(150)," &
                                   " msg VARCHAR(150), mstat VARCHAR(150), trtype VARCHAR(150), fstamp DATETIME NULL, tstamp VARCHAR(150) NULL);" &
                                   "CREATE TABLE " & db & ".accountmaster (TrnasID INT PRIMARY KEY, mobile VARCHAR(40));" &
                                   "INSERT INTO " & db & ".accountmaster VALUES (7,'9800000007'),(8,'9800000008');" &
                                   "INSERT INTO " & db & ".smssend (trnasid,acid,acname,coid,mobile,msg,mstat,trtype) VALUES " &
                                   "(1,7,'ASHA',1,'9800000007','Bill 12 of Rs.1500','US','SMS'),(2,8,'BINA',1,'9800000008','Bill 14 of Rs.800','US','SMS');")
                              ' Taken before the window opens, so earlier log lines are not
                              ' counted.
                              Dim before As Integer = LogLength()
                              Using parent As New Form With {.IsMdiContainer = True}
                                  parent.Show()
                                  Dim f As New GARRETRA.Messaging.SendSmsForm("defaultsas")
                                  f.ShowMeNow(parent, 1)
                                  CType(MiscDb.Member(f, "btn_startsnd"), Button).PerformClick()
                                  f.Close()
                              End Using
                              Assert.Equal({"COM1 9800000007 Bill 12 of Rs.1500", "COM1 9800000008 Bill 14 of Rs.800"}, Sent(before))
                              ' Both rows move from US to SD once sent.
                              Assert.Equal({"SD", "SD"}, MiscDb.Rows(db, "SELECT mstat FROM smssend ORDER BY trnasid").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
                          Finally
                              cfg.ReplaceElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_dbprefix, oldPrefix)
                              MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
                          End Try
                      End Using
                      ' Exactly two boxes: the confirmation answered Yes, then the finished
                      ' notice.
                      Assert.True(shown.Count = 2 AndAlso shown(0).Contains("Are you sure") AndAlso shown(1).Contains("Messaging finished"), String.Join(" | ", shown))
                  End Sub)
    End Sub

    <Fact>
    Public Sub BillDueSms_SendSendsEachPartysMessageThroughTheModem()
        Const db As String = "garretra_stubbilldue"
        WithModem(Sub(shown)
                      ' Two unpaid bills, 40 and 60 days old, both past a 30-day limit, so each
                      ' party gets one message.
                      MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
                           "CREATE TABLE " & db & ".accountmaster (TrnasID INT, AcName VARCHAR(50), CityName VARCHAR(50), mobile VARCHAR(40));" &
                           "CREATE TABLE " & db & ".companymaster (TrnasID INT, GROUPNAME VARCHAR(50));" &
                           "CREATE TABLE " & db & ".billmaster (TrnasID INT, AcTrnasID INT, BrokerCode INT, CoID INT, MenuType INT, Upd CHAR(1), BillDate DATE," &
                           " NetAmount DOUBLE, TOT_AL DOUBLE, RG_PAID DOUBLE, RecPayAmount DOUBLE);" &
                           "INSERT INTO " & db & ".accountmaster VALUES (1,'ASHA TEXTILES','SURAT','9800000001'),(2,'BINA TRADERS','PUNE','9800000002');" &
                           "INSERT INTO " & db & ".companymaster VALUES (1,'GRP ONE');" &
                           "INSERT INTO " & db & ".billmaster VALUES (1,1,0,1,201,'0',CURDATE()-INTERVAL 40 DAY,1500,0,0,0),(2,2,0,1,201,'0',CURDATE()-INTERVAL 60 DAY,300,0,0,0);")
                      Try
                          Dim before As Integer = LogLength()
                          Dim f As New GARRETRA.Messaging.xtraBillDueSMS(db)
                          Try
                              MiscDb.Run(f, "SetGrdCols")
                              ' The due-days box sets the 30-day limit that LoadSMSData filters
                              ' the bills by.
                              CType(MiscDb.Member(f, "TXT_DUEDAY"), Control).Text = "30"
                              MiscDb.Run(f, "LoadSMSData")
                              MiscDb.Run(f, "BTN_OK_Click", Nothing, EventArgs.Empty)
                          Finally
                              MiscDb.Run(f, "CloseMe")
                          End Try
                          Dim lines As String() = Sent(before)
                          Assert.True(lines.Length = 2, String.Join(" | ", shown))
                          ' In VB the \r\n in the expected text is four literal characters, not a
                          ' line break. The amounts appear with two decimals.
                          Assert.StartsWith("COM1 9800000001 ASHA TEXTILES [SURAT], \r\nOur 1 bill(s) are due as above 30 days of Rs.1500.00.", lines(0))
                          Assert.StartsWith("COM1 9800000002 BINA TRADERS [PUNE], \r\nOur 1 bill(s) are due as above 30 days of Rs.300.00.", lines(1))
                      Finally
                          MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
                      End Try
                      ' Only confirmation boxes may appear.
                      Assert.True(shown.All(Function(b) b.Contains("Are you sure")), String.Join(" | ", shown))
                  End Sub)
    End Sub

    <Fact>
    Public Sub GroupSms_SendSendsTheMessageToTheListedAccountsThroughTheModem()
        Const db As String = "garretra_stubgrpsms"
        WithModem(Sub(shown)
                      MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
                           "CREATE TABLE " & db & ".accountmaster (TrnasID INT, AcName VARCHAR(50), CityName VARCHAR(50), mobile VARCHAR(40), AcTypeGrpID INT);" &
                           "CREATE TABLE " & db & ".acgroupmaster (TrnasID INT, AcGpName VARCHAR(50));" &
                           "INSERT INTO " & db & ".accountmaster VALUES (7,'ASHA TEXTILES','SURAT','9800000001',1),(8,'BINA TRADERS','PUNE','9800000002',1);")
                      Try
                          Dim before As Integer = LogLength()
                          Dim f As New GARRETRA.Messaging.xtraGroupSMS(db)
                          Try
                              MiscDb.Run(f, "SetGrdCols")
                              f.WinModemDetect()
                              ' The modem is detected before sending. The second option lists the
                              ' accounts that BTN_LOAD_Click then loads.
                              CType(MiscDb.Member(f, "RB_OPTNS"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 1
                              CType(MiscDb.Member(f, "TXT_MSG"), Control).Text = "Stock arrived"
                              MiscDb.Run(f, "BTN_LOAD_Click", Nothing, EventArgs.Empty)
                              MiscDb.Run(f, "BTN_OK_Click", Nothing, EventArgs.Empty)
                          Finally
                              MiscDb.Run(f, "CloseMe")
                          End Try
                          Assert.True(Sent(before).Length = 2, String.Join(" | ", shown))
                          ' Both listed accounts receive the same typed text through COM1.
                          Assert.Equal({"COM1 9800000001 Stock arrived", "COM1 9800000002 Stock arrived"}, Sent(before))
                      Finally
                          MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
                      End Try
                      Assert.True(shown.All(Function(b) b.Contains("Are you sure")), String.Join(" | ", shown))
                  End Sub)
    End Sub

End Class
