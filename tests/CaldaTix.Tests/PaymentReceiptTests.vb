' Exercises the payment and receipt slip forms and the school fee receipt form end to end against
' a schema rebuilt from the project's table script for every test. InYear is the shared harness:
' it sets a day-first culture, builds the schema, hosts the form in a shown MDI parent and starts
' a timer that answers or closes each modal box while recording its text. When the check ends it
' restores the culture, clears YesTo and drops the schema. Tests key grid cells through private
' fields, press Save with PerformClick and read back the rows written, using Rows.
Imports System.Globalization
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The payment and receipt vouchers (GARRETRA.Transactions.PaymentVoucherForm, 101, and
''' ReceiptShortForm, 102) against a scratch year database loaded from table.sql (MariaDB
''' 127.0.0.1:3310): a cheque row saved through the form's Save is written as the slip head
''' (recdtrn), its line (recdtrn_trans) and the two ledger lines (garretra) with the party on the
''' right side; a voucher fixed in the ledger is not saved again. Message boxes are closed by a
''' timer and their captions kept.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class PaymentReceiptTests

    ''' <summary>
    ''' A separate schema name keeps these tests apart from the register tests' schema; the
    ''' Collection attribute keeps tests in this collection from running in parallel.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_paymenttest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Inserted as the company row, passed to every form constructor and used to filter ledger
    ''' queries.
    ''' </summary>
    Private Const CoID As Integer = 92

    ''' <summary>
    ''' Walks up from the test binary folder, checking each ancestor for the script under the source
    ''' tree. If the root is reached without a match, it throws FileNotFoundException with the bare
    ''' file name.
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
    ''' An empty db means server-level statements such as DROP DATABASE. Otherwise database= is
    ''' appended, which works because ServerText ends in a semicolon, and unqualified table names
    ''' then resolve in the scratch schema.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = "")
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Always reads from the scratch schema. The adapter opens and closes its own connection for
    ''' the fill.
    ''' </summary>
    Private Shared Function Rows(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, ServerText & "database=" & ScratchDb)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Year database with a party (3) and a bank account (5) and the company's period
    ''' 01/04/2026 to 31/03/2027.</summary>
    Private Shared Sub NewYearDatabase()
        ' Dropping first means rows left by an aborted run cannot leak into this test.
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        ' The table script is piped through the command-line client's standard input, so the
        ' client must be on the PATH; standard output is not redirected.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Standard error is read to the end before WaitForExit, so a full error pipe cannot
            ' block the client while the test waits for it to exit.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' Party 3 is a purchase account and 5 is the bank that every slip is opened on. The
        ' company period contains the cheque date KeyChequeRow uses by default.
        Exec("INSERT INTO accountmaster (trnasid, acname, accode, ac_tr_type) VALUES (3,'ASHA TEXTILES','AT-01','PURC'), (5,'CITY BANK','CB-01','BANK');" &
             "INSERT INTO companymaster (trnasid, coname, fromdt, todate, decimals) VALUES (" & CoID & ",'ASHA CO','2026-04-01','2027-03-31','2');", ScratchDb)
    End Sub

    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so it fires while a modal box runs its message
    ''' loop. Every 200 ms it copies OpenForms with ToList, so closing a form does not change the
    ''' collection being walked. For each modal form it records the caption and all private string
    ''' fields, which carry the message text. It then answers Yes if that text contains YesTo and
    ''' closes the box otherwise.
    ''' </summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       captions.Add(f.Text & " " & String.Join(" ", f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                                       ' Setting DialogResult on a modal form ends its loop with
                                       ' Yes; Close ends it with Cancel, so every box other than
                                       ' the YesTo one is declined.
                                       If YesTo <> "" AndAlso captions.Last.Contains(YesTo) Then f.DialogResult = DialogResult.Yes Else f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Text of the box the timer answers Yes; the others it closes.</summary>
    Private Shared YesTo As String = ""

    ''' <summary>
    ''' A VB WithEvents variable keeps its control in a private field whose name has a leading
    ''' underscore, so the prefix is added here.
    ''' </summary>
    Private Shared Function Field(ByVal f As Form, ByVal name As String) As Object
        Return f.GetType.GetField("_" & name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
    End Function

    ''' <summary>
    ''' The overload for checks that do not look at the recorded box texts.
    ''' </summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form))
        InYear(Sub(parent, shown) check(parent))
    End Sub

    ''' <summary>The same, the boxes shown (caption and text) handed to the check.</summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form, List(Of String)))
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase()
            ' The slip forms are built with this parent; it is an MDI container and is shown
            ' before any child opens.
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Dim shown As New List(Of String)
                ' Disposing the timer when the check returns stops it from closing forms during
                ' cleanup.
                Using CloseDialogsSoon(shown)
                    check(parent, shown)
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            YesTo = ""
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub

    ''' <summary>Keys the slip's first cheque row: party 3, no bills adjusted; the date as the
    ''' row has it when none is given.</summary>
    Private Shared Function KeyChequeRow(ByVal f As Form, ByVal amount As Double, Optional ByVal chqDate As String = "15/05/2026") As C1FlexGrid
        ' Every cell is written straight into the grid, so no cell-edit events run; the form's
        ' Save sees only these values.
        Dim g As C1FlexGrid = CType(Field(f, "flx_main"), C1FlexGrid)
        ' The slip opens with its first cheque row.
        Assert.Equal(2, g.Rows.Count)
        Dim r As Integer = 1
        g(r, g.Cols("SrNo").Index) = "001"
        g(r, g.Cols("rowid").Index) = 1
        g(r, g.Cols("voucher").Index) = 1
        g(r, g.Cols("oldVoucher").Index) = 1
        ' trid 0 marks the row as not yet saved. After a save the form writes the slip id into
        ' this cell, as the first payment test checks.
        g(r, g.Cols("trid").Index) = 0
        g(r, g.Cols("adjbill").Index) = "0"
        g(r, g.Cols("Party").Index) = "ASHA TEXTILES"
        g(r, g.Cols("partyid").Index) = 3
        ' With Nothing the date cell keeps whatever the form put there, which the receipt tests
        ' rely on to take the voucher date.
        If chqDate IsNot Nothing Then g(r, g.Cols("dates").Index) = chqDate
        g(r, g.Cols("chqno").Index) = "000123"
        g(r, g.Cols("bank").Index) = "CITY BANK"
        g(r, g.Cols("amt").Index) = amount
        g(r, g.Cols("remarks").Index) = ""
        ' Save acts on the cursor row, so the row is selected last.
        g.Row = r
        Return g
    End Function

    <Fact>
    Public Sub Payment_SavedThroughTheForm_WritesSlipLineAndLedger_PartyDebited_FixedVoucherNotSavedAgain()
        InYear(Sub(parent)
                   Dim f As New GARRETRA.Transactions.PaymentVoucherForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(301, 5, "CITY BANK", "PAYMENT")
                   Dim g As C1FlexGrid = KeyChequeRow(f, 2500)
                   CType(Field(f, "btn_Save"), Button).PerformClick()

                   Dim head As DataTable = Rows("SELECT * FROM recdtrn")
                   Assert.Equal(1, head.Rows.Count)
                   ' Head row: voucher 1, menu 301, party 3, bank 5 and amount 2500. The amount is
                   ' formatted with three decimals in the invariant culture so the compare does
                   ' not depend on column scale or culture.
                   Assert.Equal({"1", "301", "3", "5", "2500.000"},
                                {head.Rows(0)("VoucherNo").ToString, head.Rows(0)("mnuType").ToString, head.Rows(0)("AcTransID").ToString,
                                 head.Rows(0)("mnuAcTransID").ToString, CDec(head.Rows(0)("Amount")).ToString("0.000", CultureInfo.InvariantCulture)})
                   Dim slipID As String = head.Rows(0)("TrnasID").ToString
                   Dim line As DataTable = Rows("SELECT * FROM recdtrn_trans WHERE SlipID=" & slipID)
                   Assert.Equal(1, line.Rows.Count)
                   Assert.Equal("DP", line.Rows(0)("TypeItem").ToString)
                   Assert.Equal(2500D, CDec(line.Rows(0)("DrAmount")))

                   Dim ledger As DataTable = Rows("SELECT * FROM garretra WHERE VoucherNo=1 AND MenuType=301 AND CompanyID=" & CoID)
                   Assert.Equal(2, ledger.Rows.Count)
                   ' On a payment the party is the debit line and the bank the credit line; Single
                   ' also proves there is exactly one of each.
                   Assert.Equal("3", ledger.Rows.Cast(Of DataRow).Single(Function(r) CDec(r("DrAmount")) > 0)("AcTrnasID").ToString)
                   Assert.Equal("5", ledger.Rows.Cast(Of DataRow).Single(Function(r) CDec(r("CrAmount")) > 0)("AcTrnasID").ToString)
                   ' The slip id written back into the grid is what makes a later Save update this
                   ' slip instead of inserting a new one.
                   Assert.Equal(slipID, g.GetDataDisplay(1, g.Cols("trid").Index))

                   ' Fixed in the ledger: a changed amount is not saved.
                   Exec("UPDATE garretra SET partystatus='1' WHERE billid=" & slipID, ScratchDb)
                   g.Row = 1
                   g(1, g.Cols("amt").Index) = 9999
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   Assert.Equal(2500D, CDec(Rows("SELECT Amount FROM recdtrn").Rows(0)(0)))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Receipt_SavedThroughTheForm_PostsPartyCredited()
        InYear(Sub(parent)
                   ' A receipt needs the party to be a sales account, so the purchase type from
                   ' NewYearDatabase is switched.
                   Exec("UPDATE accountmaster SET ac_tr_type='SALE' WHERE trnasid=3", ScratchDb)
                   Dim f As New GARRETRA.Transactions.ReceiptShortForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(401, 5, "CITY BANK", "RECEIPT")
                   KeyChequeRow(f, 1800)
                   CType(Field(f, "btn_Save"), Button).PerformClick()

                   Dim head As DataTable = Rows("SELECT * FROM recdtrn")
                   Assert.Equal(1, head.Rows.Count)
                   Assert.Equal(1800D, CDec(head.Rows(0)("Amount")))
                   Dim ledger As DataTable = Rows("SELECT * FROM garretra WHERE MenuType=401 AND CompanyID=" & CoID)
                   Assert.Equal(2, ledger.Rows.Count)
                   ' The receipt mirrors the payment: party credited and bank debited.
                   Assert.Equal("3", ledger.Rows.Cast(Of DataRow).Single(Function(r) CDec(r("CrAmount")) > 0)("AcTrnasID").ToString)
                   Assert.Equal("5", ledger.Rows.Cast(Of DataRow).Single(Function(r) CDec(r("DrAmount")) > 0)("AcTrnasID").ToString)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ReceiptShortEntry_LineTakesTheVoucherDate_SavedAndReopened()
        InYear(Sub(parent, shown)
                   Exec("UPDATE accountmaster SET ac_tr_type='SALE' WHERE trnasid=3;" &
                        "UPDATE companymaster SET fromdt=DATE_SUB(CURDATE(), INTERVAL 6 MONTH), todate=DATE_ADD(CURDATE(), INTERVAL 6 MONTH) WHERE trnasid=" & CoID, ScratchDb)
                   Dim today As String = Format(Now.Date, "dd/MM/yyyy")
                   Dim f As New GARRETRA.Transactions.ReceiptShortForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(401, 5, "CITY BANK", "RECEIPT")
                   ' The voucher date box opens on today's date in the day-first format the
                   ' culture gives.
                   Assert.Equal(today, CType(Field(f, "DateMaskedBox"), MaskedTextBox).Text)
                   ' No party is chosen yet: the party's information panel is not shown.
                   Assert.False(CType(Field(f, "pnl_acinfo"), Panel).Visible)
                   KeyChequeRow(f, 900, Nothing)
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   f.Close()

                   Dim head As DataTable = Rows("SELECT * FROM recdtrn")
                   Assert.Equal(1, head.Rows.Count)
                   Assert.Equal(900D, CDec(head.Rows(0)("Amount")))
                   ' The row's own date cell was left alone, so the stored date can only have come
                   ' from the voucher date box.
                   Assert.Equal(Now.Date, CDate(head.Rows(0)("TransDate")))

                   Dim again As New GARRETRA.Transactions.ReceiptShortForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   ' Reopens the voucher from the ledger in a new form instance, so the grid
                   ' values come from the database, not from the first form.
                   again.LoadVoucherFromLedger(401, CInt(head.Rows(0)("VoucherNo")))
                   Dim g As C1FlexGrid = CType(Field(again, "flx_main"), C1FlexGrid)
                   Assert.Equal({"ASHA TEXTILES", today, "900"},
                                {g.GetDataDisplay(1, g.Cols("Party").Index), g.GetDataDisplay(1, g.Cols("dates").Index), CDec(g(1, g.Cols("amt").Index)).ToString("0")})
                   ' Any recorded box mentioning an exception fails the test, and every recorded
                   ' box text is listed in the failure message.
                   Assert.False(shown.Any(Function(b) b.Contains("exception")), String.Join(" | ", shown))
                   again.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SchoolFeeReceipt_EachFeeLinePostsCashDrAndItsFeeHeadCr()
        InYear(Sub(parent)
                   ' Fee heads map to accounts 8 and 9 through addless_master, and menu 405 names
                   ' cash account 7 as its own side.
                   Exec("INSERT INTO accountmaster (trnasid, acname, accode, ac_tr_type) VALUES (7,'CASH','CA-01','CASH'),(8,'TUITION FEE','TF-01','OTHR'),(9,'EXAM FEE','EF-01','OTHR');" &
                        "INSERT INTO addless_master (trnasid, aldescptn, albehavior, actrnasid) VALUES (1,'TUITION FEE','ADD',8),(2,'EXAM FEE','ADD',9);" &
                        "INSERT INTO menumaster (trnasid, menutype, menudesc, actrnasid) VALUES (1,405,'FEES RECEIPT',7);" &
                        "INSERT INTO student (trnasid, code, st_name, pr_std, division, roll_no, gr_no, fees_date) VALUES (1,'S1','ASHA','5','A','1','G1',CURDATE());" &
                        "UPDATE companymaster SET fromdt=DATE_SUB(CURDATE(), INTERVAL 6 MONTH), todate=DATE_ADD(CURDATE(), INTERVAL 6 MONTH) WHERE trnasid=" & CoID, ScratchDb)
                   Dim f As New GARRETRA.Transactions.xtraSchoolReceipt(ScratchDb)
                   f.xShow(parent, CoID, 405, "2026-2027", 1)
                   ReportLayoutsTests.Btn(f, "BTN_VHENTRY").PerformClick()
                   ReportYearDb.Run(f, "GetStudentMasterData", 1)
                   ' Tuition 2 months x 500, exam 300.
                   Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_ENTRY"), C1FlexGrid)
                   ' Three rows: the header plus one row for each fee line keyed below.
                   g.Rows.Count = 3
                   ' Each tuple holds the row, fee head, quantity and rate. Tuition gives 2 × 500
                   ' = 1000 and exam gives 1 × 300 = 300.
                   For Each line In {({1, "TUITION FEE", 2, 500}), ({2, "EXAM FEE", 1, 300})}
                       ReportYearDb.Run(f, "SetAddLessData", line(1), line(0))
                       ' Columns 3, 4 and 5 receive quantity, rate and their product, as the
                       ' amounts would be if keyed.
                       g(line(0), 3) = line(2) : g(line(0), 4) = line(3) : g(line(0), 5) = line(2) * line(3)
                   Next
                   ReportYearDb.Run(f, "SetTotal")
                   ReportLayoutsTests.Btn(f, "BTN_SVAE").PerformClick()
                   f.Close()

                   Dim ledger As DataTable = Rows("SELECT AcTrnasID, DrAmount, CrAmount FROM garretra WHERE MenuType=405 ORDER BY TrnasID")
                   ' Each fee line posts its own pair, ordered by TrnasID: cash debited 1000
                   ' against tuition credited 1000, then cash debited 300 against exam credited
                   ' 300.
                   Assert.Equal({"7 1000 0", "8 0 1000", "7 300 0", "9 0 300"},
                                ledger.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & CDec(r(1)).ToString("0") & " " & CDec(r(2)).ToString("0")).ToArray)
               End Sub)
    End Sub

    ''' <summary>
    ''' The school fee receipt keyed as a user does: F5 lists a new student (its fee dates left to the schema's 1979 default, as the student master saves it), F6
    ''' generates the student's receipt with no box, F9 closes the window.
    ''' </summary>
    <Fact>
    Public Sub SchoolFeeReceipt_F6OpensTheNewStudentsReceiptWithNoBoxAndF9ClosesIt()
        InYear(Sub(parent, shown)
                   ' The student row leaves fees_date out, so the column takes the schema default.
                   Exec("INSERT INTO accountmaster (trnasid, acname, accode, ac_tr_type) VALUES (7,'CASH','CA-01','CASH');" &
                        "INSERT INTO menumaster (trnasid, menutype, menudesc, actrnasid) VALUES (1,405,'FEES RECEIPT',7);" &
                        "INSERT INTO student (trnasid, code, st_name, pr_std, division, roll_no, gr_no) VALUES (1,'S1','ASHA','5','A','1','G1');" &
                        "UPDATE companymaster SET fromdt=DATE_SUB(CURDATE(), INTERVAL 6 MONTH), todate=DATE_ADD(CURDATE(), INTERVAL 6 MONTH) WHERE trnasid=" & CoID, ScratchDb)
                   Dim f As New GARRETRA.Transactions.xtraSchoolReceipt(ScratchDb)
                   f.xShow(parent, CoID, 405, "2026-2027", 1)
                   ' Keys are sent to the form's OnKeyDown, and DoEvents lets any posted UI work
                   ' finish before the next key.
                   For Each k As Keys In {Keys.F5, Keys.F6}
                       ReportYearDb.Run(f, "OnKeyDown", New KeyEventArgs(k))
                       Application.DoEvents()
                   Next
                   ' The student box shows the name followed by the code in square brackets.
                   Assert.Equal("ASHA [S1]", CType(ReportYearDb.Member(f, "TXT_STUDNT"), Control).Text)
                   ' An empty list proves the timer met no modal box during F5 and F6.
                   Assert.Empty(shown)
                   ReportYearDb.Run(f, "OnKeyDown", New KeyEventArgs(Keys.F9))
                   ' F9 has to dispose the form, not only hide it.
                   Assert.True(f.IsDisposed)
               End Sub)
    End Sub

    ''' <summary>
    ''' The last ticked student's receipt saved with F6: Yes to "make more receipt vouchers?" goes
    ''' back to the student list.
    ''' </summary>
    <Fact>
    Public Sub SchoolFeeReceipt_YesToMakeMoreAfterTheLastStudentReturnsToTheStudentList()
        InYear(Sub(parent, shown)
                   Exec("INSERT INTO accountmaster (trnasid, acname, accode, ac_tr_type) VALUES (7,'CASH','CA-01','CASH'),(8,'TUITION FEE','TF-01','OTHR');" &
                        "INSERT INTO addless_master (trnasid, aldescptn, albehavior, actrnasid) VALUES (1,'TUITION FEE','ADD',8);" &
                        "INSERT INTO menumaster (trnasid, menutype, menudesc, actrnasid) VALUES (1,405,'FEES RECEIPT',7);" &
                        "INSERT INTO student (trnasid, code, st_name, pr_std, division, roll_no, gr_no) VALUES (1,'S1','ASHA','5','A','1','G1');" &
                        "UPDATE companymaster SET fromdt=DATE_SUB(CURDATE(), INTERVAL 6 MONTH), todate=DATE_ADD(CURDATE(), INTERVAL 6 MONTH) WHERE trnasid=" & CoID, ScratchDb)
                   Dim f As New GARRETRA.Transactions.xtraSchoolReceipt(ScratchDb)
                   f.xShow(parent, CoID, 405, "2026-2027", 1)
                   For Each k As Keys In {Keys.F5, Keys.F6}
                       ReportYearDb.Run(f, "OnKeyDown", New KeyEventArgs(k))
                       Application.DoEvents()
                   Next
                   Dim g As C1FlexGrid = CType(ReportYearDb.Member(f, "FLX_ENTRY"), C1FlexGrid)
                   ' One fee line: the header plus row 1.
                   g.Rows.Count = 2
                   ReportYearDb.Run(f, "SetAddLessData", "TUITION FEE", 1)
                   g(1, 3) = 1 : g(1, 4) = 500 : g(1, 5) = 500
                   ReportYearDb.Run(f, "SetTotal")
                   ' YesTo is set only now, so boxes seen earlier in the test were closed, not
                   ' answered Yes.
                   YesTo = "make more receipt vouchers?"
                   ReportYearDb.Run(f, "OnKeyDown", New KeyEventArgs(Keys.F6))
                   Assert.Contains(shown, Function(c) c.Contains(YesTo))
                   ' A single cash ledger line proves the receipt was saved once before the form
                   ' went back to the list.
                   Assert.Equal(1, Rows("SELECT * FROM garretra WHERE MenuType=405 AND AcTrnasID=7").Rows.Count)
                   Assert.Equal(0, CType(ReportYearDb.Member(f, "TAB_CTRL"), DevExpress.XtraTab.XtraTabControl).SelectedTabPageIndex)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Payment_AliasLongerThan70_SavedTwice_StoredOnce()
        InYear(Sub(parent)
                   Dim f As New GARRETRA.Transactions.PaymentVoucherForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(301, 5, "CITY BANK", "PAYMENT")
                   Dim g As C1FlexGrid = KeyChequeRow(f, 2500)
                   ' The alias is 80 characters, which the test name sets against a 70-character
                   ' limit.
                   g(1, g.Cols("acalias").Index) = New String("A"c, 80)
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   ' The cursor is set again so the second Save acts on the same row.
                   g.Row = 1
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   ' Two saves of the same row must leave one alias row for party 3, not two.
                   Assert.Equal(1, Rows("SELECT * FROM recd_alias WHERE ACID=3").Rows.Count)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Payment_BillMarkedFullPaidAgain_StaysFullPaid()
        InYear(Sub(parent)
                   Dim f As New GARRETRA.Transactions.PaymentVoucherForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(301, 5, "CITY BANK", "PAYMENT")
                   Dim bills As DataTable = CType(ReportYearDb.Member(f, "DTABLE_BILLS"), DataTable)
                   Dim r As DataRow = bills.NewRow
                   ' The bill row starts as already fully paid, and the call marks bill 7, row 1
                   ' fully paid again.
                   r("Billid") = "7" : r("rowid") = "1" : r("fullpaid") = "1"
                   bills.Rows.Add(r)
                   ReportYearDb.Run(f, "Update_bill_Tble_FullPaid", 7, 1, True)
                   Assert.Equal("1", r("fullpaid").ToString)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Three saved cheque rows; the first two selected upwards from the second (the
    ''' cursor) and removed: their vouchers are deleted and the third stays saved.</summary>
    <Fact>
    Public Sub Payment_TwoSavedRowsSelectedAndRemoved_OnlyThoseVouchersDeleted()
        InYear(Sub(parent)
                   Dim f As New GARRETRA.Transactions.PaymentVoucherForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(301, 5, "CITY BANK", "PAYMENT")
                   Dim g As C1FlexGrid = KeyChequeRow(f, 100)
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   For r As Integer = 2 To 3
                       ' Row 1 is copied cell by cell, then trid is reset to 0 so the copy saves
                       ' as a new slip. Voucher numbers are 2 and 3 and amounts 200 and 300.
                       For c As Integer = 0 To g.Cols.Count - 1 : g(r, c) = g(1, c) : Next
                       g(r, g.Cols("rowid").Index) = r : g(r, g.Cols("trid").Index) = 0 : g(r, g.Cols("amt").Index) = 100 * r
                       g(r, g.Cols("voucher").Index) = r : g(r, g.Cols("oldVoucher").Index) = r
                       g.Row = r
                       CType(Field(f, "btn_Save"), Button).PerformClick()
                   Next
                   ' Ordered amounts 100, 200 and 300 confirm three separate slips were written.
                   Assert.Equal("100,200,300", Rows("SELECT GROUP_CONCAT(ROUND(Amount) ORDER BY Amount) FROM recdtrn").Rows(0)(0).ToString)
                   YesTo = "Are you sure you want to remove?"
                   ' The selection runs from the cursor row 2 up to row 1 in column 1, covering
                   ' the first two rows.
                   g.Select(2, 1, 1, 1)
                   ReportYearDb.Run(f, "RemoveSelectedRows", g)
                   ' Only the third slip's 300 is left.
                   Assert.Equal("300", Rows("SELECT GROUP_CONCAT(ROUND(Amount) ORDER BY Amount) FROM recdtrn").Rows(0)(0).ToString)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>A saved receipt edited with an incomplete voucher date is not saved and stays
    ''' stored; saved again with the date put back it is rewritten, not stored twice.</summary>
    <Fact>
    Public Sub ReceiptShortEntry_EditWithIncompleteDate_KeepsTheSavedReceipt()
        InYear(Sub(parent, shown)
                   Exec("UPDATE accountmaster SET ac_tr_type='SALE' WHERE trnasid=3;" &
                        "UPDATE companymaster SET fromdt=DATE_SUB(CURDATE(), INTERVAL 6 MONTH), todate=DATE_ADD(CURDATE(), INTERVAL 6 MONTH) WHERE trnasid=" & CoID, ScratchDb)
                   Dim f As New GARRETRA.Transactions.ReceiptShortForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(401, 5, "CITY BANK", "RECEIPT")
                   Dim box As MaskedTextBox = CType(Field(f, "DateMaskedBox"), MaskedTextBox)
                   ' Today's date text is kept so it can be restored after the empty-date save.
                   Dim today As String = box.Text
                   Dim g As C1FlexGrid = KeyChequeRow(f, 900, Nothing)
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   Assert.Equal(1, Rows("SELECT * FROM recdtrn").Rows.Count)
                   ' With the date cleared, Save must refuse and leave the one stored receipt
                   ' untouched.
                   box.Text = ""
                   g.Row = 1
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   Assert.Equal(1, Rows("SELECT * FROM recdtrn").Rows.Count)
                   ' The date is restored and the same row saved again; the count stays 1 because
                   ' the slip is rewritten, not duplicated.
                   box.Text = today
                   g.Row = 1
                   CType(Field(f, "btn_Save"), Button).PerformClick()
                   Assert.Equal(1, Rows("SELECT * FROM recdtrn").Rows.Count)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Three saved receipts; the first and the last selected and removed: their vouchers
    ''' are deleted and the second, not selected, stays.</summary>
    <Fact>
    Public Sub ReceiptShortEntry_SelectedSavedRowsRemoved_DeletesTheirVouchersOnly()
        InYear(Sub(parent)
                   Exec("UPDATE accountmaster SET ac_tr_type='SALE' WHERE trnasid=3", ScratchDb)
                   Dim f As New GARRETRA.Transactions.ReceiptShortForm(parent, ScratchDb, CoID, "2026-2027", 1)
                   f.ShowForNew(401, 5, "CITY BANK", "RECEIPT")
                   Dim g As C1FlexGrid = KeyChequeRow(f, 100)
                   ' Each pass keys amount 100 × r with no bill adjusted and saves row r, giving
                   ' receipts of 100, 200 and 300.
                   For r As Integer = 1 To 3
                       g(r, g.Cols("amt").Index) = 100 * r : g(r, g.Cols("adjbill").Index) = "0"
                       g.Row = r
                       CType(Field(f, "btn_Save"), Button).PerformClick()
                   Next
                   Assert.Equal(3, Rows("SELECT * FROM recdtrn").Rows.Count)
                   ' Cursor on row 3 plus row 1 marked Selected gives the first and last rows,
                   ' leaving row 2 out.
                   g.Row = 3
                   g.Rows(1).Selected = True
                   ' The removal warning names saved data, and answering Yes lets the deletion go
                   ' ahead.
                   YesTo = "Your saved voucher data will be lost."
                   ReportYearDb.Run(f, "RemoveSelectedRows", g)
                   ' Only the unselected middle receipt's 200 remains.
                   Assert.Equal({"200"}, Rows("SELECT Amount FROM recdtrn").Rows.Cast(Of DataRow).Select(Function(d) CDec(d(0)).ToString("0")).ToArray)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Change of a bill's party (Ctrl+F1) on the payment and the receipt slip while another user
    ''' holds the bill's ledger row: the ledger update times out and the bill keeps its party, as its
    ''' ledger row does.</summary>
    <Fact>
    Public Sub PaymentAndReceipt_BillPartyChangeWhoseLedgerUpdateFails_BillKeepsItsParty()
        InYear(Sub(parent)
                   ' Bill 7 and its ledger row both belong to party 3; party 4 is the new party
                   ' the change tries to set.
                   Exec("INSERT INTO accountmaster (trnasid, acname, accode, ac_tr_type) VALUES (4,'BINA SILKS','BS-01','PURC');" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill) VALUES (7, 1, " & CoID & ", 101, 3, 'P-1');" &
                        "INSERT INTO garretra (trnasid, actrnasid, refactrnasid, companyid, billid, menutype, rectype) VALUES (1, 3, 0, " & CoID & ", 7, 101, 2);", ScratchDb)
                   ' The server-wide lock wait timeout is saved so the Finally can put it back.
                   Dim oldWait As String = Rows("SELECT @@GLOBAL.innodb_lock_wait_timeout").Rows(0)(0).ToString
                   For Each f As Form In {New GARRETRA.Transactions.PaymentVoucherForm(parent, ScratchDb, CoID, "2026-2027", 1), New GARRETRA.Transactions.ReceiptShortForm(parent, ScratchDb, CoID, "2026-2027", 1)}
                       ' The two form types share no shown base with ShowForNew, so it is called
                       ' late-bound; 301 opens the payment and 401 the receipt.
                       CallByName(f, "ShowForNew", CallType.Method, If(TypeOf f Is GARRETRA.Transactions.PaymentVoucherForm, 301, 401), 5, "CITY BANK", "SLIP")
                       ' The new party and the bill are passed by id in the controls' Tag, which
                       ' is all that is set before UpdateBill runs.
                       CType(Field(f, "txt_newparty"), Control).Tag = 4
                       CType(Field(f, "txt_billno"), Control).Tag = 7
                       Using other As New MySqlConnection(ServerText & "database=" & ScratchDb)
                           other.Open()
                           Try
                               ' A one-second global wait makes the blocked update fail fast. A
                               ' global value applies to sessions started after it is set.
                               Exec("SET GLOBAL innodb_lock_wait_timeout=1")
                               ' The second connection opens a transaction and locks bill 7's
                               ' ledger rows with FOR UPDATE. The lock holds until that connection
                               ' is disposed, which rolls the transaction back.
                               Using lock As New MySqlCommand("START TRANSACTION; SELECT * FROM garretra WHERE billid=7 FOR UPDATE;", other)
                                   lock.ExecuteNonQuery()
                               End Using
                               ' Type.EmptyTypes picks the overload of UpdateBill with no
                               ' parameters; it has to return False when the ledger update times
                               ' out.
                               Dim update As MethodInfo = f.GetType.GetMethod("UpdateBill", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing)
                               Assert.False(CBool(update.Invoke(f, Nothing)))
                           Finally
                               ' Restored in Finally, so a failed assert does not leave the server
                               ' with a one-second wait.
                               Exec("SET GLOBAL innodb_lock_wait_timeout=" & oldWait)
                           End Try
                       End Using
                       ' After the lock is gone, the bill and its ledger row must both still name
                       ' party 3.
                       Assert.Equal("3|3", Rows("SELECT CONCAT(b.actrnasid,'|',g.actrnasid) FROM billmaster b JOIN garretra g ON (g.billid=b.trnasid)").Rows(0)(0).ToString)
                       f.Close()
                   Next
               End Sub)
    End Sub

End Class
