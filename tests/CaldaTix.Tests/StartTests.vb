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
        End Using
    End Sub

End Class
