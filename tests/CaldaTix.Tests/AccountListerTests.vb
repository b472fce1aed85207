' The constructor drops and recreates the scratch database and loads table.sql through the mysql
' client. It replaces companies, accounts, menus and bills with a small fixed set, opens one
' connection for the lister and starts a timer that closes modal windows. Dispose undoes all
' three. xUnit builds a new instance for each test, so every test starts from the same rows. Pick
' wraps LoadLister with fixed arguments; the key-press test and the bill test call LoadLister
' directly.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit
Imports accountLister

''' <summary>
''' The account and bill lister (accountLister.listerfrm) against a scratch year database loaded
''' from table.sql. Each call here types a text that leaves one row, which the lister takes without
''' opening its window; should a filter let more rows through, the window opens and is closed by a
''' timer, and the empty result fails the test.
''' </summary>
Public Class AccountListerTests
    Implements IDisposable

    Private Const ScratchDb As String = "libs_lister_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' The single open connection is handed to every LoadLister call and stays open until Dispose
    ''' drops the database.
    ''' </summary>
    Private ReadOnly _conn As MySqlConnection
    Private ReadOnly _closer As Timer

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
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' Seed: ALPHA accounts of types sale, purc and brkr in company 1, one sale account in
        ' standalone company 3, and one in company 2, whose accounts company 1 shares. There are
        ' also two BETA accounts with no type. Bills S1 to S3 are menu 100 sales of account 1 in
        ' company 1 with net/received 100/0, 100/100 and 250/50. SP1 is menu 200, S5 belongs to
        ' account 5 and S6 to company 3.
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        ' Company 1 shares its accounts with its master company 2; company 3 stands alone.
        Exec(_conn, "DELETE FROM companymaster; DELETE FROM accountmaster; DELETE FROM billmaster; DELETE FROM menumaster;" &
            "INSERT INTO companymaster (trnasid, mastercoid) VALUES (1, 2), (2, 0), (3, 0);" &
            "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES " &
            "(1, 'ALPHA SALES', 'A1', 1, 'sale'), (2, 'ALPHA PURCHASE', 'A2', 1, 'purc'), (3, 'ALPHA BROKER', 'A3', 1, 'brkr')," &
            "(4, 'ALPHA OTHERCO', 'A4', 3, 'sale'), (5, 'ALPHA MASTERCO', 'A5', 2, 'sale'), (6, 'BETA', 'B1', 1, ''), (7, 'BETA TRADERS', 'B2', 1, '');" &
            "INSERT INTO menumaster (trnasid, menutype, trans_type) VALUES (1, 100, 'OUTWARD'), (2, 200, 'INWARD');" &
            "INSERT INTO billmaster (trnasid, bill, billdate, voucherno, coid, actrnasid, menutype, eptid, netamount, act_recamt, recpayamount) VALUES " &
            "(11, 'S1', '2024-04-01', 1, 1, 1, 100, 7, 100, 100, 0), (12, 'S2', '2024-04-02', 2, 1, 1, 100, 7, 100, 100, 100)," &
            "(13, 'S3', '2024-04-05', 3, 1, 1, 100, 7, 250, 250, 50), (14, 'SP1', '2024-04-06', 4, 1, 1, 200, 7, 80, 80, 0)," &
            "(15, 'S5', '2024-04-07', 5, 1, 5, 100, 7, 90, 90, 0), (16, 'S6', '2024-04-08', 6, 3, 1, 100, 7, 90, 90, 0);")
        ' At 300 ms the timer closes any lister window that opens, and the empty result then fails
        ' the test's row access.
        _closer = New Timer With {.Interval = 300}
        AddHandler _closer.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If f.Modal Then f.Close()
                                     Next
                                 End Sub
        _closer.Start()
    End Sub

    ''' <summary>
    ''' The timer is disposed first so no Tick runs while the database is dropped and the connection
    ''' closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _closer.Dispose()
        Exec(_conn, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        _conn.Dispose()
    End Sub

    ''' <summary>
    ''' skipID is an account id to leave out, as the "5" call shows, and brokerOnly narrows the
    ''' Accounts list to brokers. All other arguments are fixed.
    ''' </summary>
    Private Function Pick(ByVal lister As listerfrm.ListerEnum, ByVal text As String, ByVal companyID As Integer, Optional ByVal skipID As String = "", Optional ByVal brokerOnly As Boolean = False) As DataTable
        Using f As New listerfrm
            Return f.LoadLister(Nothing, lister, text, "0", companyID, _conn, 0, skipID, listerfrm.BillEnum.NONE, "", listerfrm.BillStatEnum.All, False, False, "", brokerOnly, True, False)
        End Using
    End Function

    <Fact>
    Public Sub LoadLister_ListsOnlyTheAccountTypeThatTheListNames()
        ' "alpha" matches five accounts, but the broker list keeps only 3 and the supplier list
        ' only 2. The Accounts list with brokerOnly True also gives 3.
        Assert.Equal(3, CInt(Pick(listerfrm.ListerEnum.Broker, "alpha", 1).Rows(0)("TrnasID")))
        Assert.Equal(2, CInt(Pick(listerfrm.ListerEnum.supplierlist, "alpha", 1).Rows(0)("TrnasID")))
        Assert.Equal(3, CInt(Pick(listerfrm.ListerEnum.Accounts, "alpha", 1, "", True).Rows(0)("TrnasID")))
    End Sub

    <Fact>
    Public Sub LoadLister_ListsTheCompanyGroupsAccountsLeavingOutTheOtherBoxsAccount()
        ' Sale accounts matching ALPHA are 1, 4 and 5. Skipping 5 and leaving out company 3's
        ' account 4 leaves ALPHA SALES.
        Dim row As DataRow = Pick(listerfrm.ListerEnum.CUSTOMER, "ALPHA", 1, "5").Rows(0)
        Assert.Equal(1, CInt(row("TrnasID")))
        Assert.Equal("ALPHA SALES", row("Account"))
        ' "ALPHA M" reaches account 5 of master company 2. "ALPHA O" matches only account 4 of
        ' standalone company 3, which company 1 does not see, so no rows.
        Assert.Equal(5, CInt(Pick(listerfrm.ListerEnum.Normal, "ALPHA M", 1).Rows(0)("TrnasID")))
        Assert.Equal(0, Pick(listerfrm.ListerEnum.Normal, "ALPHA O", 1).Rows.Count)
    End Sub

    <Fact>
    Public Sub LoadLister_TakesTheAccountThatTheTextNamesExactly()
        ' "beta" prefixes both BETA and BETA TRADERS, yet the account whose name equals the text,
        ' 6, is taken without the window, whatever the case.
        Assert.Equal(6, CInt(Pick(listerfrm.ListerEnum.Normal, "beta", 1).Rows(0)("TrnasID")))
    End Sub

    ''' <summary>Two accounts start with B: Down from the search box goes to the second, Enter takes it.</summary>
    <Fact>
    Public Sub LoadLister_DownThenEnterTakesTheSecondRow()
        ' The shared closer is stopped so the lister window stays open for the key presses.
        _closer.Stop()
        Using f As New listerfrm, presser As New Timer With {.Interval = 300}
            Dim ticks As Integer = 0
            AddHandler presser.Tick, Sub()
                                      ' Ticks do nothing until the window shows. A second visible
                                      ' tick closes it, so the test cannot hang if the keys did
                                      ' not end it.
                                      If Not f.Visible Then Return
                                      ticks += 1
                                      If ticks > 1 Then f.Close() : Return
                                      For Each k As Keys In {Keys.Down, Keys.Enter}
                                          ' OnKeyDown is protected, so it is invoked on the form
                                          ' through reflection: Down moves to the second row, then
                                          ' Enter takes it.
                                          GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {New KeyEventArgs(k)})
                                      Next
                                  End Sub
            presser.Start()
            ' "B" leaves two rows, BETA and BETA TRADERS, so the window opens. The result is the
            ' second row.
            Dim t As DataTable = f.LoadLister(Nothing, listerfrm.ListerEnum.Normal, "B", "0", 1, _conn)
            Assert.Equal("BETA TRADERS", t.Rows(0)("Account"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadLister_ListsThePartysUnpaidSaleBillsLeavingOutTheBillsAlreadyEntered()
        Using f As New listerfrm
            ' Worked example: account 1's menu 100 bills in company 1 are S1, S2 and S3. Pending
            ' drops S2, which is fully received at 100 of 100. The quoted list "'S1'" drops S1,
            ' leaving S3 with 250 less 50.
            Dim t As DataTable = f.LoadLister(Nothing, listerfrm.ListerEnum.Customer, "S", "0.00", 1, _conn, 1, "", listerfrm.BillEnum.CustBill, "'S1'", listerfrm.BillStatEnum.Pending)
            Assert.Equal(1, t.Rows.Count)
            Dim row As DataRow = t.Rows(0)
            Assert.Equal("S3", row("Bill"))
            Assert.Equal(13, CInt(row("billid")))
            Assert.Equal("3", row("Voucher").ToString)
            Assert.Equal(100, CInt(row("MenuType")))
            Assert.Equal("ALPHA SALES", row("account"))
            Assert.Equal(1, CInt(row("trnasid")))
            ' dates comes back as text and is parsed under the test's current culture to 5 April
            ' 2024.
            Assert.Equal(New Date(2024, 4, 5), Date.Parse(CStr(row("dates"))))
        End Using
    End Sub

End Class
