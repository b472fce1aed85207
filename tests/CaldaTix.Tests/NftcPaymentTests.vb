' Drives the NFTC payment form against a test database. Each test fills grid cells, then either
' presses Save or calls a non-public method by reflection through MiscDb. It then checks the
' recdtrn, recdtrn_trans, garretra and billmaster rows with SQL. The slip number is read from the
' first form right after ShowForNew and typed into a second form, whose LoadSlipData rebuilds the
' grid from the saved rows. Each body runs inside InYear; the tests read its shown list as the
' message texts raised during the run.
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The NFTC payment slip (101 paymentnftc), the payment window the main window opens when NFTC is
''' on, on the default CASH PAYMENT menu of tabledata.sql: a cash payment keyed without an
''' instrument date.
''' </summary>
Public Class NftcPaymentTests

    ''' <summary>
    ''' All four tests pass this one name to InYear and to every query, so each test works in the
    ''' same database.
    ''' </summary>
    Private Const Db As String = "entries_nftc_test"

    ''' <summary>
    ''' BETA MILLS is paid 500 in cash, the Inst. Date left as the new row has it: the slip, its line
    ''' and the postings are saved (BETA Dr / CASH Cr 500), and the slip opens again with its row.
    ''' </summary>
    <Fact>
    Public Sub CashPayment_WithoutAnInstrumentDate_SavesAndReopens()
        InYear(Db, True, Sub(shown)
                             ' Account trnasid 21 is the id later written into the grid's partyid
                             ' cell, and its name is what the Party cell and the posting check
                             ' expect.
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (21,'BETA MILLS','BM1',1,'PURC');")
                             ' The account of menu 301 is handed to ShowForNew as the slip's cash
                             ' account, and the posting check expects it under the name CASH.
                             Dim cash As String = Value(Db, "SELECT actrnasid FROM menumaster WHERE menutype=301")
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim f As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 f.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 ' Read before the save, as the slip number the reopening form is
                                 ' given later.
                                 Dim slip As String = CType(MiscDb.Member(f, "txt_Slip"), Control).Text
                                 Dim g As C1FlexGrid = Grid(f, "flx_main")
                                 ' Cells of row 1 are written directly: Party carries the name,
                                 ' partyid the account id 21, amt 500 and adjbill the text "0".
                                 g(1, g.Cols("Party").Index) = "BETA MILLS"
                                 g(1, g.Cols("partyid").Index) = 21
                                 g(1, g.Cols("amt").Index) = 500
                                 g(1, g.Cols("adjbill").Index) = "0"
                                 ' Row 1 is made the current row before Save is clicked, as every
                                 ' save in these tests does.
                                 g.Row = 1
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 ' Nothing may have been shown during the save; on failure the
                                 ' messages appear joined by " | ".
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 ' The slash in the format is the current culture's date
                                 ' separator, so the expected text follows the thread culture; a
                                 ' row whose date was never typed carries today's date.
                                 Assert.Equal("500|" & Date.Today.ToString("yyyy/MM/dd"), Value(Db, "SELECT CONCAT(ROUND(amount),'|',instdate) FROM recdtrn WHERE mnutype=301"))
                                 Assert.Equal("1", Value(Db, "SELECT COUNT(*) FROM recdtrn_trans"))
                                 ' Ordered by account name, the party's debit row of 500 comes
                                 ' before the cash account's credit row of 500.
                                 Assert.Equal({"BETA MILLS|500|0", "CASH|0|500"},
                                              Values(Db, "SELECT CONCAT(a.acname,'|',ROUND(g.dramount),'|',ROUND(g.cramount)) FROM garretra g JOIN accountmaster a ON (a.trnasid=g.actrnasid) WHERE g.menutype=301 ORDER BY a.acname"))
                                 f.Close()

                                 Dim again As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 again.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 ' Setting the box to the saved number points the second form at
                                 ' the first slip before LoadSlipData reads it back.
                                 CType(MiscDb.Member(again, "txt_Slip"), Control).Text = slip
                                 MiscDb.Run(again, "LoadSlipData", False)
                                 Dim g2 As C1FlexGrid = Grid(again, "flx_main")
                                 ' Val reads the leading number of the displayed amount, so a
                                 ' display such as 500.00 becomes 500 and matches the expected
                                 ' text.
                                 Assert.Equal("BETA MILLS|500|" & Today(), g2.GetDataDisplay(1, g2.Cols("Party").Index) & "|" & Val(g2.GetDataDisplay(1, g2.Cols("amt").Index)) & "|" & g2.GetDataDisplay(1, g2.Cols("instdate").Index))
                                 ' The slip box asks before it loads a slip typed into it (answered here by the call above).
                                 Assert.True(shown.All(Function(s) s.Contains("Slip already exist")), String.Join(" | ", shown))
                                 again.Close()
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' The Inst. Date cleared before the save: the row is saved once with the row's date as its
    ''' instrument date, a second save of the row rewrites it, and the slip opens again.
    ''' </summary>
    <Fact>
    Public Sub CashPayment_InstrumentDateCleared_SavedOnceAndReopens()
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (21,'BETA MILLS','BM1',1,'PURC');")
                             Dim cash As String = Value(Db, "SELECT actrnasid FROM menumaster WHERE menutype=301")
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim f As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 f.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 Dim slip As String = CType(MiscDb.Member(f, "txt_Slip"), Control).Text
                                 Dim g As C1FlexGrid = Grid(f, "flx_main")
                                 g(1, g.Cols("Party").Index) = "BETA MILLS"
                                 g(1, g.Cols("partyid").Index) = 21
                                 g(1, g.Cols("amt").Index) = 500
                                 g(1, g.Cols("adjbill").Index) = "0"
                                 ' An empty string replaces whatever the new row held in Inst.
                                 ' Date, which the first test leaves untouched.
                                 g(1, g.Cols("instdate").Index) = ""
                                 g.Row = 1
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 ' The same row is saved a second time; the single-element array
                                 ' expected below shows that this rewrote the voucher rather than
                                 ' adding one.
                                 g.Row = 1
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 Assert.Equal({"500|" & Date.Today.ToString("yyyy/MM/dd")}, Values(Db, "SELECT CONCAT(ROUND(amount),'|',instdate) FROM recdtrn WHERE mnutype=301"))
                                 f.Close()

                                 Dim again As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 again.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 CType(MiscDb.Member(again, "txt_Slip"), Control).Text = slip
                                 MiscDb.Run(again, "LoadSlipData", False)
                                 Dim g2 As C1FlexGrid = Grid(again, "flx_main")
                                 Assert.Equal("BETA MILLS|" & Today(), g2.GetDataDisplay(1, g2.Cols("Party").Index) & "|" & g2.GetDataDisplay(1, g2.Cols("instdate").Index))
                                 again.Close()
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' Three cash payments saved on one slip, rows 1 and 2 selected with the cursor on row 2 and
    ''' removed: the two selected vouchers leave the database and the third, unselected, stays.
    ''' </summary>
    <Fact>
    Public Sub SavedPayments_TwoSelectedRemoved_DeletesThoseTwoOnly()
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (21,'ALPHA MILLS','AM1',1,'PURC'),(22,'BETA MILLS','BM1',1,'PURC'),(23,'GAMMA MILLS','GM1',1,'PURC');")
                             Dim cash As String = Value(Db, "SELECT actrnasid FROM menumaster WHERE menutype=301")
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim f As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 f.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 Dim g As C1FlexGrid = Grid(f, "flx_main")
                                 ' Each pass fills row r and saves it at once, giving one voucher
                                 ' per row: r = 2 writes BETA MILLS, id 22, amount 200.
                                 For r As Integer = 1 To 3
                                     g(r, g.Cols("Party").Index) = {"ALPHA MILLS", "BETA MILLS", "GAMMA MILLS"}(r - 1)
                                     g(r, g.Cols("partyid").Index) = 20 + r
                                     g(r, g.Cols("amt").Index) = 100 * r
                                     g(r, g.Cols("adjbill").Index) = "0"
                                     g.Row = r
                                     CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 Next
                                 Assert.Equal({"100", "200", "300"}, Values(Db, "SELECT ROUND(amount) FROM recdtrn ORDER BY amount"))
                                 g.Row = 2
                                 ' Row 1 is flagged as selected while row 2 holds the cursor, so
                                 ' rows 1 and 2 are both marked for removal.
                                 g.Rows(1).Selected = True
                                 ' Yes is registered in Answers for the message box window type,
                                 ' looked up by name, so the removal's confirmation gets Yes.
                                 Answers(Type.GetType("System.Windows.Forms.MessageBox+MessageBoxForm, System.Windows.Forms")) = DialogResult.Yes
                                 MiscDb.Run(f, "RemoveSelectedRows", g)
                                 Assert.Equal({"300"}, Values(Db, "SELECT ROUND(amount) FROM recdtrn ORDER BY amount"))
                                 ' Ordering by debit descending puts GAMMA MILLS, debit 300,
                                 ' before the cash account's row with debit 0.
                                 Assert.Equal({"GAMMA MILLS|300|0", "CASH|0|300"},
                                              Values(Db, "SELECT CONCAT(a.acname,'|',ROUND(g.dramount),'|',ROUND(g.cramount)) FROM garretra g JOIN accountmaster a ON (a.trnasid=g.actrnasid) WHERE g.menutype=301 ORDER BY g.dramount DESC"))
                                 f.Close()
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' Change of a bill's party (Ctrl+F1) while another user holds the bill's ledger rows: the
    ''' ledger update times out and the bill keeps its party, as its ledger rows do.
    ''' </summary>
    <Fact>
    Public Sub BillPartyChange_LedgerUpdateFails_BillKeepsItsParty()
        InYear(Db, True, Sub(shown)
                             ' Bill 5 of menu 101 belongs to party 21, and one garretra row for
                             ' that bill carries the same party; these are the rows the lock is
                             ' taken on.
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (21,'ALPHA MILLS','AM1',1,'PURC'),(22,'BETA MILLS','BM1',1,'PURC');" &
                                         "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill) VALUES (5, 1, 1, 101, 21, 'P-1');" &
                                         "INSERT INTO garretra (trnasid, actrnasid, refactrnasid, companyid, billid, menutype, rectype) VALUES (1, 21, 0, 1, 5, 101, 2);")
                             Dim cash As String = Value(Db, "SELECT actrnasid FROM menumaster WHERE menutype=301")
                             ' The server-wide lock wait timeout is saved so Finally can put it
                             ' back, since changing it touches every later session on the server.
                             Dim oldWait As String = Value(Db, "SELECT @@GLOBAL.innodb_lock_wait_timeout")
                             ' The second connection is a separate session, and it holds the row
                             ' locks that the form's update must wait on.
                             Using parent As New Form With {.IsMdiContainer = True}, other As New MySql.Data.MySqlClient.MySqlConnection(MiscDb.ServerText & "database=" & Db)
                                 parent.Show()
                                 Dim f As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 f.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 CType(MiscDb.Member(f, "txt_newparty"), Control).Tag = 22
                                 CType(MiscDb.Member(f, "txt_billno"), Control).Tag = 5
                                 other.Open()
                                 Try
                                     ' A session takes the global timeout when it connects, so
                                     ' only sessions opened after this wait about one second for a
                                     ' lock.
                                     MiscDb.Exec("", "SET GLOBAL innodb_lock_wait_timeout=1")
                                     ' FOR UPDATE locks the bill's garretra rows, and with no
                                     ' COMMIT the transaction stays open on the other session,
                                     ' keeping the locks.
                                     Using lock As New MySql.Data.MySqlClient.MySqlCommand("START TRANSACTION; SELECT * FROM garretra WHERE billid=5 FOR UPDATE;", other)
                                         lock.ExecuteNonQuery()
                                     End Using
                                     ' Type.EmptyTypes restricts the lookup to an UpdateBill with
                                     ' no parameters, which a name-only lookup such as MiscDb.Run
                                     ' cannot do.
                                     Dim update As Reflection.MethodInfo = f.GetType.GetMethod("UpdateBill", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing)
                                     Assert.False(CBool(update.Invoke(f, Nothing)))
                                 Finally
                                     ' Runs even when the assertion fails, so later tests get the
                                     ' timeout back.
                                     MiscDb.Exec("", "SET GLOBAL innodb_lock_wait_timeout=" & oldWait)
                                 End Try
                                 other.Close()
                                 ' Both the bill's party and its ledger row's party are still 21,
                                 ' not the requested 22.
                                 Assert.Equal("21|21", Value(Db, "SELECT CONCAT(b.actrnasid,'|',g.actrnasid) FROM billmaster b JOIN garretra g ON (g.billid=b.trnasid)"))
                                 f.Close()
                             End Using
                         End Sub)
    End Sub

End Class
