' Tests the company data dialog xfrmcochange against a year database built the way the program
' builds one, through table.bat and table.sql. NewYearDatabaseThroughTableBat recreates the
' scratch database, runs the batch file and returns an open connection to it. Each test passes
' that connection to DropScratch in Finally, which drops the database and disposes the connection.
' CloseDialogsSoon returns a running timer that closes modal boxes every 300 ms. Wrapping XShow
' and cell edits in a Using on it limits how long a message box can block, and the timer is
' disposed afterwards. Grid rows are located by trnasid because the tests do not rely on the
' grid's row order.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' What the main program brings beside its window: the table.bat that compmstform runs to load a
''' new year database, and the company data dialog (xfrmcochange, Ctrl+Alt+F5) working on that
''' database. Needs MariaDB on 127.0.0.1:3310 (db.sh) and the mysql client; the scratch year
''' database is dropped afterwards.
''' </summary>
Public Class MainWindowTests

    Private Const ScratchDb As String = "garretra_mainwindowtest"
    ''' <summary>
    ''' No database is named, so this text can drop and create the scratch database. The connection
    ''' that NewYearDatabaseThroughTableBat returns appends one.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Runs a statement on a connection the caller has already opened.
    ''' </summary>
    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Creates the scratch database and runs table.bat beside the program exactly as
    ''' compmstform.SearchAndCreateDatabase does: the same file name, argument line and start info.
    ''' </summary>
    Private Shared Function NewYearDatabaseThroughTableBat() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Dropping and then creating gives each test an empty database, even when a previous
            ' run left one behind.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' Server, port, user and password come from the same Fetch settings the program itself
        ' uses.
        Dim Services As New Fetch("defaultsas")
        Dim ProgramPath As String = IO.Path.GetDirectoryName(GetType(MDI_frm_Main).Assembly.Location)
        ' table.bat receives, in this order, the client path, server, port, user, database name
        ' and table.sql path.
        Dim str As String = ProgramPath & "\mysql\bin\mysql " & Services.GetServer & " " & Services.GetPort & " " & Services.GetUser & " " & ScratchDb & " " & ProgramPath & "\table.sql"
        Dim _StartInfo As New ProcessStartInfo(ProgramPath & "\table.bat", str)
        ' Environment variables on ProcessStartInfo only apply when UseShellExecute is False.
        ' MYSQL_PWD gives the mysql client the password without putting it on the argument line.
        _StartInfo.UseShellExecute = False
        _StartInfo.EnvironmentVariables("MYSQL_PWD") = Services.Password
        _StartInfo.CreateNoWindow = True
        _StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Using _Process As Process = Process.Start(_StartInfo)
            _Process.WaitForExit()
            ' A non-zero exit code fails here, before any test looks at the schema.
            Assert.Equal(0, _Process.ExitCode)
        End Using
        ' This connection targets the scratch database and belongs to the caller, who must hand it
        ' to DropScratch.
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    ''' <summary>Closes a message box that the code under test shows, so a failure can't hang the run.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' Captions are not recorded here, so a closed message only
                                   ' shows up as a later assertion failing.
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Sub DropScratch(ByVal conn As MySqlConnection)
        ' The drop runs over the scratch connection itself, just before it is disposed.
        Exec(conn, "DROP DATABASE IF EXISTS " & ScratchDb)
        conn.Dispose()
    End Sub

    <Fact>
    Public Sub TableBatLoadsTheYearSchemaIntoTheNewDatabase()
        Dim conn As MySqlConnection = NewYearDatabaseThroughTableBat()
        Try
            ' Four table names are sampled from table.sql; the count is 4 only when all of them
            ' exist.
            Using cmd As New MySqlCommand("select count(*) from information_schema.tables where table_schema=@db and table_name in ('companymaster','billmaster','menumaster','menu_run')", conn)
                cmd.Parameters.AddWithValue("@db", ScratchDb)
                Assert.Equal(4L, Convert.ToInt64(cmd.ExecuteScalar()))
            End Using
            ' The stored procedures come with it (table.sql's DELIMITER blocks go through the client).
            Using cmd As New MySqlCommand("select count(*) from information_schema.routines where routine_schema=@db", conn)
                cmd.Parameters.AddWithValue("@db", ScratchDb)
                ' Only requires at least one routine, without checking which ones.
                Assert.True(Convert.ToInt64(cmd.ExecuteScalar()) > 0)
            End Using
        Finally
            DropScratch(conn)
        End Try
    End Sub

    <Fact>
    Public Sub CompanyDataDialogShowsItsCaptionsAndSavesAnEditedCell()
        Dim conn As MySqlConnection = NewYearDatabaseThroughTableBat()
        ' The dialog opens as an MDI child, so it needs an MDI container that is already shown.
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            ' Both phones start empty, so the later checks can tell which row the edit reached.
            Exec(conn, "insert into companymaster (trnasid, coname, cophone, visible) values (1, 'NORTH STAR', '', 1), (2, 'SOUTH WIND', '', 1)")
            parent.Show()
            Dim dlg As New xfrmcochange(ScratchDb)
            Using CloseDialogsSoon()
                dlg.XShow(parent)
            End Using
            Dim grid = CType(dlg.Controls.Find("grcCtrl", True)(0), DevExpress.XtraGrid.GridControl)
            Dim view = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)

            Assert.Equal(2, view.RowCount)
            ' The key column shows as COCD, while mastercoid is hidden.
            Assert.False(view.Columns("mastercoid").Visible)
            Assert.Equal("COCD", view.Columns("trnasid").Caption)
            Assert.Equal("COMPANY NAME", view.Columns("coname").Caption)

            ' An edited cell is written back to its company's row at once.
            Dim row As Integer = If(CInt(view.GetRowCellValue(0, "trnasid")) = 2, 0, 1)
            Using CloseDialogsSoon()
                ' Setting the cell makes the dialog write it at once; a box it shows is closed by
                ' the timer.
                view.SetRowCellValue(row, "cophone", "0261-2555")
            End Using
            Using cmd As New MySqlCommand("select cophone from companymaster where trnasid=2", conn)
                Assert.Equal("0261-2555", CStr(cmd.ExecuteScalar()))
            End Using
            ' Company 1 keeps its empty phone, so the write touched only the edited row.
            Using cmd As New MySqlCommand("select cophone from companymaster where trnasid=1", conn)
                Assert.Equal("", CStr(cmd.ExecuteScalar()))
            End Using
            dlg.Close()
        Finally
            parent.Close()
            DropScratch(conn)
        End Try
    End Sub

    ''' <summary>The SHOW cell is a Boolean: a company hidden and shown again is visible in the company list.</summary>
    <Fact>
    Public Sub CompanyDataDialog_ACompanyHiddenAndShownAgainIsVisible()
        Dim conn As MySqlConnection = NewYearDatabaseThroughTableBat()
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            ' The defaultsas row links to company 2 through coid, so the join below can read both
            ' visible flags together.
            Exec(conn, "insert into companymaster (trnasid, coname) values (1, 'NORTH STAR'), (2, 'SOUTH WIND');" &
                 "insert into defaultsas.existedcompanyinfo (trnasid, coname, coid, coayear, databasenme) values (90990, 'SOUTH WIND', 2, '2026-2027', '" & ScratchDb & "')")
            parent.Show()
            Dim dlg As New xfrmcochange(ScratchDb)
            Using CloseDialogsSoon()
                dlg.XShow(parent)
                Dim view = CType(CType(dlg.Controls.Find("grcCtrl", True)(0), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim row As Integer = If(CInt(view.GetRowCellValue(0, "trnasid")) = 2, 0, 1)
                ' A hide followed by a show goes through both changes. Afterwards companymaster
                ' and existedcompanyinfo must both hold 1, read as "1|1".
                view.SetRowCellValue(row, "visible", False)
                view.SetRowCellValue(row, "visible", True)
            End Using
            Using cmd As New MySqlCommand("select concat(c.visible, '|', e.visible) from companymaster c join defaultsas.existedcompanyinfo e on (e.coid = c.trnasid) where e.trnasid = 90990", conn)
                Assert.Equal("1|1", CStr(cmd.ExecuteScalar()))
            End Using
            dlg.Close()
        Finally
            parent.Close()
            ' DropScratch only drops the scratch database, so the defaultsas row is removed here.
            Exec(conn, "delete from defaultsas.existedcompanyinfo where trnasid = 90990")
            DropScratch(conn)
        End Try
    End Sub

    ''' <summary>The SHOW cell of the only company, stored hidden, is ticked: the company is saved visible.</summary>
    <Fact>
    Public Sub CompanyDataDialog_TheOnlyCompanyStoredHiddenCanBeShown()
        Dim conn As MySqlConnection = NewYearDatabaseThroughTableBat()
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            ' The only company is stored hidden (visible 0), so ticking its SHOW cell has to save
            ' it as 1.
            Exec(conn, "insert into companymaster (trnasid, coname, visible) values (1, 'NORTH STAR', 0)")
            parent.Show()
            Dim dlg As New xfrmcochange(ScratchDb)
            Using CloseDialogsSoon()
                dlg.XShow(parent)
                Dim view = CType(CType(dlg.Controls.Find("grcCtrl", True)(0), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                view.SetRowCellValue(0, "visible", True)
            End Using
            ' concat turns the stored flag into text, so CStr gives "1" whatever the column type.
            Using cmd As New MySqlCommand("select concat(visible) from companymaster where trnasid = 1", conn)
                Assert.Equal("1", CStr(cmd.ExecuteScalar()))
            End Using
            dlg.Close()
        Finally
            parent.Close()
            DropScratch(conn)
        End Try
    End Sub

End Class
