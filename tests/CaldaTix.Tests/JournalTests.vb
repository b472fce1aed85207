' Drives the journal voucher window through its own controls on a freshly loaded year database and
' reads the results back with SQL. InYear owns the sequence: switch to en-GB, rebuild the
' database, show an MDI parent, start the dialog-closing timer and run the check. Afterwards it
' disposes the timer and parent, restores the culture and drops the database, even if the check
' fails. The timer and the check share one captions list, so a test can count the modal forms that
' appeared. Controls are reached through the window's private fields whose names carry a leading
' underscore.
Imports System.Globalization
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The journal voucher screen (GARRETRA.Transactions.formOJournal, 100) against a scratch year
''' database loaded from table.sql (MariaDB 127.0.0.1:3310): a voucher saved through the form's
''' own Save is posted to the ledger (garretra) with debit equal to credit, and opens again from
''' its number. Message boxes are closed by a timer and their captions kept.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class JournalTests

    Private Const ScratchDb As String = "garretra_journaltest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Company id written to companymaster and expected on every journal and ledger row.
    ''' </summary>
    Private Const CoID As Integer = 91

    ''' <summary>
    ''' Walks up from the test binary's folder through each parent to the first
    ''' 105_CaldaTix/src/Database/name; it throws FileNotFoundException at the root.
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
        ' A fresh connection per call. Without db the statement runs at server level, as the drop
        ' and create need.
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Rows(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        ' The adapter opens and closes its own connection from this string, so each query reads
        ' what the window has written by then.
        Using da As New MySqlDataAdapter(sql, ServerText & "database=" & ScratchDb)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Year database with two accounts (3 party, 9 sales) and the company's period
    ''' 01/04/2026 to 31/03/2027.</summary>
    Private Shared Sub NewYearDatabase()
        ' Both statements go in one command, so any leftover database from an aborted run is
        ' removed first.
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing standard input ends the script. Standard error is then drained before
            ' waiting so a full pipe cannot stall the client.
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' Accounts 3 and 9 are the ids the tests put in the account boxes' Tag, and the company
        ' row gives CoID a period that contains 15/05/2026.
        Exec("INSERT INTO accountmaster (trnasid, acname, accode) VALUES (3,'ASHA TEXTILES','AT-01'), (9,'SALES A/C','SL-01');" &
             "INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (" & CoID & ",'ASHA CO','2026-04-01','2027-03-31');", ScratchDb)
    End Sub

    ''' <summary>
    ''' Records each modal form's caption before closing it; the caller's Using disposes the
    ''' returned timer.
    ''' </summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' OpenForms is copied first because closing a form removes it from
                               ' the collection.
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

    Private Shared Function Field(ByVal f As Form, ByVal name As String) As Control
        ' Looks only at private instance fields; a name without such a field makes GetField return
        ' Nothing, and the call fails.
        Return CType(f.GetType.GetField("_" & name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
    End Function

    ''' <summary>Runs the check in en-GB (the program's dd/MM/yyyy culture) on a fresh year database.</summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form, List(Of String)))
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim captions As New List(Of String)
        ' Set before the database and window exist, so the window parses and shows dates as
        ' dd/MM/yyyy throughout.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase()
            ' The window under test is shown inside this MDI parent.
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon(captions)
                    check(parent, captions)
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub

    <Fact>
    Public Sub Journal_SavedThroughTheForm_PostsDebitEqualToCredit_AndOpensAgainFromItsNumber()
        InYear(Sub(parent, captions)
                   Dim f As New GARRETRA.Transactions.formOJournal(ScratchDb)
                   ' With 0 as the last argument and no journal yet, the window proposes voucher
                   ' 1. The reopen below passes 1 instead.
                   f.ShowMeNow(parent, CoID, 1, "20262027", 501, "JOURNAL", 0)
                   Assert.Equal("1", Field(f, "txtVoucher").Text)
                   Field(f, "txtDate").Text = "15/05/2026"
                   ' The boxes show name and code, while the ledger rows are checked against the
                   ' ids held in Tag.
                   Field(f, "TXT_DEBITAC").Text = "ASHA TEXTILES [AT-01]" : Field(f, "TXT_DEBITAC").Tag = 3
                   Field(f, "TXT_CREDITAC").Text = "SALES A/C [SL-01]" : Field(f, "TXT_CREDITAC").Tag = 9
                   Field(f, "TXTAMT").Text = "1500"
                   Field(f, "txtDrRemark").Text = "rate difference"
                   CType(Field(f, "btnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()

                   Dim master As DataTable = Rows("SELECT * FROM journaltrn")
                   Assert.Equal(1, master.Rows.Count)
                   Assert.Equal({"1", "501", CoID.ToString}, {master.Rows(0)("VoucherNo").ToString, master.Rows(0)("mnuType").ToString, master.Rows(0)("CompanyID").ToString})
                   Dim ledger As DataTable = Rows("SELECT * FROM garretra WHERE VoucherNo='1' AND MenuType=501 AND CompanyID=" & CoID & " ORDER BY RecType")
                   Assert.Equal(2, ledger.Rows.Count)
                   ' The two ledger rows must balance: 1500 debited to account 3 and 1500 credited
                   ' to account 9. Single also fails if either side appears on both rows.
                   Dim dr As Decimal = ledger.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("DrAmount")))
                   Dim cr As Decimal = ledger.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("CrAmount")))
                   Assert.Equal(1500D, dr)
                   Assert.Equal(dr, cr)
                   Dim debited As DataRow = ledger.Rows.Cast(Of DataRow).Single(Function(r) CDec(r("DrAmount")) > 0)
                   Assert.Equal("3", debited("AcTrnasID").ToString)
                   Assert.Equal("9", ledger.Rows.Cast(Of DataRow).Single(Function(r) CDec(r("CrAmount")) > 0)("AcTrnasID").ToString)
                   f.Close()

                   ' Cleared so that any modal form raised while reopening the voucher makes
                   ' Assert.Empty fail.
                   captions.Clear()
                   Dim again As New GARRETRA.Transactions.formOJournal(ScratchDb)
                   again.ShowMeNow(parent, CoID, 1, "20262027", 501, "JOURNAL", 1)
                   Assert.Empty(captions)
                   ' The amount is normalised to three invariant decimals, so the box's own
                   ' formatting does not matter. The Tags show the accounts were restored by id.
                   Assert.Equal({"15/05/2026", "1500.000", "3", "9"},
                                {Field(again, "txtDate").Text, CDec(Field(again, "TXTAMT").Text).ToString("0.000", CultureInfo.InvariantCulture), Field(again, "TXT_DEBITAC").Tag.ToString, Field(again, "TXT_CREDITAC").Tag.ToString})
                   again.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Journal_WithoutAmount_IsRefusedAndNothingIsWritten()
        InYear(Sub(parent, captions)
                   Dim f As New GARRETRA.Transactions.formOJournal(ScratchDb)
                   f.ShowMeNow(parent, CoID, 1, "20262027", 501, "JOURNAL", 0)
                   Field(f, "txtDate").Text = "15/05/2026"
                   Field(f, "TXT_DEBITAC").Tag = 3 : Field(f, "TXT_CREDITAC").Tag = 9
                   ' With valid accounts and date, only the zero amount is wrong. Exactly one
                   ' modal form is expected, and neither journaltrn nor garretra gains a row.
                   Field(f, "TXTAMT").Text = "0"
                   CType(Field(f, "btnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                   Assert.Equal(1, captions.Count)
                   Assert.Equal(0, Rows("SELECT * FROM journaltrn").Rows.Count)
                   Assert.Equal(0, Rows("SELECT * FROM garretra").Rows.Count)
                   f.Close()
               End Sub)
    End Sub

End Class
