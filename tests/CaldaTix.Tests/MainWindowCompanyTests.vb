' Runs one end-to-end test of the main window against a live database server. It creates a year
' database, registers it as company 7 in defaultsas.existedcompanyinfo, seeds menumaster rows and
' puts an empty .repx file in the program's Reports\LEDGRTRANS folder. The InitializeApp
' connection globals (service_fetch and mysql_conn) are switched to defaultsas before OpenCompany
' runs and restored in Finally, so later tests get the earlier connection back. A timer closes any
' modal box and records its caption and control texts in shown, so an unexpected message cannot
' block the UI thread and instead fails the closing Assert.Empty. The order matters: the company
' is opened before the menu builders run, and Close Company comes last.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' The main window with a company (105 MDI_frm_Main): opening a company registered in
''' defaultsas.existedcompanyinfo moves the program to its year database and shows its menus, the
''' Transactions menu is built from the year's menumaster rows by menu-type range, a report folder's
''' .repx files become report entries, and Close Company brings back the no-company state.
''' </summary>
Public Class MainWindowCompanyTests

    ''' <summary>
    ''' Name of the year database that the test creates and registers as the company's databasenme;
    ''' Finally drops it again.
    ''' </summary>
    Private Const YearDb As String = "garretra20412042"

    <Fact>
    Public Sub OpenedCompanyBuildsItsMenusAndCloseCompanyClearsIt()
        NewYearDatabase(YearDb)
        ' The Reports folder is resolved next to MDI_frm_Main's assembly, where the menu builder
        ' looks. An empty party_ledger.repx is enough for it to appear as "Party Ledger".
        Dim repDir As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MDI_frm_Main).Assembly.Location), "Reports", "LEDGRTRANS")
        IO.Directory.CreateDirectory(repDir)
        IO.File.WriteAllText(IO.Path.Combine(repDir, "party_ledger.repx"), "")
        ' The DELETE comes first so the INSERT still works when an earlier run stopped before its
        ' cleanup.
        Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';" &
             "INSERT INTO existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature) VALUES (90417,'TEST TEXTILES','TT',7,'2041-2042','" & YearDb & "','TRADERS');")
        ' Menu types 201, 301 and 501 must land under Sales, Payment and Journal. Row 4 (type
        ' 2001, menu_for 'I') must stay out of Sales. Descriptions come back title-cased with an
        ' accelerator, e.g. CASH SALES becomes "&Cash Sales".
        Exec(YearDb, "INSERT INTO companymaster (trnasid, coname) VALUES (7,'TEST TEXTILES');" &
             "INSERT INTO menumaster (trnasid, menudesc, menutype, menu_for, showasmenu, taka_wise, designwise, catlgorder, ewaygen, mtype) VALUES " &
             "(1,'CASH SALES',201,'T','1','0','0','0','0','0'),(2,'BANK PAYMENT',301,'T','1','0','0','0','0','0'),(3,'GENERAL JOURNAL',501,'T','1','0','0','0','0','0'),(4,'MILL INWARD',2001,'I','1','0','0','0','0','0');")
        Dim shown As New List(Of String)
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    ' ToList takes a copy first, because closing a form inside the
                                    ' loop changes Application.OpenForms.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then
                                            shown.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Try
            InitializeApp.service_fetch = New Fetch("defaultsas")
            InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
            InitializeApp.mysql_conn.Open()
            Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main

            ' A name with no existedcompanyinfo row must fail without leaving defaultsas. The
            ' later call passes "test textiles" for "TEST TEXTILES", so the lookup ignores case.
            Assert.False(main.OpenCompany("NO SUCH CO", "2041-2042"))
            Assert.Equal("defaultsas", InitializeApp.service_fetch.GetConnectedDatabaseName)
            Assert.True(main.OpenCompany("test textiles", "2041-2042"))
            Assert.Equal(7, InitializeApp.gblCompanyID)
            Assert.Equal("2041-2042", InitializeApp.gblACYear)
            Assert.Equal(YearDb, InitializeApp.service_fetch.GetConnectedDatabaseName)
            Assert.Equal(YearDb, InitializeApp.mysql_conn.Database)
            ' Called after OpenCompany so that the company-only menus such as mnuMaster become
            ' available.
            Call New Utilities.MDIForm().SetMenuStrip(True, "")
            Assert.True(main.mnuMaster.Available)

            main.AddMenuMaster_Transaction_MenuDropDown()
            Assert.Contains("&Cash Sales", main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.Contains("&Bank Payment", main.Payment_Trans.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.Contains("&General Journal", main.Journal_trans.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.DoesNotContain("&Mill Inward", main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))

            main.AddWinXtraSubMenus()
            Assert.Contains("Party Ledger", main.TSMI_WXTRA_LEDGR_WITH_TRANS.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))

            ' Close Company must reset gblCompanyID to 0 and hide the company menus again, which
            ' the next asserts check.
            main.CloseCompanyToolStripMenuItem.PerformClick()
            Assert.Equal(0, InitializeApp.gblCompanyID)
            Assert.False(main.mnuMaster.Available)
            Assert.Empty(shown)
        Finally
            closer.Dispose()
            ' The test's own connection is closed before the saved one is put back. The company
            ' globals that OpenCompany set are cleared by hand.
            If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
            InitializeApp.service_fetch = oldFetch
            InitializeApp.mysql_conn = oldConn
            InitializeApp.gblCompanyID = 0
            InitializeApp.gblCompanyName = ""
            IO.File.Delete(IO.Path.Combine(repDir, "party_ledger.repx"))
            Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';")
            Exec("", "DROP DATABASE IF EXISTS " & YearDb)
        End Try
    End Sub

End Class
