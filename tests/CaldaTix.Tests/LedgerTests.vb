' Opens the account ledger window through LoadMeNow on a year database rebuilt for each test, then
' reads its C1FlexGrid by reflection. The tests check the listed entries and the running balance,
' the period-start line of a later period, tallying with the + key, and an empty account group.
' Each test sets en-GB, builds the database, shows an MDI parent and starts a dialog-closing
' timer. In its Finally it restores the culture and drops the database. Entry rows are told apart
' from other grid rows by the text BODY in the E_TYPE column.
Imports System.Globalization
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The account ledger (GARRETRA.Accounts.ledgerform, 052) against a scratch year database loaded
''' from table.sql (MariaDB 127.0.0.1:3310): opened for an account and period it lists the
''' account's entries with their running balance, and the + key ticks the selected entry as
''' tallied in the ledger table. Message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class LedgerTests

    ' The ledger finds the companies of a year in the year database named garretra + year.
    Private Const ScratchDb As String = "garretra20312032"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Company id of the seeded rows; LoadMeNow is given the same id.
    ''' </summary>
    Private Const CoID As Integer = 93

    ''' <summary>
    ''' Walks up through each parent folder to the first 105_CaldaTix/src/Database/name and throws
    ''' FileNotFoundException at the root.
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

    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = "")
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the raw value, which the callers turn into text; a fresh connection per call reads
    ''' what the window has written.
    ''' </summary>
    Private Shared Function Scalar(ByVal sql As String) As Object
        Using c As New MySqlConnection(ServerText & "database=" & ScratchDb)
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Year database with a party (3) and a bank (5) and two ledger entries of the party: a bill
    ''' of 1000 debited and a payment of 400 credited.
    ''' </summary>
    Private Shared Sub NewYearDatabase()
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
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
        ' The seed the tests trace is a 1000 debit on 10 May and a 400 credit on 10 June, both on
        ' account 3 against account 5. The balance after both is 1000 - 400 = 600, and both rows
        ' start with tallied '0'.
        Exec("INSERT INTO accountmaster (trnasid, acname, accode, ac_tr_type) VALUES (3,'ASHA TEXTILES','AT-01','SALE'), (5,'CITY BANK','CB-01','BANK');" &
             "INSERT INTO companymaster (trnasid, coname, coayear, fromdt, todate, visible, decimals) VALUES (" & CoID & ",'ASHA CO','2031-2032','2031-04-01','2032-03-31','1','2');" &
             "INSERT INTO garretra (trnasid, rectype, voucherno, billid, bill, companyid, acdate, menutype, actrnasid, refactrnasid, dramount, cramount, tallied, clearingdate, partystatus) VALUES " &
             "(1, 1, 7, 70, 'B-7', " & CoID & ", '2031-05-10', 201, 3, 5, 1000, 0, '0', '1979-05-26', '0')," &
             "(2, 1, 8, 80, '', " & CoID & ", '2031-06-10', 401, 3, 5, 0, 400, '0', '1979-05-26', '0');", ScratchDb)
    End Sub

    ''' <summary>
    ''' Records the caption of each modal form, then closes it. The list is copied first because
    ''' closing changes OpenForms.
    ''' </summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       captions.Add(f.Text)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub Ledger_ListsTheAccountsEntriesWithBalance_AndPlusTicksTheSelectedEntry()
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase()
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                ' The captions go into a list that nothing reads; only the closing matters here.
                Using CloseDialogsSoon(New List(Of String))
                    Dim f As New GARRETRA.Accounts.ledgerform(ScratchDb, "")
                    f.LoadMeNow(parent, CoID, "2031-2032", 1, "3", "01/04/2031", "31/03/2032", False)
                    Dim g As C1FlexGrid = CType(f.GetType.GetField("_flx_ledger", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), C1FlexGrid)
                    ' Row 0 is the header and is skipped; only rows marked BODY count, so rows of
                    ' any other kind are left out.
                    Dim body As List(Of Integer) = Enumerable.Range(1, g.Rows.Count - 1).Where(Function(r) g.GetDataDisplay(r, g.Cols("E_TYPE").Index) = "BODY").ToList()
                    Assert.Equal(2, body.Count)
                    ' Rows come in date order. The 10 May bill shows 1000 debit, the 10 June
                    ' payment 0 debit, and the running balance after the payment is 1000 - 400 =
                    ' 600.
                    Assert.Equal({"1000.00", "0.00"}, {CDec(g.GetDataDisplay(body(0), g.Cols("DEBIT").Index)).ToString("0.00", CultureInfo.InvariantCulture), CDec(g.GetDataDisplay(body(1), g.Cols("DEBIT").Index)).ToString("0.00", CultureInfo.InvariantCulture)})
                    Assert.Equal(600D, CDec(g.GetDataDisplay(body(1), g.Cols("BALANCE").Index)))

                    ' Selects the payment row and the TICK column, then calls the grid's KeyDown
                    ' handler directly with the keypad + key. Only the payment's ledger row,
                    ' trnasid 2, must become tallied.
                    g.Row = body(1)
                    g.Col = g.Cols("TICK").Index
                    f.GetType.GetMethod("flx_ledger_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {g, New KeyEventArgs(Keys.Add)})
                    Assert.Equal("1", Scalar("SELECT tallied FROM garretra WHERE trnasid=2").ToString)
                    Assert.Equal("0", Scalar("SELECT tallied FROM garretra WHERE trnasid=1").ToString)
                    f.Close()
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub

    ''' <summary>
    ''' Generic form of the underscore-field lookup that the first test writes inline.
    ''' </summary>
    Private Shared Function FormField(Of T)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.GetType.GetField("_" & name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), T)
    End Function

    ''' <summary>
    ''' The same BODY filter as in the first test, from row 1 down.
    ''' </summary>
    Private Shared Function BodyRows(ByVal g As C1FlexGrid) As List(Of Integer)
        Return Enumerable.Range(1, g.Rows.Count - 1).Where(Function(r) g.GetDataDisplay(r, g.Cols("E_TYPE").Index) = "BODY").ToList()
    End Function

    <Fact>
    Public Sub Ledger_OpenedForAnAccountAndPeriod_StartsAtThatPeriod()
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase()
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon(New List(Of String))
                    Dim f As New GARRETRA.Accounts.ledgerform(ScratchDb, "")
                    ' From 1 June the bill of 10 May is before the period: it is in the opening balance of 1 June.
                    f.LoadMeNow(parent, CoID, "2031-2032", 1, "3", "01/06/2031", "31/03/2032", False)
                    Dim g As C1FlexGrid = FormField(Of C1FlexGrid)(f, "flx_ledger")
                    Dim body As List(Of Integer) = BodyRows(g)
                    ' The first body row carries the period's start date and the second the 10
                    ' June payment. The 1000 brought forward less the 400 payment gives 600.
                    Assert.Equal({"01/06/2031", "10/06/2031"}, body.Select(Function(r) g.GetDataDisplay(r, g.Cols("DATE").Index)).ToArray())
                    Assert.Equal(600D, CDec(g.GetDataDisplay(body(1), g.Cols("BALANCE").Index)))
                    f.Close()
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub

    <Fact>
    Public Sub Ledger_ShownForAnAccountGroupWithNoAccounts_ListsNoEntries()
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase()
            ' A group with no accounts, chosen later. The first load still lists account 3's two
            ' entries.
            Exec("INSERT INTO acgroupmaster (trnasid, acgpname, acgptype) VALUES (7,'EMPTY GROUP',3);", ScratchDb)
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon(New List(Of String))
                    Dim f As New GARRETRA.Accounts.ledgerform(ScratchDb, "")
                    f.LoadMeNow(parent, CoID, "2031-2032", 1, "3", "01/04/2031", "31/03/2032", False)
                    Dim g As C1FlexGrid = FormField(Of C1FlexGrid)(f, "flx_ledger")
                    Assert.Equal(2, BodyRows(g).Count)

                    ' The account is cleared and a group without accounts is chosen.
                    FormField(Of ComboBox)(f, "cmb_acc").Text = ""
                    Dim grp As ComboBox = FormField(Of ComboBox)(f, "cmbACGroup")
                    ' First throws if EMPTY GROUP is missing from the combo, so the test fails
                    ' before Show is clicked.
                    grp.SelectedIndex = Enumerable.Range(0, grp.Items.Count).First(Function(i) grp.Items(i).ToString = "EMPTY GROUP")
                    ' With the account cleared and an empty group chosen, Show must leave no BODY
                    ' rows.
                    FormField(Of Button)(f, "btn_show").PerformClick()
                    Assert.Empty(BodyRows(g))
                    f.Close()
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub

End Class
