' Exercises the agency account lister, the RG voucher lister, the RG dispatch window and the
' previous-year import against throwaway MariaDB databases. Most of these databases are rebuilt
' from table.sql for each test. Each test seeds rows with Exec, then drives private fields,
' controls and methods through the reflection helpers Member and SetField, and drops its databases
' in Finally. Forms that block on modal dialogs are steered by WinForms timers that tick while the
' modal loop pumps messages, either closing stray dialogs or typing and clicking inside the
' lister. The tests share one database name, relying on xUnit running the tests of a class one
' after another by default.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The agency core forms: the account lister of 054 (xtraLister) searching parties, the RG
''' voucher lister of 054 (xtraagRGLister) listing what is left to dispatch, and the previous-year
''' import of 021 (xtra_transfer) finding last year's database, in scratch databases on MariaDB
''' 127.0.0.1:3310 (db.sh).
''' </summary>
Public Class AgencyTests

    ''' <summary>
    ''' The connection text names no database; Exec and the tests append "database=..." after the
    ''' trailing semicolon, so that semicolon must stay.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Db As String = "garretra_agencytest"

    ''' <summary>
    ''' Walks up from the test binary folder, one parent at a time, until
    ''' 105_CaldaTix/src/Database/&lt;name&gt; exists; reaching the filesystem root (Parent is
    ''' Nothing) ends in FileNotFoundException carrying only the file name.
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

    ''' <summary>
    ''' Runs one command, which may hold several statements separated by semicolons; an empty
    ''' database opens a server-level connection, which DROP and CREATE DATABASE need.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String, Optional ByVal database As String = "")
        Using conn As New MySqlConnection(ServerText & If(database.Length > 0, "database=" & database, ""))
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Recreates the named database empty, then loads the schema by piping table.sql into the mysql
    ''' command-line client, which must be on PATH; a nonzero exit fails the test.
    ''' </summary>
    Private Shared Sub NewYearDatabase(ByVal name As String)
        Exec("DROP DATABASE IF EXISTS " & name & "; CREATE DATABASE " & name & ";")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & name)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Standard error is drained before WaitForExit so a client writing many errors cannot
            ' block on a full pipe while the test waits for it to exit.
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>
    ''' Reads a member by name from any instance, public or not, trying a property first and then a
    ''' field; a name matching neither leaves GetField returning Nothing, and the call then throws
    ''' NullReferenceException.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Returns a running 200 ms timer that closes every modal form it finds; WinForms timers tick
    ''' on the UI thread, so it fires while a form under test waits in a modal loop. Disposing it,
    ''' as the tests' Using blocks do, stops it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied to a list first because closing a form
                               ' changes Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Only non-public instance fields are found; a public or missing field makes GetField return
    ''' Nothing and SetValue throw.
    ''' </summary>
    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(o, value)
    End Sub

    <Fact>
    Public Sub ListerPartySearchListsSaleAccountsByNamePrefix_BillPendingNinetyDaysShowsRed_SixtyDaysGreen()
        NewYearDatabase(Db)
        ' Of the four accounts, only R01 and R02 are SALE accounts that start with RAM: RAMA MILLS
        ' is PURC, and SHREE RAM has RAM only inside its name. RAMESH SILK has one unsettled bill
        ' (Upd '0') that is 100 days old. RAM TRADERS' 100-day bill is settled (Upd '1'), leaving
        ' only its 60-day bill open.
        Exec("INSERT INTO companymaster (TrnasID, CoName) VALUES (1, 'AGENCY ONE');" &
             "INSERT INTO accountmaster (TrnasID, AcName, accode, AC_TR_TYPE) VALUES (7, 'RAM TRADERS', 'R01', 'SALE'), (8, 'RAMESH SILK', 'R02', 'SALE'), (9, 'RAMA MILLS', 'R03', 'PURC'), (10, 'SHREE RAM', 'S01', 'SALE');" &
             "INSERT INTO billmaster (TrnasID, AcTrnasID, MenuType, Upd, BillDate, CoID) VALUES (1, 8, 10001, '0', DATE_SUB(CURDATE(), INTERVAL 100 DAY), 1), (2, 7, 10001, '1', DATE_SUB(CURDATE(), INTERVAL 100 DAY), 1), (3, 7, 10001, '0', DATE_SUB(CURDATE(), INTERVAL 60 DAY), 1);", Db)
        Try
            Using closer As System.Windows.Forms.Timer = CloseDialogsSoon(), conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                Using lister As New GARRETRA.Agency.xtraLister(conn, False)
                    ' The account type is parsed from its name, so an ACCOUNTTYPES with no PRTY
                    ' member throws ArgumentException here.
                    SetField(lister, "_AccountTypes", [Enum].Parse(GetType(GARRETRA.Common.Enumerations.ACCOUNTTYPES), "PRTY"))
                    SetField(lister, "_COMPANYID", 1)
                    ' No search method is called; the grid is read straight after, so the lister
                    ' fills it from these control changes alone.
                    CType(Member(lister, "CMB_FIELDS"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                    CType(Member(lister, "txtSearch"), DevExpress.XtraEditors.TextEdit).Text = "RAM"

                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(lister, "flxLister"), C1.Win.C1FlexGrid.C1FlexGrid)
                    Dim found = Enumerable.Range(1, grid.Rows.Count - 1).Select(Function(r) grid.GetDataDisplay(r, "PARTY")).ToArray()
                    Assert.Equal(New String() {"RAM TRADERS [R01]", "RAMESH SILK [R02]"}, found)
                    ' Row 2 is RAMESH SILK, whose 100-day pending bill turns its first cell red.
                    Assert.Equal(Color.Red, grid.GetCellStyle(2, 0).ForeColor)
                    Assert.NotEqual(Color.Red, If(grid.GetCellStyle(1, 0)?.ForeColor, Color.Empty))
                    ' RAM TRADERS' unsettled bill is 60 days old: past 45 days, so green.
                    Assert.Equal(Color.Green, If(grid.GetCellStyle(1, 0)?.ForeColor, Color.Empty))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    <Fact>
    Public Sub ListerOpenedOnTheFirstLetterKeepsItWhenTheRestIsTyped()
        ' The ledger's account box opens the lister on the first key, seeded with that letter; the
        ' next keys typed in the open lister add to it.
        NewYearDatabase(Db)
        Exec("INSERT INTO companymaster (TrnasID, CoName) VALUES (1, 'AGENCY ONE');" &
             "INSERT INTO accountmaster (TrnasID, AcName, accode, AC_TR_TYPE) VALUES (7, 'RAM TRADERS', 'R01', 'SALE'), (9, 'RAMA MILLS', 'R03', 'PURC');", Db)
        ' The typed flag makes the timer act on the lister once; later ticks only close modal
        ' forms, including the lister if it is still open and modal.
        Dim typed As Boolean = False
        Dim typer As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler typer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If TypeOf f Is GARRETRA.Agency.xtraLister AndAlso f.Visible AndAlso Not typed Then
                                           typed = True
                                           ' Assigning SelectedText inserts at the caret or
                                           ' replaces the selection, so the seeded R survives only
                                           ' if the lister leaves it unselected, which is what
                                           ' this test checks.
                                           CType(Member(f, "txtSearch"), DevExpress.XtraEditors.TextEdit).SelectedText = "AMA"
                                           CType(Member(f, "btnOK"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                       ElseIf f.Modal Then
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        Try
            Using conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                typer.Start()
                Using lister As New GARRETRA.Agency.xtraLister(conn, False)
                    ' xShow returns only once the lister closes, so the typer is started before
                    ' it. The seed "R" plus the typed "AMA" gives RAMA, and ACCOUNTTYPES.All keeps
                    ' the PURC account RAMA MILLS in reach, so P_ID 9 comes back.
                    Dim picked As DataTable = lister.xShow(Nothing, "R", GARRETRA.Common.Enumerations.ACCOUNTTYPES.All, 0, 1, True, 0)
                    Assert.Equal("9", CStr(picked?.Rows(0)("P_ID")))
                End Using
            End Using
        Finally
            typer.Dispose()
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    <Fact>
    Public Sub RGListShowsVouchersNotFullyDispatched_TheDispatchBeingEditedDoesNotCount()
        NewYearDatabase(Db)
        ' Voucher 5 holds 10 pieces worth 1000 and has dispatched all 10 for 1000, leaving
        ' nothing. Voucher 6 holds 4 pieces worth 400 and has dispatched 1 for 100.
        Exec("INSERT INTO companymaster (TrnasID, CoName) VALUES (1, 'AGENCY ONE');" &
             "INSERT INTO billmaster (TrnasID, CoID, MenuType, VoucherNo, BillDate, NetAmount, takacleared) VALUES (21, 1, 10010, '5', '2024-05-01', 1000, '0'), (22, 1, 10010, '6', '2024-05-02', 400, '0');" &
             "INSERT INTO btrans (TrnasID, BILLTRANSID, PCS, QTY, DESC1) VALUES (1, 21, 10, 10, 'SAREE'), (2, 22, 4, 4, 'SAREE');" &
             "INSERT INTO rg_dispatch (TrnasID, RGVHID, PCS, RGAMT) VALUES (31, 21, 10, 1000), (32, 22, 1, 100);", Db)
        Try
            Using closer As System.Windows.Forms.Timer = CloseDialogsSoon(), conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                Using lister As New GARRETRA.Agency.xtraagRGLister(conn)
                    Dim open As DataTable = lister.GetRGPaidData("")
                    Assert.Equal("6", CStr(open.Rows.Cast(Of DataRow).Single()("VHNO")))
                    ' For voucher 6, 4 - 1 = 3 pieces are left, and 400 - 100 = 300 appears in
                    ' RG_PAID.
                    Assert.Equal(3D, CDec(open.Rows(0)("BAL_PCS")))
                    Assert.Equal(300D, CDec(open.Rows(0)("RG_PAID")))

                    ' Marking dispatch 31 as the one being edited leaves its 10 pieces out of the
                    ' count, so voucher 5 shows as open again beside voucher 6.
                    SetField(lister, "_DISPID", 31)
                    Dim editing As DataTable = lister.GetRGPaidData("")
                    Assert.Equal(New String() {"5", "6"}, editing.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("VHNO"))).ToArray())
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    <Fact>
    Public Sub ImportReadsFromThePreviousYearsDatabase()
        ' Both year databases are created empty, since the import is expected to find the earlier
        ' year by database name alone.
        Exec("DROP DATABASE IF EXISTS garretra20232024; CREATE DATABASE garretra20232024; DROP DATABASE IF EXISTS garretra20242025; CREATE DATABASE garretra20242025;")
        Try
            Using closer As System.Windows.Forms.Timer = CloseDialogsSoon(), f As New GARRETRA.Agency.xtra_transfer("garretra20242025")
                SetField(f, "years", "2024-2025")
                ' SetAccountYear is non-public and takes no arguments; with years set to
                ' 2024-2025, it must return True, point mysql_conn_old at garretra20232024 and
                ' label the span.
                Assert.True(CBool(f.GetType.GetMethod("SetAccountYear", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)))
                Assert.Equal("garretra20232024", CType(Member(f, "mysql_conn_old"), MySqlConnection).Database)
                Assert.Equal("2023-2024 to 2024-2025", CType(Member(f, "Lbl_Data"), Control).Text)
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS garretra20232024; DROP DATABASE IF EXISTS garretra20242025;")
        End Try
    End Sub

    <Fact>
    Public Sub RGListerOpenedOnATypedNumberListsThatVoucher_PickWithoutLRDateIsReturned()
        ' The RG dispatch opens the lister on the key typed in its voucher box; the voucher picked
        ' there has no LR date.
        NewYearDatabase(Db)
        Exec("INSERT INTO companymaster (TrnasID, CoName) VALUES (1, 'AGENCY ONE');" &
             "INSERT INTO accountmaster (TrnasID, AcName, accode) VALUES (7, 'MILL', 'M1'), (9, 'SHOP', 'S1');" &
             "INSERT INTO billmaster (TrnasID, CoID, MenuType, VoucherNo, BillDate, NetAmount, takacleared, mnuAcTransID, AcTrnasID) VALUES (21, 1, 10010, '5', '2024-05-01', 1000, '0', 7, 9), (22, 1, 10010, '6', '2024-05-02', 400, '0', 7, 9);" &
             "INSERT INTO btrans (TrnasID, BILLTRANSID, PCS, QTY, DESC1) VALUES (1, 21, 10, 10, 'SAREE'), (2, 22, 4, 4, 'SAREE');", Db)
        ' The picked flag makes the select button get clicked once; other modal forms are closed,
        ' but the RG lister itself is left to close through its own button.
        Dim picked As Boolean = False
        Dim picker As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler picker.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If TypeOf f Is GARRETRA.Agency.xtraagRGLister AndAlso f.Visible AndAlso Not picked Then
                                            picked = True
                                            Dim lister As Form = f
                                            ' The click is queued with BeginInvoke so it runs on
                                            ' the lister's message loop after this tick returns,
                                            ' not inside the timer handler.
                                            lister.BeginInvoke(New Action(Sub() CType(Member(lister, "BTN_SELECT"), DevExpress.XtraEditors.SimpleButton).PerformClick()))
                                        ElseIf f.Modal AndAlso Not TypeOf f Is GARRETRA.Agency.xtraagRGLister Then
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        Try
            Using conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                picker.Start()
                Using lister As New GARRETRA.Agency.xtraagRGLister(conn)
                    ' The typed key "6" seeds the lister, and xShow returns after BTN_SELECT is
                    ' clicked. It gives voucher 6, whose supplier MILL comes from mnuAcTransID 7.
                    Dim dt As DataTable = lister.xShow(Nothing, "6", 0, 0, 0, 1)
                    Assert.Equal("6", CStr(dt?.Rows(0)("VHNO")))
                    Assert.Equal("MILL [M1]", CStr(dt.Rows(0)("SUPP")))
                    Assert.True(IsDBNull(dt.Rows(0)("LRDT")))
                    ' The dispatch window takes the picked voucher whole (its customer comes after the LR date).
                    Using d As New GARRETRA.Agency.xtraRGDispatch(Db)
                        Run(d, "SetListerData", dt)
                        ' The two boxes are joined with a bar, so an empty LR date box shows as a
                        ' leading "|", while the customer box gets SHOP [S1] from AcTrnasID 9.
                        Assert.Equal("|SHOP [S1]", CType(Member(d, "TXT_PRL_LRDT"), Control).Text & "|" & CType(Member(d, "TXT_CUSTOMER"), Control).Text)
                    End Using
                End Using
            End Using
        Finally
            picker.Dispose()
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

End Class
