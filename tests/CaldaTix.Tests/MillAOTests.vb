' Tests the mill entry windows through save and reopen. InYear builds a scratch year database
' holding an entry template, two accounts and the company's period, and switches the thread
' culture to en-GB so day-first dates read as intended. It runs the check under an MDI parent
' while a timer records and closes dialogs, then restores the culture and drops the database and
' the company's option row. Tests fill a row either by typing through the grid editor, which fires
' the window's edit handling, or by setting cells and calling the private SaveData. They then read
' billmaster, recdtrn and the ledger table garretra, where Ledger's Dr/Cr pair shows which side
' the party was booked on.
Imports System.Globalization
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The account-only mill windows the main window opens for entry type 2: purchase (060 mpform), sales return (060 msretrnform),
''' purchase return (061 mprform), receipt (061 mrecform) and payment (061 mpayform), saved and
''' reopened against a scratch year database loaded from table.sql (MiscDb, MariaDB
''' 127.0.0.1:3310). The side each window books the party on is what sets it apart from its
''' sibling. Message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class MillAOTests

    Private Const Db As String = "garretra_millao"
    ''' <summary>
    ''' This value also appears as the literal 9317 inside QtyRatePad and is used to delete the
    ''' sasopt row in cleanup, so a change here must be made in QtyRatePad too.
    ''' </summary>
    Private Const CoID As Integer = 9317

    ''' <summary>
    ''' The method is looked up on owner, not on f's own type, because a non-public lookup on a
    ''' derived type does not find a private method declared on its base. Passing msform or mrecform
    ''' reaches a SaveData declared there. The call returns SaveData's Boolean for the given grid
    ''' row.
    ''' </summary>
    Private Shared Function Save(ByVal f As Form, ByVal owner As Type, ByVal row As Integer) As Boolean
        Return CBool(owner.GetMethod("SaveData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {row}))
    End Function

    Private Shared Function Grid(ByVal f As Form) As C1FlexGrid
        Return CType(Member(f, "flx_entry"), C1FlexGrid)
    End Function

    ''' <summary>[Dr, Cr] of the ledger row of account acid.</summary>
    Private Shared Function Ledger(ByVal acid As Integer) As String()
        ' Expects exactly one ledger row per account, so a missing posting or a leftover second
        ' row fails here.
        Dim t As DataTable = Rows(Db, "SELECT DrAmount, CrAmount FROM garretra WHERE AcTrnasID=" & acid)
        Assert.Equal(1, t.Rows.Count)
        ' Invariant two-decimal text keeps the comparisons free of the en-GB culture that InYear
        ' sets.
        Return {CDec(t.Rows(0)(0)).ToString("0.00", CultureInfo.InvariantCulture), CDec(t.Rows(0)(1)).ToString("0.00", CultureInfo.InvariantCulture)}
    End Function

    ''' <summary>
    ''' Runs the check in en-GB on a year database holding an entry pad template of the five
    ''' columns the bill windows need (EPT 1), a party (3), the menu's account (9) and the period
    ''' 01/04/2026 to 31/03/2027.
    ''' </summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form))
        ' The culture is saved so Finally can put the test thread's culture back.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase(Db)
            ' Template 1 gets five editable columns in the order voucher, party, bill, bill date
            ' and amount, with amount shown to two decimals and summed. Account 3 is the party,
            ' account 9 is the menu's account, and the company row carries the year's period.
            Exec(Db, "INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net) VALUES (1,'0','0');" &
                 "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                 " (1,1,'1','voucher','VOUCHER','int','0','1','0','','1','60',60,'0'), (2,1,'2','party','PARTY','varchar','0','1','0','','1','150',150,'0')," &
                 " (3,1,'3','bill','DESIGN_IMG','varchar','0','1','0','','1','80',80,'0'), (4,1,'4','bill date','BILLDT','varchar','0','1','0','','1','80',80,'0')," &
                 " (5,1,'5','amount','AMOUNT','double','2','1','1','','1','90',90,'0');" &
                 "INSERT INTO accountmaster (trnasid, acname, accode) VALUES (3,'ASHA MILLS','AM-01'), (9,'MILL A/C','ML-01');" &
                 "INSERT INTO companymaster (trnasid, fromdt, todate) VALUES (" & CoID & ",'2026-04-01','2027-03-31');")
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                ' Captions is Shared, so it is cleared to hold only this check's dialogs.
                Captions.Clear()
                Dim t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Not d.Modal Then Continue For
                                           Captions.Add(d.Text)
                                           ' Delete confirmations are answered Yes by caption, so
                                           ' the Shift+Del test can go through; every other modal
                                           ' form is closed and its caption kept.
                                           If d.Text.EndsWith(" - Confirm Delete") Then d.DialogResult = DialogResult.Yes Else d.Close()
                                       Next
                                   End Sub
                t.Start()
                ' Disposing the timer after the check stops it before the parent form closes.
                Using t
                    check(parent)
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' The empty database name works because the statements qualify their own tables. The
            ' sasopt row for CoID, inserted by the purchase-return test, would otherwise remain
            ' for later runs.
            Exec("", "DROP DATABASE IF EXISTS " & Db & "; DELETE FROM defaultsas.sasopt WHERE co_id=" & CoID & ";")
        End Try
    End Sub

    ''' <summary>The captions of the message boxes the timer closed during the check.</summary>
    Private Shared ReadOnly Captions As New List(Of String)

    ''' <summary>
    ''' The template gets QTY and RATE before AMOUNT, which is worked out as QTY;*;RATE (not
    ''' editable), and the accounts are the company's, as the account lister lists them.
    ''' </summary>
    Private Const QtyRatePad As String = "UPDATE inputdesign_child SET colorder='7', editable='0', colformula='QTY;*;RATE' WHERE trnasid=5;" &
        "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
        " (6,1,'5','qty','QTY','double','2','1','1','','1','80',80,'0'), (7,1,'6','rate','RATE','double','2','1','0','','1','80',80,'0');" &
        "UPDATE accountmaster SET companyid=9317;"

    ''' <summary>Types text into a cell through the grid's editor; the window's AfterEdit follows.</summary>
    Private Shared Sub Type(ByVal g As C1FlexGrid, ByVal row As Integer, ByVal col As String, ByVal text As String)
        ' StartEditing returns False on a cell it will not edit, and the assertion then stops the
        ' test at that cell.
        Assert.True(g.StartEditing(row, g.Cols(col).Index))
        g.Editor.Text = text
        ' FinishEditing commits the editor text and raises the grid's edit events, where the
        ' windows look up the party and save the row.
        g.FinishEditing()
    End Sub

    ''' <summary>Ctrl+S as the form sees it (KeyPreview).</summary>
    Private Shared Sub CtrlS(ByVal f As Form)
        ' Passes Control+S as the key data to the form's own OnKeyDown, the path a key pressed on
        ' any of its controls takes under KeyPreview.
        f.GetType.GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {New KeyEventArgs(Keys.Control Or Keys.S)})
    End Sub

    Private Shared Sub EnterBill(ByVal g As C1FlexGrid, ByVal bill As String, ByVal amount As Double)
        ' Cells set this way raise no edit events, so AL_AC_ID is given account 3 directly in
        ' place of a lister lookup.
        g(1, "PARTY") = "ASHA MILLS" : g(1, "AL_AC_ID") = 3 : g(1, "DESIGN_IMG") = bill : g(1, "BILLDT") = "15/04/2026" : g(1, "AMOUNT") = amount
    End Sub

    <Fact>
    Public Sub MillPurchase_TypedInTheGrid_RefusesAnEmptySave_CreditsTheParty_AndReopensFromItsVoucher()
        InYear(Sub(parent)
                   Exec(Db, QtyRatePad)
                   Dim f As New GARRETRA.AO.mpform(Db, CoID, "20262027", 1, 1)
                   ' The main window passes the menu's tag fields as text.
                   f.ShowMeNow(parent, "5", "MILL PURCHASE", "MILL A/C", "9", 0)
                   Assert.Equal("New Purchase [Accounts Only] of MILL PURCHASE", f.Text)
                   ' Saving an empty grid must raise one validation box and write no bill.
                   CType(Member(f, "btn_save"), Button).PerformClick()
                   Assert.EndsWith(" - Bill Validation", Assert.Single(Captions))
                   Assert.Equal(0, Rows(Db, "SELECT * FROM billmaster").Rows.Count)
                   ' "ASH" is looked up in the account lister; the rate, the row's last edit, saves it.
                   Dim g As C1FlexGrid = Grid(f)
                   Type(g, 1, "PARTY", "ASH") : Type(g, 1, "DESIGN_IMG", "P-1") : Type(g, 1, "BILLDT", "15/04/2026")
                   Type(g, 1, "QTY", "20") : Type(g, 1, "RATE", "30")
                   ' AMOUNT comes from the formula: 20 × 30 = 600.00.
                   Assert.Equal("600.00", g.GetDataDisplay(1, "AMOUNT"))
                   Dim bill As DataRow = Rows(Db, "SELECT * FROM billmaster").Rows(0)
                   ' The bill is voucher 1 under menu type 5 for party 3, with menu account 9.
                   Assert.Equal({"1", "5", "3", "9"}, {bill("VoucherNo").ToString, bill("MenuType").ToString, bill("AcTrnasID").ToString, bill("mnuAcTransID").ToString})
                   ' Purchase credits the party 600 and debits the mill account the same amount.
                   Assert.Equal({"0.00", "600.00"}, Ledger(3))
                   Assert.Equal({"600.00", "0.00"}, Ledger(9))
                   f.Close()

                   Dim again As New GARRETRA.AO.mpform(Db, CoID, "20262027", 1, 1)
                   ' The last argument 1 opens the voucher for editing; the menu fields are passed
                   ' as Integer here but as text above.
                   again.ShowMeNow(parent, 5, "MILL PURCHASE", "MILL A/C", 9, 1)
                   Assert.Equal("Edit Purchase [Accounts Only] of MILL PURCHASE", again.Text)
                   Assert.Equal("P-1", Grid(again).GetDataDisplay(1, "DESIGN_IMG"))
                   again.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MillSalesReturn_CtrlS_RefusesAnEmptySave_AndCreditsTheParty()
        InYear(Sub(parent)
                   Exec(Db, QtyRatePad)
                   Dim f As New GARRETRA.AO.msretrnform(Db, CoID, "20262027", 1, 1)
                   f.ShowMeNow(parent, 702, "MILL SALES RETURN", "MILL A/C", 9, 0)
                   CtrlS(f)
                   Assert.EndsWith(" - Bill Validation", Assert.Single(Captions))
                   Assert.Equal(0, Rows(Db, "SELECT * FROM billmaster").Rows.Count)
                   ' The rate before the quantity: no edit reaches the row's end, Ctrl+S saves it.
                   Dim g As C1FlexGrid = Grid(f)
                   Type(g, 1, "PARTY", "ASH") : Type(g, 1, "DESIGN_IMG", "R-1") : Type(g, 1, "BILLDT", "15/04/2026")
                   Type(g, 1, "RATE", "25") : Type(g, 1, "QTY", "10")
                   Assert.Equal(0, Rows(Db, "SELECT * FROM billmaster").Rows.Count)
                   CtrlS(f)
                   Dim bill As DataRow = Rows(Db, "SELECT MenuType, AcTrnasID, NetAmount FROM billmaster").Rows(0)
                   ' NetAmount is 10 × 25 = 250.00 under menu type 702, for party 3.
                   Assert.Equal({"702", "3", "250.00"}, {bill(0).ToString, bill(1).ToString, CDec(bill(2)).ToString("0.00", CultureInfo.InvariantCulture)})
                   ' As with purchase, the mill account is debited and the party credited.
                   Assert.Equal({"250.00", "0.00"}, Ledger(9))
                   Assert.Equal({"0.00", "250.00"}, Ledger(3))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MillPurchaseReturn_WithPostingOn_DebitsTheParty()
        InYear(Sub(parent)
                   ' The company options row for CoID and the year sets CO_POST_IN_ACCOUNTS to
                   ' '1', which the group box caption reports as posting enabled.
                   Exec("", "INSERT INTO defaultsas.sasopt (co_id, ac_year, CO_POST_IN_ACCOUNTS) VALUES (" & CoID & ",'20262027','1');")
                   Dim f As New GARRETRA.AO.mprform(Db, CoID, "20262027", 1, 1)
                   f.ShowMeNow(parent, "7", "MILL RETURN", "MILL A/C", "9", 0)
                   Assert.Equal("New Purchase Return [Accounts Only] of MILL RETURN", f.Text)
                   Assert.Equal("Purchase Return Entries   [ACCOUNT POSTING ENABLED]", CType(Member(f, "gp_entry"), Control).Text)
                   ' Without QtyRatePad, AMOUNT is one of the five template columns and is set
                   ' directly.
                   EnterBill(Grid(f), "R-1", 400)
                   ' SaveData is found on msform.
                   Assert.True(Save(f, GetType(GARRETRA.AO.msform), 1))
                   Assert.Equal("7", Rows(Db, "SELECT MenuType FROM billmaster").Rows(0)(0).ToString)
                   ' This is the reverse of purchase: the party is debited 400 and the mill
                   ' account credited 400.
                   Assert.Equal({"400.00", "0.00"}, Ledger(3))
                   Assert.Equal({"0.00", "400.00"}, Ledger(9))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MillReceipt_CreditsTheParty_ResavedInPlace_AndReopensFromItsVoucher()
        InYear(Sub(parent)
                   Dim f As New GARRETRA.AO.mrecform(Db, CoID, "20262027", 1)
                   f.ShowMeNow(parent, 401, "MILL RECEIPT", "MILL A/C", 9, 0)
                   Assert.Equal("New Receipt [Accounts Only] of MILL RECEIPT", f.Text)
                   Dim g As C1FlexGrid = Grid(f)
                   ' Cells are set directly, with the cheque number in lower case.
                   g(1, "PARTY") = "ASHA MILLS" : g(1, "AL_AC_ID") = 3 : g(1, "TRDATE") = "20/05/2026" : g(1, "CHQ_NO") = "c-77" : g(1, "AMOUNT") = 1000
                   Assert.True(Save(f, GetType(GARRETRA.AO.mrecform), 1))
                   ' Saving the row again with another amount rewrites the same voucher.
                   g(1, "AMOUNT") = 1200
                   Assert.True(Save(f, GetType(GARRETRA.AO.mrecform), 1))
                   Dim slip As DataTable = Rows(Db, "SELECT TrnasID, VoucherNo, mnuType, AcTransID, mnuAcTransID, Amount, CHQ_NO FROM recdtrn")
                   Assert.Equal(1, slip.Rows.Count)
                   ' The cheque number comes back upper-cased as "C-77", and the amount is the
                   ' second save's 1200.
                   Assert.Equal({"1", "401", "3", "9", "1200.00", "C-77"}, {slip.Rows(0)("VoucherNo").ToString, slip.Rows(0)("mnuType").ToString, slip.Rows(0)("AcTransID").ToString,
                                slip.Rows(0)("mnuAcTransID").ToString, CDec(slip.Rows(0)("Amount")).ToString("0.00", CultureInfo.InvariantCulture), slip.Rows(0)("CHQ_NO").ToString})
                   ' The slip has one transaction line, typed DR.
                   Dim line As DataTable = Rows(Db, "SELECT TypeItem, DrAmount, CrAmount FROM recdtrn_trans WHERE SlipID=" & slip.Rows(0)("TrnasID").ToString)
                   Assert.Equal(1, line.Rows.Count)
                   Assert.Equal("DR", line.Rows(0)("TypeItem").ToString)
                   ' Only the 1200 is posted; Ledger's single-row check would fail if the first
                   ' save's 1000 were still there.
                   Assert.Equal({"0.00", "1200.00"}, Ledger(3))
                   Assert.Equal({"1200.00", "0.00"}, Ledger(9))
                   f.Close()

                   Dim again As New GARRETRA.AO.mrecform(Db, CoID, "20262027", 1)
                   again.ShowMeNow(parent, 401, "MILL RECEIPT", "MILL A/C", 9, 1)
                   g = Grid(again)
                   ' Reopened, row 1 shows the party, the day-first date, 1200.00 and voucher 1.
                   Assert.Equal({"ASHA MILLS", "20/05/2026", "1200.00", "1"}, {g.GetDataDisplay(1, "PARTY"), g.GetDataDisplay(1, "TRDATE"), g.GetDataDisplay(1, "AMOUNT"), g.GetDataDisplay(1, "VOUCHER")})
                   again.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MillPayment_RefusesNoAmount_AndDebitsTheParty()
        InYear(Sub(parent)
                   Dim f As New GARRETRA.AO.mpayform(Db, CoID, "20262027", 1)
                   f.ShowMeNow(parent, 301, "MILL PAYMENT", "MILL A/C", 9, 0)
                   Assert.Equal("New Payment [Accounts Only] of MILL PAYMENT", f.Text)
                   Dim g As C1FlexGrid = Grid(f)
                   g(1, "PARTY") = "ASHA MILLS" : g(1, "AL_AC_ID") = 3 : g(1, "TRDATE") = "20/05/2026"
                   ' With no AMOUNT, SaveData returns False and no slip is written; this window
                   ' saves through mrecform's SaveData.
                   Assert.False(Save(f, GetType(GARRETRA.AO.mrecform), 1))
                   Assert.Equal(0, Rows(Db, "SELECT * FROM recdtrn").Rows.Count)
                   g(1, "AMOUNT") = 650
                   Assert.True(Save(f, GetType(GARRETRA.AO.mrecform), 1))
                   ' Payment lines are typed DP, where the receipt's line was DR.
                   Assert.Equal("DP", Rows(Db, "SELECT TypeItem FROM recdtrn_trans").Rows(0)(0).ToString)
                   ' This is the reverse of receipt: the party is debited 650 and the mill account
                   ' credited.
                   Assert.Equal({"650.00", "0.00"}, Ledger(3))
                   Assert.Equal({"0.00", "650.00"}, Ledger(9))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MillPurchase_ShiftDelOnASavedRow_ConfirmedRemovesTheBill()
        InYear(Sub(parent)
                   Exec(Db, QtyRatePad)
                   Dim f As New GARRETRA.AO.mpform(Db, CoID, "20262027", 1, 1)
                   f.ShowMeNow(parent, "5", "MILL PURCHASE", "MILL A/C", "9", 0)
                   Dim g As C1FlexGrid = Grid(f)
                   Type(g, 1, "PARTY", "ASH") : Type(g, 1, "DESIGN_IMG", "P-1") : Type(g, 1, "BILLDT", "15/04/2026")
                   Type(g, 1, "QTY", "20") : Type(g, 1, "RATE", "30")
                   ' The typed row must be saved before the delete is tried.
                   Assert.Equal(1, Rows(Db, "SELECT * FROM billmaster").Rows.Count)
                   g.Select(1, g.Cols("PARTY").Index)
                   ' The grid's protected OnKeyDown gets Shift+Delete on the selected party cell,
                   ' and the timer answers the confirmation Yes.
                   Run(g, "OnKeyDown", New KeyEventArgs(Keys.Shift Or Keys.Delete))
                   Assert.Contains(Captions, Function(c) c.EndsWith(" - Confirm Delete"))
                   ' The UNION ALL counts any leftover bill, bill line or ledger row together; all
                   ' three tables must be empty.
                   Assert.Equal(0, Rows(Db, "SELECT TrnasID FROM billmaster UNION ALL SELECT BILLTRANSID FROM btrans UNION ALL SELECT TrnasID FROM garretra").Rows.Count)
                   f.Close()
               End Sub)
    End Sub

End Class
