Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The program's start path: the licence block flag read by SpScreen and the menu states that
''' Utilities.MDIForm.SetMenuStrip puts the main window in. Needs MariaDB on 127.0.0.1:3310 with
''' the defaultsas schema (db.sh); each test works inside a transaction it rolls back.
''' </summary>
Public Class StartTests

    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;database=defaultsas;SslMode=none"

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Closes the modal message box that the code under test shows.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' admin's sign-in state, read on a connection of its own: uloggedin, whether a time is set, and
    ''' the computer. With reset, he is first marked signed out.
    ''' </summary>
    Private Shared Function AdminStatus(Optional ByVal reset As Boolean = False) As String
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            If reset Then Exec(conn, "UPDATE usermster SET uloggedin='0', uloggedtime='', upcname='' WHERE uid=2")
            Using cmd As New MySqlCommand("SELECT CONCAT(uloggedin, '|', uloggedtime <> '', '|', upcname) FROM usermster WHERE uid=2", conn)
                Return cmd.ExecuteScalar().ToString()
            End Using
        End Using
    End Function

    <Fact>
    Public Sub BlockFlagStopsTheStartBeforeTheMainWindow()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Exec(conn, "START TRANSACTION")
            Try
                Exec(conn, "DELETE FROM webservices")
                Exec(conn, "INSERT INTO webservices (blc_app) VALUES (1)")
                InitializeApp.mysql_conn = conn
                InitializeApp.gblCompanyID = 7
                Dim splash As New SpScreen
                Using CloseDialogsSoon()
                    splash.ShowForm()
                End Using
                ' Neither SetMenuStrip (which clears the company) nor the main window ran.
                Assert.Equal(7, InitializeApp.gblCompanyID)
                Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is MDI_frm_Main)
            Finally
                Exec(conn, "ROLLBACK")
                InitializeApp.mysql_conn = Nothing
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' After the licence check SpScreen hands on to XtraSplash, which connects and shows its sign-in
    ''' page; there a wrong password keeps the main window closed, and admin's shipped password (the
    ''' empty one) signs him in when focus leaves the box. The main window that opens marks him
    ''' online in usermster.
    ''' </summary>
    <Fact>
    Public Sub StartHandsOnToTheSignInPageWhereAdminSignsInWithTheShippedPassword()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim oldFetch As RaldaDor.Services.Fetch = InitializeApp.service_fetch
        ' A main window that no earlier test has shown, as at the program's start.
        Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main = Nothing
        Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        InitializeApp.gbl_NO_LOGIN = False
        InitializeApp.gblUserID = 0
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            AdminStatus(True)
            InitializeApp.mysql_conn = conn
            Try
                Call New SpScreen().ShowForm()
                Dim splash As XtraSplash = Global.CaldaTix.My.MyProject.Forms.XtraSplash
                Dim tabs As DevExpress.XtraTab.XtraTabControl = CType(Member(splash, "TAB_CTRL"), DevExpress.XtraTab.XtraTabControl)
                Dim until As Date = Now.AddSeconds(15)
                While tabs.SelectedTabPageIndex <> 2 AndAlso Now < until
                    Application.DoEvents()
                End While
                Assert.Equal(2, tabs.SelectedTabPageIndex)
                Dim users As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(splash, "CMB_USERS"), DevExpress.XtraEditors.ComboBoxEdit)
                users.SelectedIndex = users.Properties.Items.IndexOf("admin")
                Assert.Equal(2, InitializeApp.gblUserID)

                Dim pass As DevExpress.XtraEditors.TextEdit = CType(Member(splash, "TXT_USER_PASS"), DevExpress.XtraEditors.TextEdit)
                pass.Text = "wrong"
                pass.DoValidate()
                Assert.False(main.Visible)
                Assert.Equal("0|0|", AdminStatus())
                pass.Text = ""
                pass.DoValidate()
                Assert.True(main.Visible)
                Assert.False(splash.Visible)
                Assert.Equal("1|1|" & Environment.MachineName, AdminStatus())
            Finally
                AdminStatus(True)
                main.Hide()
                Global.CaldaTix.My.MyProject.Forms.XtraSplash = Nothing
                ' XtraSplash replaced the connection and the Fetch with its own.
                If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
                InitializeApp.mysql_conn = Nothing
                InitializeApp.service_fetch = oldFetch
                InitializeApp.gblUserID = 0
                InitializeApp.gblUserName = ""
                InitializeApp.gblUserImage = ""
                Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub NoCompanyStateHidesTheCompanyMenusAndClearsTheCompany()
        InitializeApp.gblCompanyID = 5
        Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
        Call New Utilities.MDIForm().SetMenuStrip(False, "")
        Assert.Equal(0, InitializeApp.gblCompanyID)
        Assert.Equal("CaldaTix", main.Text)
        For Each menu As ToolStripMenuItem In {main.mnuMaster, main.mnu_Trans, main.mnu_Inventory, main.MasterReports, main.mnu_Tools, main.TSMI_GST, main.ttmi_data, main.main_HlpSuport}
            Assert.False(menu.Available, menu.Name)
        Next
    End Sub

    <Fact>
    Public Sub CompanyNatureChoosesTheMenusAndEmbroideryCaptionsAreRestored()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            InitializeApp.mysql_conn = conn
            InitializeApp.gblCompanyName = "NORTH STAR"
            InitializeApp.gblACYear = "20242025"
            Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
            Dim mdi As New Utilities.MDIForm

            InitializeApp.gblCompanyNature = "EMBROIDERY"
            mdi.SetMenuStrip(True, "Sales")
            Assert.Equal("Sales | North Star  [ 20242025 ] - CaldaTix", main.Text)
            Assert.Equal("Embriodery Inward", main.tsm_inv_Purchase.Text)
            Assert.True(main.InventoryReportMenu.Available)
            Assert.False(main.mnu_Agency.Available)

            InitializeApp.gblCompanyNature = "AGENCY"
            mdi.SetMenuStrip(True, "")
            Assert.Equal("&Purchase", main.tsm_inv_Purchase.Text)
            Assert.True(main.mnu_Agency.Available)
            Assert.False(main.tsm_inv_Purchase.Available)
            Assert.False(main.InventoryReportMenu.Available)
            InitializeApp.mysql_conn = Nothing
            InitializeApp.gblCompanyNature = "" ' left AGENCY, the main window loaded next would run its agency timer (AGTMR_Tick: DoEvents) in every later test
        End Using
    End Sub

    ''' <summary>
    ''' With the no-login switch the splash connects and opens the main window straight from its
    ''' first page; the splash then hides.
    ''' </summary>
    <Fact>
    Public Sub NoLoginStartOpensTheMainWindowAndHidesTheSplash()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim oldFetch As RaldaDor.Services.Fetch = InitializeApp.service_fetch
        Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main = Nothing
        Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        InitializeApp.gbl_NO_LOGIN = True
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            InitializeApp.mysql_conn = conn
            Try
                Call New SpScreen().ShowForm()
                Dim splash As XtraSplash = Global.CaldaTix.My.MyProject.Forms.XtraSplash
                Dim until As Date = Now.AddSeconds(15)
                While Not main.Visible AndAlso Now < until
                    Application.DoEvents()
                End While
                Assert.True(main.Visible)
                Assert.False(splash.Visible)
            Finally
                InitializeApp.gbl_NO_LOGIN = False
                main.Hide()
                Global.CaldaTix.My.MyProject.Forms.XtraSplash = Nothing
                If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
                InitializeApp.mysql_conn = Nothing
                InitializeApp.service_fetch = oldFetch
                Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

End Class
