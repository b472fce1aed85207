' Runs stored procedures of table.sql through the Fetch class against a fresh scratch database and
' checks the rows they leave behind. Each test calls NewYearDatabase, which recreates the database
' and loads the script through the mysql client. Each test also starts a timer that closes modal
' dialogs, so a reported failure returns instead of waiting, and its Finally drops the database
' again. All tests share one database name, which is why the class sits in a collection that runs
' apart from others.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' The stored procedures of table.sql under the program's own callers in
''' RaldaDor.Services.Fetch, against a scratch year database loaded from table.sql the way
''' table.bat loads it. Needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class ProceduresTests

    ''' <summary>
    ''' One fixed name is shared by every test, so the tests must not run at the same time.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_proctest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    Private Shared Function DatabaseFile(ByVal name As String) As String
        ' Walks up from the test's output folder until a folder holds the file under
        ' 105_CaldaTix/src/Database. Reaching the root without finding it throws
        ' FileNotFoundException naming the file.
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

    Private Shared Function Table(ByVal conn As MySqlConnection, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, conn)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' The drop and create run on a connection without a database, since the scratch
            ' database may not exist yet.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Standard error is drained before WaitForExit, so a full pipe cannot block the
            ' client. A non-zero exit fails the test with that text.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' The returned connection is open and owned by the caller. The caller's Finally drops the
        ' database through it before its Using disposes it.
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    ''' <summary>Fetch reports a failing procedure in a modal box: closed here so a failure fails the test.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        ' A System.Windows.Forms.Timer ticks on the message loop, which a modal dialog keeps
        ' pumping, so the handler gets to run while the box is open.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' OpenForms is copied with ToList because closing a form changes
                               ' the collection being enumerated.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub LedgerPairIsPostedByInsertGarretraAndTalliedTogether()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim f As New Fetch(ScratchDb)
                ' Party 7 is debited 1234.5 against account 3 (sales, menu 201), voucher 12 of bill 40.
                Assert.True(f.SaveGARRETRATransaction(12, 40, "B-12", 7, 3, 1, 201, New Date(2024, 5, 6), 1234.5, 30, "", New Date(2024, 5, 6),
                                                      0, 0, 0, "SALE", "0", 1, "0", New Date(2024, 5, 6), "0", 0, 0, 0, 0, 0, "2024", True, conn))
                Dim rows As DataTable = Table(conn, "SELECT TrnasID, RecType, AcTrnasID, RefAcTrnasID, DrAmount, CrAmount, VoucherNo, BillID, AcDate, Tallied FROM garretra ORDER BY TrnasID")
                Assert.Equal(2, rows.Rows.Count)
                ' Row 1 is the account's side (credit), row 2 the party's (debit).
                Assert.Equal(3, CInt(rows.Rows(0)("AcTrnasID")))
                Assert.Equal(7, CInt(rows.Rows(0)("RefAcTrnasID")))
                ' The account side is credited the full 1234.5 while the party side is debited the
                ' same amount, so the pair balances.
                Assert.Equal(1234.5D, CDec(rows.Rows(0)("CrAmount")))
                Assert.Equal(0D, CDec(rows.Rows(0)("DrAmount")))
                Assert.Equal(7, CInt(rows.Rows(1)("AcTrnasID")))
                Assert.Equal(1234.5D, CDec(rows.Rows(1)("DrAmount")))
                Assert.Equal("12", rows.Rows(1)("VoucherNo").ToString)
                Assert.Equal(40, CInt(rows.Rows(1)("BillID")))
                Assert.Equal(New Date(2024, 5, 6), CDate(rows.Rows(1)("AcDate")))
                Dim first As Integer = CInt(rows.Rows(0)("TrnasID"))
                ' The pair takes consecutive ids. Only the first id is passed to the tally call
                ' below, yet both rows are checked afterwards.
                Assert.Equal(first + 1, CInt(rows.Rows(1)("TrnasID")))

                ' RecType 1: Update_Tallied_in_GARRETRA marks the row and the one above it.
                Assert.True(f.Update_Tallied_Into_GARRETRA(first, True, 1))
                Dim tallied As DataTable = Table(conn, "SELECT Tallied FROM garretra ORDER BY TrnasID")
                Assert.Equal("1", tallied.Rows(0)(0).ToString)
                Assert.Equal("1", tallied.Rows(1)(0).ToString)
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LedgerKeyIsInsertedOnceThenUpdated()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim f As New Fetch(ScratchDb)
                Assert.True(f.ManageLedgerUniqKeys("K-1", "SER9", New Date(2024, 4, 1), 2024, conn))
                ' The same key again goes through Update_opbaltmp, not a second Insert_opbaltmp.
                Assert.True(f.ManageLedgerUniqKeys("K-1", "SER9", New Date(2024, 9, 30), 2024, conn))
                ' A single row for the key proves the second call updated it instead of inserting
                ' a new one. Its fromdt now holds the second call's date.
                Dim rows As DataTable = Table(conn, "SELECT drvserial, fromdt, startyear FROM opbaltmp WHERE ldgrUniqid='K-1'")
                Assert.Equal(1, rows.Rows.Count)
                Assert.Equal("SER9", rows.Rows(0)("drvserial").ToString)
                Assert.Equal(New Date(2024, 9, 30), CDate(rows.Rows(0)("fromdt")))
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RemovingAReportTemplateDeletesItsColumnsToo()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Exec(conn, "INSERT INTO repdesgnr_master (TrnasID, TemplName) VALUES (5, 'LEDGER A'), (6, 'LEDGER B');" &
                           "INSERT INTO repdesgnr_child (MasterTrnasID, ColHead) VALUES (5, 'DATE'), (5, 'AMOUNT'), (6, 'DATE');")
                Assert.True(New Fetch(ScratchDb).RemoveReportTemplate(5))
                ' GROUP_CONCAT folds the remaining ids into one text. A result of 6 alone means
                ' template 5 is gone and template 6 is untouched.
                Assert.Equal("6", Table(conn, "SELECT GROUP_CONCAT(TrnasID) FROM repdesgnr_master").Rows(0)(0).ToString)
                ' Template 5's two columns went with it, while the one column of template 6
                ' remains.
                Assert.Equal("6", Table(conn, "SELECT GROUP_CONCAT(MasterTrnasID) FROM repdesgnr_child").Rows(0)(0).ToString)
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub BrokerOfABillWithoutConnectionGivesTheSevenFieldsEvenWithNoBroker()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Exec(conn, "INSERT INTO accountmaster (TrnasID, AcName, AcFlatNo) VALUES (9, 'BROKER NINE', 'A-1');" &
                           "INSERT INTO billmaster (TrnasID, BrokerCode) VALUES (40, 0), (41, 9);")
                Dim f As New Fetch(ScratchDb)
                ' The result has seven fields joined by semicolons: the bill id, then six broker
                ' fields. BrokerCode 0 matches no account, so all six broker fields are blank.
                Assert.Equal("40;;;;;;", f.GetBrokerOfABill(40))
                ' Broker 9 fills the name and the flat number. The other four fields stay blank
                ' because the account row sets nothing more.
                Assert.Equal("41;BROKER NINE;A-1;;;;", f.GetBrokerOfABill(41))
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StatementOfAccountsRunsAndCarriesARunningBalance()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' Two credits of 100 and 50 to party 7, and one of 30 to party 8.
                Exec(conn, "INSERT INTO accountmaster (TrnasID, AcName) VALUES (3, 'SALES'), (7, 'PARTY SEVEN'), (8, 'PARTY EIGHT');" &
                           "INSERT INTO garretra (TrnasID, AcTrnasID, RefAcTrnasID, CrAmount, DrAmount, BillID, AcDate, CompanyID) VALUES " &
                           "(1, 3, 7, 100, 0, 1, '2024-05-01', 1), (2, 3, 8, 30, 0, 2, '2024-05-02', 1), (3, 3, 7, 50, 0, 3, '2024-05-03', 1);")
                ' Report type 4025 runs the statement over the year range passed in.
                Dim dt As DataTable = New Fetch(ScratchDb).GetReportTypeSchema(4025, conn, "", "2024-04-01", "2025-03-31")
                ' Party 7's rows are picked by AC_Code and put in TrnasID order, the order the
                ' balance runs in: 100, then 100 + 50 = 150. Party 8's 30 does not enter that
                ' balance.
                Dim seven = dt.Rows.Cast(Of DataRow).Where(Function(r) CInt(r("AC_Code")) = 7).OrderBy(Function(r) CInt(r("TrnasID"))).ToList()
                Assert.Equal(2, seven.Count)
                Assert.Equal(100D, CDec(seven(0)("balance")))
                Assert.Equal(150D, CDec(seven(1)("balance")))
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

End Class

''' <summary>
''' Disabling parallelization keeps this collection from running beside others, so no other test
''' touches the fixed scratch database name at the same time.
''' </summary>
<CollectionDefinition("ProcedureScratchDb", DisableParallelization:=True)>
Public Class ProcedureScratchDbCollection
End Class
