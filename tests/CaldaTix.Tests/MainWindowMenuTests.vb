' Tests main-window menu entries with an agency company open. Each test runs its check inside
' WithCompany, which builds and removes everything the entries depend on. WithCompany creates the
' year database and registers it as company 1, "MENU AGENCIES" of nature AGENCY. It switches the
' InitializeApp connection globals to defaultsas, pins the thread culture to en-GB, shows the main
' window and opens the company. Afterwards it closes every child form and restores each global and
' the culture. A timer closes each modal box and keeps its title in shown, so checks can assert
' which messages appeared. OpenedNames gives the type names of the open forms other than the main
' window.
Imports System.Globalization
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' Menu entries of the main window (105 MDI_frm_Main) with an agency company open: the entries
''' joined to their jobs open their windows, and Voucher to Voucher Print (DOS) shows its window
''' only when menumaster holds a module; a Production entry of short-entry kind 8 opens the PP fabric window;
''' School > Fees List offers its New Report on the first opening.
''' </summary>
Public Class MainWindowMenuTests

    ''' <summary>
    ''' Year database built by WithCompany and registered as the databasenme of MENU AGENCIES; it is
    ''' dropped at the end of every test.
    ''' </summary>
    Private Const YearDb As String = "garretra20642065"

    ''' <summary>
    ''' Opens the company of YearDb in the main window as the company dialog does, with the ADMIN
    ''' user of defaultsas.usermster, runs the check and undoes it all. Titles of the modal boxes
    ''' shown meanwhile (closed by a timer) go to shown.
    ''' </summary>
    Private Shared Sub WithCompany(ByVal check As Action(Of MDI_frm_Main, List(Of String)))
        NewYearDatabase(YearDb)
        ' Deleting by databasenme first clears rows that a failed earlier run left behind for this
        ' database.
        Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';" &
             "INSERT INTO existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature) VALUES (90647,'MENU AGENCIES','MA',1,'2064-2065','" & YearDb & "','AGENCY');")
        ' Company 1 here matches coid 1 in the existedcompanyinfo row, which OpenCompany follows
        ' into this database.
        Exec(YearDb, "INSERT INTO companymaster (trnasid, coname, coshtname, coayear, decimals, fromdt, todate) VALUES (1,'MENU AGENCIES','MA','2064-2065','2','2064-04-01','2065-03-31');")
        Dim shown As New List(Of String)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then
                                            shown.Add(f.Text)
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        ' Shown, so that its MDI children get their windows.
        Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
        ' The culture, fetch object and connection are saved before anything changes, so Finally
        ' can restore them even if OpenCompany fails.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Try
            ' en-GB fixes the date and number formats for the windows under test, whatever the
            ' machine's culture is.
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            InitializeApp.service_fetch = New Fetch("defaultsas")
            InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
            InitializeApp.mysql_conn.Open()
            InitializeApp.gblUserID = 2
            main.Show()
            Assert.True(main.OpenCompany("MENU AGENCIES", "2064-2065"))
            Call New Utilities.MDIForm().SetMenuStrip(True, "")
            check(main, shown)
        Finally
            closer.Dispose()
            ' Forms left open by a failed check are closed. The main window is only hidden because
            ' it is the project's default instance, which the next test reuses.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not TypeOf f Is MDI_frm_Main Then f.Close()
            Next
            main.Hide()
            If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
            InitializeApp.service_fetch = oldFetch
            InitializeApp.mysql_conn = oldConn
            InitializeApp.gblCompanyID = 0
            InitializeApp.gblCompanyName = ""
            InitializeApp.gblCompanyNature = ""
            InitializeApp.gblUserID = 0
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' Deleting by databasenme also removes the extra companies a check may add for this
            ' database, such as MENU TRADERS.
            Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';")
            Exec("", "DROP DATABASE IF EXISTS " & YearDb)
        End Try
    End Sub

    Private Shared Function OpenedNames() As List(Of String)
        ' Type names rather than instances let the tests compare against plain strings such as
        ' "xtraLedger".
        Return Application.OpenForms.Cast(Of Form).Where(Function(f) Not TypeOf f Is MDI_frm_Main).Select(Function(f) f.GetType.Name).ToList()
    End Function

    <Fact>
    Public Sub JoinedEntriesOpenTheirWindows()
        WithCompany(Sub(main, shown)
                        Dim entries As New Dictionary(Of ToolStripMenuItem, String) From {
                            {main.ttm_stok_rep, "frmStockReports"},
                            {main.AccountMasterToolStripMenuItem2, "xtraMasterList"},
                            {main.PendingListToolStripMenuItem, "xtraPartyPendlst"},
                            {main.AgencyLedgerToolStripMenuItem, "xtraLedger"}}
                        ' Opening the Agency menu builds its report entries and their folders.
                        main.mnu_Agency.PerformClick()
                        For Each entry In entries
                            entry.Key.PerformClick()
                            Application.DoEvents()
                            Assert.Contains(entry.Value, OpenedNames())
                            ' Closing all windows between entries keeps OpenedNames from still
                            ' holding the window of an earlier entry.
                            main.CloseAllForms()
                        Next
                    End Sub)
    End Sub

    ''' <summary>Window > Close All closes the Home panel too; Close Company lists the companies in it again, an auditor's own only.</summary>
    <Fact>
    Public Sub HomePanelListsAnAuditorsOwnCompaniesAgainAfterCloseAllAndCloseCompany()
        WithCompany(Sub(main, shown)
                        ' MENU TRADERS (coid 2) is given no usersub row and HIDDEN AGENCIES has
                        ' visible 0. The single usersub row grants user 90649 keyid 1 with trtype
                        ' COMP, so only MENU AGENCIES should be listed.
                        Exec("defaultsas", "INSERT INTO existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature) VALUES (90648,'MENU TRADERS','MT',2,'2064-2065','" & YearDb & "','TRADERS');" &
                             "INSERT INTO existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature, visible) VALUES (90650,'HIDDEN AGENCIES','HA',1,'2064-2065','" & YearDb & "','AGENCY',0);" &
                             "INSERT INTO usermster (uid, uname, ulogname, utype) VALUES (90649,'CLERK1','CLERK1','AUDITOR');" &
                             "INSERT INTO usersub (trnasid, uid, keyid, addnew, trtype) VALUES (90649,90649,1,1,'COMP');")
                        Try
                            ' The user is switched before Close Company, so the rebuilt Home panel
                            ' lists companies for the auditor rather than the ADMIN user.
                            InitializeApp.gblUserID = 90649
                            ' Close All removes the Home panel first, so the Single below proves
                            ' that Close Company created it again.
                            main.CloseAllForms()
                            main.CloseCompanyToolStripMenuItem.PerformClick()
                            Dim panel As InfoPanel = main.MdiChildren.OfType(Of InfoPanel).Single()
                            Dim tree As TreeView = CType(ReportYearDb.Member(panel, "tvMenus"), TreeView)
                            ' Companies are listed under the tree node keyed "OpenCompany" as
                            ' "name [year]".
                            Dim companies As String() = tree.Nodes("OpenCompany").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                            Assert.Contains("MENU AGENCIES [2064-2065]", companies)
                            Assert.DoesNotContain("MENU TRADERS [2064-2065]", companies)
                            Assert.DoesNotContain("HIDDEN AGENCIES [2064-2065]", companies)
                        Finally
                            ' The MENU TRADERS row is left to WithCompany's cleanup, which deletes
                            ' by databasenme.
                            Exec("defaultsas", "DELETE FROM usermster WHERE uid=90649; DELETE FROM usersub WHERE uid=90649; DELETE FROM existedcompanyinfo WHERE trnasid=90650;")
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub SchoolFeesListOffersTheDefaultReportOnItsFirstOpening()
        WithCompany(Sub(main, shown)
                        ' The flag is a shared global, so Finally clears it for the tests that
                        ' follow.
                        InitializeApp.GBL_SCHOOL_ENABLED = True
                        Try
                            ' The School menu is clicked before its Fees List submenu is read.
                            ' Single then requires exactly one "&New Report" entry there.
                            main.TTSM_SCHOOL.PerformClick()
                            Dim entry As ToolStripItem = main.TSMI_SCH_FEES_PEDNG.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&New Report")
                            entry.PerformClick()
                            Application.DoEvents()
                            ' MdiChildren is checked rather than OpenForms, so the list must open
                            ' inside the main window.
                            Assert.Contains("xtraStudentFeeList", main.MdiChildren.Select(Function(f) f.GetType.Name))
                        Finally
                            InitializeApp.GBL_SCHOOL_ENABLED = False
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub VoucherPrintShowsItsWindowOnlyWithModules()
        WithCompany(Sub(main, shown)
                        ' No module: the form tells so and closes itself; nothing is shown.
                        main.ttsm_vv_print.PerformClick()
                        Application.DoEvents()
                        Assert.DoesNotContain("frmPrintCall", OpenedNames())
                        ' The timer caught the form's message box by its "GARRETRA Message" title.
                        Assert.Contains("GARRETRA Message", shown)

                        ' One menumaster row is enough for the second click to open frmPrintCall.
                        Exec(YearDb, "INSERT INTO menumaster (trnasid, menudesc, menutype, menu_for, showasmenu, parantmenu) VALUES (1,'CASH SALES',201,'T','1','SALES');")
                        main.ttsm_vv_print.PerformClick()
                        Application.DoEvents()
                        Assert.Contains("frmPrintCall", OpenedNames())
                    End Sub)
    End Sub

    <Fact>
    Public Sub ProductionEntryWithShortEntry8OpensThePPFabricWindow()
        WithCompany(Sub(main, shown)
                        ' Description PRODUCTION under parent menu Production, with shortentry
                        ' '8', should give a "&Production" entry whose click opens the PP fabric
                        ' window.
                        Exec(YearDb, "INSERT INTO menumaster (trnasid, menudesc, menutype, menu_for, showasmenu, taka_wise, designwise, catlgorder, ewaygen, mtype, parantmenu, shortentry, trans_type) VALUES " &
                             "(1,'PRODUCTION',9101,'I','1','0','0','0','0','0','Production','8','INWARD');")
                        ' The Inventories drop-down is built after the row exists, so the new
                        ' entry is in it.
                        main.AddMenuMaster_Inventories_MenuDropDown()
                        main.tsm_inv_Production.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Production").PerformClick()
                        Application.DoEvents()
                        Assert.Contains("ppfab_production", OpenedNames())
                        ' An empty shown means the window opened without any message box.
                        Assert.Empty(shown)
                    End Sub)
    End Sub

End Class
