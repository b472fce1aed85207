' Drives the PP fabrics production form against a scratch database that is rebuilt for each test.
' It checks the next voucher number and the location look-ups on opening, the loading of a stored
' voucher, and that a failed save leaves the stored lines in place. The constructor recreates the
' database from table.sql, opens the test connection, swaps in account and voucher-master fixtures
' and starts the dialog-closing timer. Dispose stops that timer before dropping the database. Each
' test builds its own form, shows it for company 1 and menu 900, and reaches controls by name
' through Find, which takes the first match in the whole control tree.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit
Imports GARRETRA.Inventories

''' <summary>
''' The PP fabrics production voucher (070 ppfab_production) against a scratch year database
''' loaded from table.sql: the form opens on its own connection (RaldaDor.Services.Fetch of the
''' scratch database). A timer closes any modal window, so an error message cannot block.
''' </summary>
Public Class Inventories070Tests
    Implements IDisposable

    Private Const ScratchDb As String = "lst_inv070_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    ''' <summary>
    ''' A Windows Forms timer ticks only while the test thread pumps messages, and a modal dialog's
    ''' own loop does that. So a message box raised inside a form call is closed, and the call
    ''' returns.
    ''' </summary>
    Private ReadOnly _closer As Timer

    ''' <summary>
    ''' Climbs from the test binary's folder towards the root until some folder holds
    ''' 105_CaldaTix/src/Database/name, so the path works at any build output depth. With no match,
    ''' FileNotFoundException names the file.
    ''' </summary>
    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub New()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Connects without a database because the scratch one may not exist yet. Dropping it
            ' first means a run that died before Dispose leaves nothing behind for the next one.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Standard error is read to its end before WaitForExit, so the client cannot stall on
            ' a full pipe. A nonzero exit fails construction with that text.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        ' Vouchers 3 and 4 of company 1 in menu 900; other menus and companies run their own
        ' numbers. Accounts 10 and 11 are stock locations (LOCA), of company 1 and 3.
        Exec(_conn, "DELETE FROM accountmaster; DELETE FROM ppfab_pro_mst;" &
            "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES " &
            "(10, 'GODOWN ONE', 'G1', 1, 'LOCA'), (11, 'GODOWN OTHERCO', 'G2', 3, 'LOCA'), (12, 'ALPHA SALES', 'A1', 1, 'SALE');" &
            "INSERT INTO ppfab_pro_mst (trnasid, coid, menutype, vhno, refno, pro_acid, con_acid) VALUES " &
            "(1, 1, 900, '3', '0000000003', 10, 10), (2, 1, 900, '4', '0000000004', 10, 12), (3, 1, 901, '8', '', 10, 10), (4, 2, 900, '9', '', 10, 10);")
        _closer = New Timer With {.Interval = 300}
        AddHandler _closer.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If f.Modal Then f.Close()
                                     Next
                                 End Sub
        _closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _closer.Dispose()
        Exec(_conn, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        _conn.Dispose()
    End Sub

    Private Shared Function Find(ByVal f As Form, ByVal name As String) As Object
        Return f.Controls.Find(name, True)(0)
    End Function

    <Fact>
    Public Sub Production_OpensOnTheNextVoucherOfItsCompanyAndMenuAndLoadsAStoredOne()
        Dim f As New ppfab_production(ScratchDb)
        Try
            f.xShow(Nothing, 1, 900)
            Dim voucher As Object = Find(f, "TxtVoucher")
            ' Company 1 and menu 900 hold vouchers 3 and 4, while voucher 8 (menu 901) and voucher
            ' 9 (company 2) do not count. So the next number is 4 + 1 = 5, and the reference is
            ' that number padded to ten digits like the stored refno values.
            Assert.Equal(5, CInt(voucher.EditValue))
            Assert.Equal("0000000005", CStr(Find(f, "TxtRefNo").Text))
            ' The production and consumption look-ups offer the company's stock locations only.
            Dim places As DataTable = CType(Find(f, "SearchLukup_Prod").Properties.DataSource, DataTable)
            ' Account 11 is a location of company 3 and account 12 is a SALE account, so only 10
            ' passes both the company filter and the LOCA filter.
            Assert.Equal(New Integer() {10}, places.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("trnasid"))).ToArray())

            ' Typing 4 loads stored voucher 4: its master row id 2 goes to the voucher box's Tag,
            ' and its consumption account 12 goes into the consumption look-up. The test therefore
            ' depends on an EditValue change firing the load.
            voucher.EditValue = 4
            Assert.Equal(2, CInt(voucher.Tag))
            Assert.Equal(12, CInt(Find(f, "SearchLukup_Consum").EditValue))
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Stored voucher 3 (one production and one consumption line) saved again with a remark too
    ''' long for its column: the save fails and the stored lines stay.
    ''' </summary>
    <Fact>
    Public Sub Production_FailedSaveKeepsTheStoredLines()
        ' Voucher 3 (master id 1) gets a date, empty remarks, item names, one production line
        ' (etype 1) and one consumption line (etype 2). The consumption line's parent item 5 and
        ' parent row 1 tie it to the production line.
        Exec(_conn, "UPDATE ppfab_pro_mst SET vhdt='2026-05-10', rmks='' WHERE trnasid=1;" &
            "INSERT INTO itemmaster (trnasid, itemname) VALUES (5, 'PP FABRIC'), (6, 'PP GRANULES');" &
            "INSERT INTO ppfab_pro_trans (trnasid, pro_mst_id, etype, srno, pkg, per, item_id, pro_row_id) VALUES ('00001.1.001', 1, 1, 1, 10, 'KGS', 5, 1);" &
            "INSERT INTO ppfab_pro_trans (trnasid, pro_mst_id, etype, srno, skg, per, item_id, parent_item_id, parent_row_id, con_row_id) VALUES ('00001.2.001', 1, 2, 1, 10, 'KGS', 6, 5, 1, 1);")
        Dim f As New ppfab_production(ScratchDb)
        Try
            f.xShow(Nothing, 1, 900)
            Find(f, "TxtVoucher").EditValue = 3
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Find(f, "FlxProduction"), C1.Win.C1FlexGrid.C1FlexGrid)
            Assert.Equal("PP FABRIC", CStr(grid(1, 1)))
            ' Column 8 is the remarks column (SetControls).
            grid(1, 8) = New String("X"c, 300)
            ' SaveTransactions is private and is reached by reflection with the argument 1. It
            ' must report failure, and the row count afterwards shows that the two stored lines
            ' were neither removed nor added to.
            Assert.False(CBool(GetType(ppfab_production).GetMethod("SaveTransactions", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {1})))
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM ppfab_pro_trans WHERE pro_mst_id=1", _conn)
                Assert.Equal(2, CInt(cmd.ExecuteScalar()))
            End Using
        Finally
            f.Close()
            f.Dispose()
        End Try
    End Sub

End Class
