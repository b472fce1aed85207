' Exercises five inventory windows end to end against a real scratch MariaDB database. The
' constructor drops and recreates the database, pipes table.sql through the mysql client, seeds
' accounts, challans, challan lines and takas, and starts a timer that closes modal forms. Each
' test builds a window with the scratch database name and drives it through ShowMeNow or through
' its non-public members by reflection (Member, CallFriend, Rows). It then checks the grid
' contents, the returned messages or the rows written back. xUnit creates a new instance per test,
' so every test gets a freshly seeded database, and Dispose drops it again.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The inventory windows the main window opens from 031/070/071: mill LOT number entry, mill
''' inward scanner, looms production, cutting challan register and the taka-wise sale challan.
''' Against a scratch year database loaded from table.sql (MariaDB on 127.0.0.1:3310 and the
''' mysql client); a timer closes any modal box so none can block.
''' </summary>
Public Class InventoryWindowsTests
    Implements IDisposable

    ''' <summary>
    ''' The windows are given this name rather than a connection, and each test instance drops and
    ''' recreates it.
    ''' </summary>
    Private Const ScratchDb As String = "invforms2_test"
    ''' <summary>
    ''' No database is named here, so the same text serves for the server-level drop and create and,
    ''' with database= appended, for _conn.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    Private ReadOnly _closer As Timer

    ''' <summary>
    ''' Walks up from the test binary's folder through each parent and returns the first
    ''' 105_CaldaTix/src/Database/name that exists. Reaching the drive root without a match throws
    ''' FileNotFoundException carrying only the file name.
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

    ''' <summary>
    ''' Returns the first column of the first row as text; the CONCAT queries below rely on this to
    ''' compare several columns as one string.
    ''' </summary>
    Private Function Scalar(ByVal sql As String) As String
        Using cmd As New MySqlCommand(sql, _conn)
            Return cmd.ExecuteScalar().ToString
        End Using
    End Function

    Public Sub New()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Both statements go in one command, so a database left over from an aborted run is
            ' removed before the new one is created.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' The schema is loaded by the mysql command-line client rather than through the connector,
        ' so that client must be on the PATH.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing standard input marks the end of the script, which lets the client finish and
            ' exit.
            p.StandardInput.Close()
            ' Standard error is drained before WaitForExit so a full error pipe cannot leave both
            ' processes waiting; the text becomes the assertion message.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        ' Mill 20 got mill outward challans 1 and 2 of company 1 and challan 3 of company 2 (takas
        ' T1-T3 sent, trtype GOUT); challan 1 carries LOT L1; 20 of the 50 metres of T1 came back on
        ' inward 5 (its line carries L1). Sale challan 6 of PARTY A keeps its takas as GOUT too (the taka-wise challan).
        Exec(_conn, "DELETE FROM accountmaster; DELETE FROM billmaster; DELETE FROM btrans; DELETE FROM takas;" &
            "INSERT INTO accountmaster (trnasid, acname, companyid) VALUES (20, 'MILL ONE', 1), (30, 'PARTY A', 1), (31, 'PARTY B', 1);" &
            "INSERT INTO billmaster (trnasid, coid, actrnasid, bill, billdate, lotno, menutype) VALUES " &
            "(1, 1, 20, 'C1', '2024-05-01', 'L1', 3201), (2, 1, 20, 'C2', '2024-05-02', '', 3201), (3, 2, 20, 'C3', '2024-05-03', '', 3201), (4, 1, 20, 'C4', '2024-05-04', '', 3201), (5, 1, 20, 'I5', '2024-05-05', 'L1', 1101), (6, 1, 30, 'S1', '2024-05-06', '', 2202);" &
            "INSERT INTO btrans (trnasid, billtransid, companyid, menu_type, lotno) VALUES ('1.001', 1, 1, 3201, 'L1'), ('2.001', 2, 1, 3201, ''), ('5.001', 5, 1, 1101, 'L1');" &
            "INSERT INTO takas (trnasid, billid, trtype, uid, takarow, contakarow, dpcs, dqty, cqty, lotno) VALUES " &
            "(1, '1', 'GOUT', 'T1', '1', '', 1, 50, 0, 'L1'), (2, '2', 'GOUT', 'T2', '2', '', 1, 40, 0, ''), (3, '3', 'GOUT', 'T3', '3', '', 1, 30, 0, ''), (4, '5', 'GIN', '', '4', '1', 0, 0, 20, 'L1'), (5, '6', 'GOUT', 'S6.1', '6.1', '', 1, 100, 0, '');")
        ' A Windows Forms timer ticks on the UI thread, also inside the message loop a modal form
        ' runs, so a modal form raised by a window under test is closed within about 300 ms
        ' instead of blocking the test.
        _closer = New Timer With {.Interval = 300}
        AddHandler _closer.Tick, Sub()
                                     ' OpenForms is copied to a list first because closing a form
                                     ' removes it from the collection being enumerated.
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If f.Modal Then f.Close()
                                     Next
                                 End Sub
        _closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer goes first so it cannot tick during teardown; the database is dropped over
        ' _conn before that connection is disposed.
        _closer.Dispose()
        Exec(_conn, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        _conn.Dispose()
    End Sub

    ''' <summary>
    ''' Private and public instance members, so reflection reaches the windows' controls and helper
    ''' methods whatever their access; shared members are not found.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>A field or a control (WithEvents controls are properties) of the window.</summary>
    Private Shared Function Member(ByVal frm As Object, ByVal name As String) As Object
        ' Fields are tried first. A name that is neither a field nor a property makes GetProperty
        ' return Nothing, and the call then fails with NullReferenceException.
        Dim fi As FieldInfo = frm.GetType().GetField(name, Flags)
        If fi IsNot Nothing Then Return fi.GetValue(frm)
        Return frm.GetType().GetProperty(name, Flags).GetValue(frm)
    End Function

    Private Shared Function CallFriend(ByVal frm As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' Looks the method up by name alone, so an overloaded name raises AmbiguousMatchException;
        ' args are passed to Invoke in order.
        Return frm.GetType().GetMethod(name, Flags).Invoke(frm, args)
    End Function

    Private Shared Function Rows(ByVal frm As Object, ByVal grid As String) As DataTable
        ' Reads the table bound to the named grid, so assertions see the rows the window loaded,
        ' not the grid's display text.
        Return CType(CType(Member(frm, grid), DataGridView).DataSource, DataTable)
    End Function

    <Fact>
    Public Sub LotEntry_ListsTheCompanysMillChallansAndSavesAnUnusedLotToChallanLinesAndTakas()
        Dim f As New LotEntry.lotentryfrm(ScratchDb)
        Try
            f.ShowMeNow(Nothing, 1)
            ' The sale challan's takas do not make it a mill challan.
            Assert.Equal(New Integer() {1, 2}, Rows(f, "grd_Challans").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("challanid"))).ToArray())
            ' Arguments are challan 2, mill 20, the LOT text and an empty last value. A LOT of a
            ' single space is refused with the prompt.
            Assert.Equal("Enter the LOT number.", CallFriend(f, "SaveLOT", 2, 20, " ", ""))
            ' L1 is already on challan 1, so it is refused, and challan 2 keeps its empty lotno.
            Assert.Contains("already exist", CStr(CallFriend(f, "SaveLOT", 2, 20, "L1", "")))
            Assert.Equal("", Scalar("SELECT lotno FROM billmaster WHERE trnasid = 2"))
            ' An unused LOT returns an empty message and is written to the challan header, its
            ' challan line and its taka. Challan 2 has one row in each table, so the three-way
            ' CONCAT yields a single value.
            Assert.Equal("", CallFriend(f, "SaveLOT", 2, 20, "L2", ""))
            Assert.Equal("L2|L2|L2", Scalar("SELECT CONCAT(b.lotno, '|', t.lotno, '|', k.lotno) FROM billmaster b, btrans t, takas k WHERE b.trnasid = 2 AND t.billtransid = 2 AND k.billid = '2'"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Scanner_ListsAMillTakaOnceWithWhatIsStillPending()
        Dim f As New frmScanner(ScratchDb)
        Try
            ' T1 is the mill taka sent on challan 1, so the first scan adds it. Scanning it again
            ' is refused, and so is a uid that matches no taka.
            Assert.True(CBool(CallFriend(f, "ScanTaka", "T1")))
            Assert.False(CBool(CallFriend(f, "ScanTaka", "T1")))
            Assert.False(CBool(CallFriend(f, "ScanTaka", "NOPE")))
            Dim scanned As DataTable = CType(Member(f, "Scanned"), DataTable)
            Assert.Equal(1, scanned.Rows.Count)
            Assert.Equal("L1", scanned.Rows(0)("LOT"))
            ' Traced from the seed: the 50 metres sent on T1, less the 20 received back on the
            ' inward taka whose contakarow points at takarow 1, give 30.
            Assert.Equal(30.0, CDbl(scanned.Rows(0)("Pending")))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LoomsProduction_BooksAShiftOnTheBeamWithinItsBalance()
        ' Two looms with beams of 100 and 80 and nothing produced yet.
        Exec(_conn, "INSERT INTO machine_master (trnasid, machine_no, beam_no, beam_qty, prod_qty) VALUES ('1', 'L-01', 'B1', 100, 0), ('2', 'L-02', 'B2', 80, 0);")
        Dim f As New GARRETRA.Inventories.LoomsProduction(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
        Try
            f.ShowMeNow(0, 0, 0, 0)
            Assert.Equal(2, Rows(f, "grd_Looms").Rows.Count)
            ' Booking 60 on loom 1 in the DAY shift leaves 100 - 60 = 40 on the beam.
            Assert.Equal("", CallFriend(f, "SaveProduction", "1", "DAY", 60.0))
            ' A further 50 exceeds the 40 left, so it is refused and the stored row still shows 60
            ' produced, 40 balance, 60 total and the DAY shift.
            Assert.StartsWith("Production exceeds", CStr(CallFriend(f, "SaveProduction", "1", "NIGHT", 50.0)))
            Assert.Equal("60.000|40.000|60.000|DAY", Scalar("SELECT CONCAT(prod_qty, '|', balance_beam, '|', total_shift_prod, '|', shift_prod) FROM machine_master WHERE trnasid = '1'"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CuttingRegister_ListsTheMenusCardsOfTheYearAndOfTheReferredParty()
        ' Only cards 1 and 2 are company 1, menu 700 and dated inside 2024-2025. Card 3 is dated
        ' 2023, card 4 has menu 701 and card 5 is company 2, so including any of them would change
        ' the counts and totals checked below.
        Exec(_conn, "INSERT INTO cutting (trnasid, coid, menutype, vhno, dates, partyid, pcs, qty, net_income) VALUES " &
            "(1, 1, 700, 1, '2024-05-01', 30, 10, 100, 500), (2, 1, 700, 2, '2024-06-01', 31, 5, 50, 200), " &
            "(3, 1, 700, 3, '2023-05-01', 30, 7, 7, 7), (4, 1, 701, 1, '2024-05-01', 30, 7, 7, 7), (5, 2, 700, 1, '2024-05-01', 30, 7, 7, 7);")
        Dim all As New GARRETRA.Inventories.cutingrepoform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
        ' The same window with party 31 as its last constructor argument, expected to list only
        ' card 2.
        Dim party As New GARRETRA.Inventories.cutingrepoform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 31)
        Try
            all.ShowMeNow("CUTTING", 0, 700, "")
            party.ShowMeNow("CUTTING", 0, 700, "")
            Assert.Equal(2, Rows(all, "grd_Cards").Rows.Count)
            ' Pcs of the two listed cards: 10 + 5 = 15; the trailing space keeps a longer number
            ' such as 150 from matching.
            Assert.Contains("Pcs: 15 ", CType(Member(all, "lbl_Total"), Label).Text)
            Assert.Equal(1, Rows(party, "grd_Cards").Rows.Count)
        Finally
            all.Close()
            party.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TakaChallan_OpensTheSaleChallanAgainstTheReferenceBookOfTheMenu()
        Dim taka As New GARRETRA.Inventories.frmTkaChalan(Nothing, ScratchDb, 1, "2024-2025", 1, 0)
        taka.ShowMeNow("GREY CHALLAN", 30, 1101, "PARTY A", 1, 20)
        Try
            ' The challan window opened by ShowMeNow must take its reference account from the last
            ' argument, 20, and its menu type from the 1101 passed in.
            Assert.Equal(20, CInt(Member(taka.Challan, "REFERENCE_ACCOUNT")))
            Assert.Equal(1101, CInt(Member(taka.Challan, "_mnuType")))
        Finally
            ' Only the challan window is disposed here.
            taka.Challan.Dispose()
        End Try
    End Sub

End Class
