' Runs each miscellaneous tool against a fresh scratch database. Each test seeds rows with SQL,
' opens one tool's form and sets its controls or row marks as a user would. It then calls the
' tool's own step directly and reads the tables back to see what moved, changed or was listed.
' WithYear wraps most tests so the database is created before and dropped after, even when an
' assertion fails. Tests that answer message boxes with their own timer or switch culture do that
' wrapping by hand, and Values turns query results into pipe-joined strings so whole result sets
' compare as string arrays.
Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The miscellaneous tools (079) that the main window opens: the state and item merges, the
''' pending list against ledger comparison and the payment reminder, each run through its own code
''' against a scratch year database from table.sql.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class MiscellaneousTests

    ''' <summary>
    ''' Every test reuses this one database name, so tests in the shared collection have to run one
    ''' at a time; each creates it fresh and drops it afterwards.
    ''' </summary>
    Private Const Db As String = "garretra_misc079"

    Private Shared Function Values(ByVal sql As String) As String()
        ' Flattens each row to its column values joined by '|' in select order, so select
        ' trnasid,itemname over (1,'KEEP') gives "1|KEEP". A NULL gives an empty part because
        ' DBNull.ToString is empty. Row order follows the query, so multi-row checks add ORDER BY
        ' where order matters.
        Return H.Table(sql, Db).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) v.ToString))).ToArray
    End Function

    Private Shared Sub WithYear(ByVal body As Action)
        ' The database is built before the Try, so a failure here skips the drop; once it is
        ' built, the Finally drops it whether the body passes or throws.
        H.NewYearDatabase(Db)
        Try
            Using H.CloseDialogsSoon()
                body()
            End Using
        Finally
            ' IF EXISTS keeps the cleanup from throwing when the database is already gone.
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>Marks the grid row of the master id as the merge form's key handler does.</summary>
    Private Shared Sub Mark(ByVal f As Form, ByVal id As Integer, ByVal mark As String)
        ' Column 2 holds the master id and column 0 the mark. CInt throws if a row's id cell is
        ' empty, and every row with a matching id is marked, not just the first.
        For Each r As DataGridViewRow In CType(H.Member(f, "dgvMerging"), DataGridView).Rows
            If CInt(r.Cells(2).Value) = id Then r.Cells(0).Value = mark
        Next
    End Sub

    <Fact>
    Public Sub StatesMergeIntoTheKeptStateOnlyOnceOneIsKept()
        WithYear(Sub()
                     ' Account P points at 9002 through the text column acstate, account Q has no
                     ' state, and the bill points at 9003; 9001 is referenced by nothing.
                     H.Exec("INSERT INTO " & Db & ".statemaster (trnasid,stname) VALUES (9001,'AAA'),(9002,'BBB'),(9003,'CCC');" &
                            "INSERT INTO " & Db & ".accountmaster (trnasid,acname,acstate) VALUES (1,'P','9002'),(2,'Q','');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,state_id) VALUES (1,9003);")
                     Using f As New GARRETRA.Miscellaneous.frmStateMerging(Db)
                         f.ShowMe(Nothing, 1)
                         ' Two rows marked * are merge candidates, but no row is marked F yet.
                         Mark(f, 9002, "*") : Mark(f, 9003, "*")
                         ' With no F row the step is expected to return a non-empty message and
                         ' leave all three states in place.
                         Assert.NotEqual("", CStr(H.Run(f, "MergeMarked")))
                         Assert.Equal(3, Values("select trnasid from statemaster where trnasid>9000").Length)
                         ' Marking 9001 F names the state the others fold into, and the same call
                         ' then returns an empty string.
                         Mark(f, 9001, "F")
                         Assert.Equal("", CStr(H.Run(f, "MergeMarked")))
                     End Using
                     Assert.Equal(New String() {"9001"}, Values("select trnasid from statemaster where trnasid>9000"))
                     ' Q's empty acstate is expected to stay empty rather than take the kept id.
                     Assert.Equal(New String() {"9001", ""}, Values("select acstate from accountmaster order by trnasid"))
                     Assert.Equal(New String() {"9001"}, Values("select state_id from billmaster"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ItemMergeMovesBillLinesOntoTheKeptItemAndDropsTheOther()
        WithYear(Sub()
                     ' btrans holds the item code as a number and ctrans as text ('2'); both are
                     ' expected to be rewritten to 1.
                     H.Exec("INSERT INTO " & Db & ".itemmaster (trnasid,itemname) VALUES (1,'KEEP'),(2,'OLD');" &
                            "INSERT INTO " & Db & ".btrans (trnasid,itemcode) VALUES (1,2);" &
                            "INSERT INTO " & Db & ".ctrans (trnasid,itemcode) VALUES (1,'2');")
                     Using f As New GARRETRA.Miscellaneous.mrgItem(Db)
                         f.XShow(Nothing, 1)
                         ' One F and one * is enough to merge: item 2's lines move to item 1 and
                         ' item 2 is removed.
                         Mark(f, 2, "*") : Mark(f, 1, "F")
                         Assert.Equal("", CStr(H.Run(f, "MergeMarked")))
                     End Using
                     Assert.Equal(New String() {"1|KEEP"}, Values("select trnasid,itemname from itemmaster"))
                     Assert.Equal(New String() {"1"}, Values("select itemcode from btrans"))
                     Assert.Equal(New String() {"1"}, Values("select itemcode from ctrans"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub PendingListIsSetAgainstLedgerAndOnlyDifferingPartiesAreKept()
        WithYear(Sub()
                     ' AGREES: bill 1 leaves 1000 - 400 = 600 pending, and its ledger is 1000
                     ' debit - 400 credit = 600. DIFFERS: bill 2 leaves 500 pending, while its
                     ' ledger has only a 300 credit.
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,ac_tr_type) VALUES (1,'AGREES','SALE'),(2,'DIFFERS','PURC');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,netamount,recpayamount) VALUES " &
                            "(1,1,1,201,1000,400),(2,1,2,101,500,0);" &
                            "INSERT INTO " & Db & ".garretra (trnasid,companyid,actrnasid,dramount,cramount) VALUES " &
                            "(1,1,1,1000,0),(2,1,1,0,400),(3,1,2,0,300);")
                     Using f As New GARRETRA.Miscellaneous.plistacbalform(Db, "T")
                         f.ShowMeNow(Nothing, 1, "2025", 1)
                         ' With False both parties come back, agreeing or not.
                         Dim all As DataTable = CType(H.Run(f, "GetComparison", False), DataTable)
                         Assert.Equal(2, all.Rows.Count)
                         ' With True only differing parties remain. The expected signs show this
                         ' party's amounts as -500 pending and -300 ledger, and the difference is
                         ' ledger - pending = -300 - (-500) = 200.
                         Dim diff As DataTable = CType(H.Run(f, "GetComparison", True), DataTable)
                         Assert.Equal("DIFFERS|-500|-300|200", String.Join("|", diff.Rows(0)("party"), CDec(diff.Rows(0)("pending")).ToString("0"),
                                                                           CDec(diff.Rows(0)("ledger")).ToString("0"), CDec(diff.Rows(0)("difference")).ToString("0")))
                         Assert.Equal(1, diff.Rows.Count)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub ReminderListsOnlyDueSaleBillsWithABalance()
        WithYear(Sub()
                     ' Builds a quoted yyyy-MM-dd literal n days from today, so each bill is due
                     ' or not due whatever day the test runs.
                     Dim d As Func(Of Integer, String) = Function(n) "'" & Date.Today.AddDays(n).ToString("yyyy-MM-dd") & "'"
                     ' DUE is dated 40 days ago with 30 pay days. LATER is dated 5 days ago, so
                     ' with 30 pay days it is still 25 days ahead. PAID has received equal to net,
                     ' so no balance. PURCH has menutype 101 and is expected to be absent.
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,mobile) VALUES (1,'PARTY','99');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,bill,billdate,paydays,duedate,netamount,recpayamount) VALUES " &
                            "(1,1,1,201,'DUE'," & d(-40) & ",30,NULL,100,0),(2,1,1,201,'LATER'," & d(-5) & ",30,NULL,100,0)," &
                            "(3,1,1,201,'PAID'," & d(-40) & ",0," & d(-1) & ",100,100),(4,1,1,101,'PURCH'," & d(-40) & ",0," & d(-1) & ",100,0);")
                     Using f As New GARRETRA.Miscellaneous.remdrform(Db)
                         f.ShowMeNow(Nothing, False, 1)
                         Dim due As DataTable = CType(H.Run(f, "GetDueBills", Date.Today), DataTable)
                         ' days is expected to be 10: the 40 days since the bill date less its 30
                         ' pay days, since the due date is NULL.
                         Assert.Equal(New String() {"DUE|10"}, due.Rows.Cast(Of DataRow).Select(Function(r) r("bill").ToString & "|" & r("days").ToString).ToArray)
                     End Using
                 End Sub)
    End Sub

    ''' <summary>
    ''' Change Invoice Status loads a sale as the sales pad's Insert_Bill_Master writes it (no TDS in
    ''' others, no receipt date) and saves it as paid (its status columns CNG_*).
    ''' </summary>
    <Fact>
    Public Sub ChangeInvoiceStatusLoadsAndSavesASaleOfTheSalesPad()
        ' The database is made and dropped by hand here, because the timer and culture set below
        ' have to be undone in the same Finally.
        H.NewYearDatabase(Db)
        ' The confirmation is answered Yes, the other boxes OK.
        Dim shown As New List(Of String)
        ' Every 100 ms each open modal form is logged with its title and private string fields,
        ' then closed: Yes when its title contains Confirm, OK otherwise. The log becomes the
        ' failure message of the final check.
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                        shown.Add(m.Text & ": " & String.Join(" ", m.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(m)))))
                                        m.DialogResult = If(m.Text.Contains("Confirm"), DialogResult.Yes, DialogResult.OK)
                                    Next
                                End Sub
        answer.Start()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB makes the typed 15/12/2026 read as 15 December; the caller's culture is kept so it
        ' can be restored.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            ' The bill has a received amount equal to its net of 900 but no receipt date.
            H.Exec("INSERT INTO " & Db & ".billmaster (trnasid,coid,menutype,voucherno,bill,billdate,actrnasid,netamount,act_recamt) VALUES (1,1,201,'1','1','2026-12-15',5,900,900);")
            Using f As New GARRETRA.Miscellaneous.cbsfrm(Db)
                f.ShowMeNow(Nothing, 1, 2, "2026-2027")
                ' Bill 1 typed and Enter, as the bill box loads it.
                CType(H.Member(f, "txt_bill"), Control).Text = "1"
                H.Run(f, "LoadBill")
                ' After loading, net is expected to be 900, TDS 0 and Save enabled. Val reads a
                ' formatted 900.00 as 900 just the same.
                Assert.Equal({"900", "0", "True"}, {Val(CType(H.Member(f, "txt_netamt"), Control).Text).ToString, Val(CType(H.Member(f, "TxtTDS"), Control).Text).ToString, CType(H.Member(f, "btn_Save"), Control).Enabled.ToString})
                CType(H.Member(f, "chkstst"), CheckBox).Checked = True
                CType(H.Member(f, "txtmsk_Date"), Control).Text = "15/12/2026"
                H.Run(f, "ChangeStatus")
            End Using
            ' upd 1 and a recd_dt equal to the typed date show the bill saved as paid; on failure
            ' the logged dialog texts are shown.
            Assert.True(Values("select upd, date_format(recd_dt,'%Y-%m-%d') from billmaster")(0) = "1|2026-12-15", String.Join(" | ", shown))
        Finally
            ' Restored before the timer is disposed and the database dropped, so later tests get
            ' the original culture even after a failure.
            Threading.Thread.CurrentThread.CurrentCulture = culture
            answer.Dispose()
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub MissingVouchersListsTheGapsOfTheChosenBook()
        WithYear(Sub()
                     ' Vouchers 1 and 4 exist in the book, which leaves 2 and 3 as gaps.
                     H.Exec("INSERT INTO " & Db & ".menumaster (trnasid,menudesc,menutype,parantmenu) VALUES (1,'SALE BOOK',201,'SALES');" &
                            "INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (1,'P');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,voucherno,billdate) VALUES " &
                            "(1,1,1,201,'1','2025-04-01'),(2,1,1,201,'4','2025-04-03');")
                     Using f As New GARRETRA.Miscellaneous.checklstform(Db)
                         ' Set before ShowMeNow so the form opens already in this mode.
                         f.SHOWINGTYPE = GARRETRA.Miscellaneous.checklstform.SHOWING_TYPE.RECONCILE
                         f.ShowMeNow(Nothing, 1, 1, Nothing, Nothing)
                         CType(H.Member(f, "cmb_mv_pamnus"), ComboBox).SelectedItem = "SALES"
                         Assert.True(CBool(H.Run(f, "GetVouchers")))
                         Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "flx_vm"), C1.Win.C1FlexGrid.C1FlexGrid)
                         ' Row 0 is the grid header, so data rows run from 1 to Count-1. Gap 2 is
                         ' expected to carry 01/04/2025, the date of voucher 1 before it, and gap
                         ' 3 no date.
                         Assert.Equal(New String() {"2|01/04/2025|MISSING VOUCHER", "3||MISSING VOUCHER"},
                                      Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) g(r, 1).ToString & "|" & g(r, 2).ToString & "|" & g(r, 3).ToString).ToArray)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub CityMergeMovesAccountsToTheFinalCityAndDropsTheOthers()
        WithYear(Sub()
                     ' Account P holds both the city code and the city name, and both are expected
                     ' to change.
                     H.Exec("INSERT INTO " & Db & ".citymaster (trnasid,cityname) VALUES (9001,'SURAT'),(9002,'SURAT CITY');" &
                            "INSERT INTO " & Db & ".accountmaster (trnasid,acname,citycode,cityname) VALUES (1,'P',9002,'SURAT CITY');")
                     ' Not wrapped in a Using, because a successful merge is expected to dispose
                     ' the form itself.
                     Dim f As New GARRETRA.Miscellaneous.frmCityMerging(Db)
                     f.ShowMe(Nothing, 1)
                     Dim g As DataGridView = CType(H.Member(f, "dgvCityMerging"), DataGridView)
                     For Each r As DataGridViewRow In g.Rows
                         ' Only rows above 9000 are marked, 9001 F and 9002 *, so rows seeded by
                         ' table.sql stay unmarked and untouched.
                         If CInt(r.Cells(2).Value) > 9000 Then r.Cells(0).Value = If(CInt(r.Cells(2).Value) = 9001, "F", "*")
                     Next
                     CType(H.Member(f, "btnMerge"), Button).PerformClick()
                     Assert.True(f.IsDisposed)
                     Assert.Equal(New String() {"9001|SURAT"}, Values("select trnasid,cityname from citymaster where trnasid>9000"))
                     Assert.Equal(New String() {"9001|SURAT"}, Values("select citycode,cityname from accountmaster"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub AccountMergeMovesPostingsAndBillsAndRemovesTheSource()
        WithYear(Sub()
                     ' Posting 1 refers to account 1 through actrnasid, and posting 2 refers to it
                     ' through refactrnasid and bcd '1'.
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,acgrpid,acbrokercode) VALUES (1,'OLD',1,'0'),(2,'NEW',1,'0');" &
                            "INSERT INTO " & Db & ".garretra (trnasid,actrnasid,refactrnasid,bcd) VALUES (1,1,2,'0'),(2,2,1,'1');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,actrnasid) VALUES (1,1);")
                     Using f As New GARRETRA.Miscellaneous.mrgacfrm(Db)
                         ' The source and destination account ids go in through the boxes' Tag,
                         ' not their text.
                         CType(H.Member(f, "txt_source"), Control).Tag = 1
                         CType(H.Member(f, "txt_dest"), Control).Tag = 2
                         ' Ticked so the source account is deleted once its rows have moved.
                         CType(H.Member(f, "chkbx_del_aft"), CheckBox).Checked = True
                         Assert.True(CBool(H.Run(f, "MergeAccounts")))
                     End Using
                     ' Every reference to 1 becomes 2, including bcd '1' on posting 2, while bcd
                     ' '0' on posting 1 stays.
                     Assert.Equal(New String() {"1|2|2|0", "2|2|2|2"}, Values("select trnasid,actrnasid,refactrnasid,bcd from garretra order by trnasid"))
                     Assert.Equal(New String() {"2"}, Values("select actrnasid from billmaster"))
                     Assert.Equal(New String() {"NEW"}, Values("select acname from accountmaster"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangeBrokerMovesOnlyTheUnpaidBillsOfTheTickedParty()
        WithYear(Sub()
                     ' Bill 1 has nothing received and bill 2 has 50 received; each bill has one
                     ' posting with bcd '0'.
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,acbrokercode) VALUES (1,'PARTY','0'),(5,'NEW BROKER','0');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,recpayamount,brokercode) VALUES (1,1,1,201,0,0),(2,1,1,201,50,0);" &
                            "INSERT INTO " & Db & ".garretra (trnasid,companyid,billid,menutype,bcd) VALUES (1,1,1,201,'0'),(2,1,2,201,'0');")
                     Using f As New GARRETRA.Miscellaneous.xtraChangeBroker(Db)
                         ' The company id field is set directly because the form is never shown.
                         f.GetType.GetField("_COMPANYID", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 1)
                         H.Run(f, "SetGrd") : H.Run(f, "LoadParties")
                         ' Row 1 is the first party row under the header, and column 0 is its
                         ' tick.
                         CType(H.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid).SetCellCheck(1, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
                         CType(H.Member(f, "TXT_NEW_BROK"), Control).Tag = 5
                         CType(H.Member(f, "CHK_ACMST_UPDATE"), DevExpress.XtraEditors.CheckEdit).Checked = True
                         ' Unticked, so bills with a received amount keep their broker: bill 2 and
                         ' its posting stay at 0.
                         CType(H.Member(f, "CHK_PAID_BILL"), DevExpress.XtraEditors.CheckEdit).Checked = False
                         Assert.True(CBool(H.Run(f, "ChangeBroker")))
                     End Using
                     Assert.Equal(New String() {"1|5", "2|0"}, Values("select trnasid,brokercode from billmaster order by trnasid"))
                     Assert.Equal(New String() {"1|5", "2|0"}, Values("select billid,bcd from garretra order by billid"))
                     ' Ticking the master update also sets the party's own broker to 5.
                     Assert.Equal(New String() {"5"}, Values("select acbrokercode from accountmaster where trnasid=1"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub WriteOffMarksTheTickedPendingSaleBillPaid()
        WithYear(Sub()
                     ' Two menutype 201 bills and one menutype 101 bill, all with upd '0'.
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (1,'P');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,voucherno,billdate,upd) VALUES " &
                            "(1,1,1,201,'1','2025-04-01','0'),(2,1,1,201,'2','2025-04-02','0'),(3,1,1,101,'1','2025-04-01','0');")
                     Using f As New GARRETRA.Miscellaneous.xtrafrmWOff(Db)
                         f.xShow(Nothing, 1, "T")
                         CType(H.Member(f, "CMB_TYPE"), Object).SelectedIndex = 1
                         Assert.True(CBool(H.Run(f, "LoadData")))
                         Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                         ' A header plus two rows: with type index 1, only the two 201 bills are
                         ' listed.
                         Assert.Equal(3, g.Rows.Count)
                         ' The column index comes from the form's column map field sel, and
                         ' ticking row 1 selects bill 1 only.
                         g.SetCellCheck(1, CInt(H.Member(H.Member(f, "flxCols"), "sel")), C1.Win.C1FlexGrid.CheckEnum.Checked)
                         Assert.True(CBool(H.Run(f, "SaveChanges")))
                     End Using
                     ' Only the ticked bill becomes 1; the unticked bill and the 101 bill stay 0.
                     Assert.Equal(New String() {"1|1", "2|0", "3|0"}, Values("select trnasid,upd from billmaster order by trnasid"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub WriteOffFinishFromMillListsTheMillInwardBillsNotTheSales()
        WithYear(Sub()
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (1,'P');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,voucherno,billdate,upd) VALUES " &
                            "(1,1,1,201,'1','2025-04-01','0'),(2,1,1,4101,'7','2025-04-02','0');")
                     Using f As New GARRETRA.Miscellaneous.xtrafrmWOff(Db)
                         f.xShow(Nothing, 1, "T")
                         ' Index 6 is expected to list only the menutype 4101 bill, voucher 7, and
                         ' not the 201 bill.
                         CType(H.Member(f, "CMB_TYPE"), Object).SelectedIndex = 6
                         Assert.True(CBool(H.Run(f, "LoadData")))
                         Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                         Assert.Equal(New String() {"7"}, Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) g.GetDataDisplay(r, CInt(H.Member(H.Member(f, "flxCols"), "vhno")))).ToArray)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub MissingPostsFindsTheBillWithoutItsLedgerPosting()
        WithYear(Sub()
                     ' Bill 1 has a garretra row carrying its billid, and bill 2 has none.
                     H.Exec("INSERT INTO " & Db & ".billmaster (trnasid,coid,menutype,voucherno,billdate) VALUES " &
                            "(1,1,201,'1','2025-04-01'),(2,1,201,'2','2025-04-02');" &
                            "INSERT INTO " & Db & ".garretra (trnasid,companyid,billid,menutype,rectype,dramount) VALUES (1,1,1,201,1,100);")
                     Using f As New GARRETRA.Miscellaneous.xtramissingpost(Db)
                         f.XShow(Nothing, 1)
                         Dim dt As DataTable = CType(H.Run(f, "CheckBillMaster"), DataTable)
                         Assert.Equal(New String() {"2"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("VHNO").ToString).ToArray)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub ExportedGreyBillTakesTheNextVoucherOfTheOtherCompany()
        WithYear(Sub()
                     ' Company 1's bill, voucher 5, has a posting. Company 2 already has voucher 3
                     ' of the same menutype, so the next number there is 4.
                     H.Exec("INSERT INTO " & Db & ".companymaster (trnasid,coname) VALUES (1,'A'),(2,'B');" &
                            "INSERT INTO " & Db & ".menumaster (trnasid,menudesc,menutype) VALUES (1,'GREY',1101);" &
                            "INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (1,'P');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,voucherno,bill,billdate) VALUES " &
                            "(1,1,1,1101,'5','G5','2025-04-01'),(2,2,1,1101,'3','G3','2025-04-01');" &
                            "INSERT INTO " & Db & ".garretra (trnasid,companyid,billid,menutype,voucherno) VALUES (1,1,1,1101,'5');")
                     Using f As New GARRETRA.Miscellaneous.expbilform(Db)
                         f.ShowMeNow(Nothing, 1, "A", 1)
                         H.Run(f, "GetEntries")
                         Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "flx_vochers"), C1.Win.C1FlexGrid.C1FlexGrid)
                         ' A header plus one row: only company 1's bill is listed, company 1 being
                         ' the one the form opened with.
                         Assert.Equal(2, g.Rows.Count)
                         g.SetCellCheck(1, CInt(H.Member(H.Member(f, "grdcol"), "sel")), C1.Win.C1FlexGrid.CheckEnum.Checked)
                         ' Index 0 is expected to be company 2, since the result moves the bill to
                         ' coid 2.
                         CType(H.Member(f, "cmb_exp_to_co"), ComboBox).SelectedIndex = 0
                         Assert.True(CBool(H.Run(f, "Export")))
                     End Using
                     Assert.Equal(New String() {"2|4"}, Values("select coid,voucherno from billmaster where trnasid=1"))
                     ' The posting moves with the bill, to the same company and voucher number.
                     Assert.Equal(New String() {"2|4"}, Values("select companyid,voucherno from garretra"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub MillInwardCheckListsTheMillBillWithoutItsPosting()
        WithYear(Sub()
                     ' Bill 1 (voucher 7) has no posting, while bill 2 (voucher 8) has one.
                     H.Exec("INSERT INTO " & Db & ".companymaster (trnasid,coname) VALUES (1,'A');" &
                            "INSERT INTO " & Db & ".menumaster (trnasid,menudesc,menutype) VALUES (1,'MILL INWARD',4101);" &
                            "INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (1,'P');" &
                            "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,voucherno,bill,billdate) VALUES " &
                            "(1,1,1,4101,'7','M7','2025-04-01'),(2,1,1,4101,'8','M8','2025-04-02');" &
                            "INSERT INTO " & Db & ".garretra (trnasid,companyid,billid,menutype,voucherno) VALUES (1,1,2,4101,'8');")
                     Using f As New GARRETRA.Miscellaneous.xtramissingpost(Db)
                         ' Called without showing the form; rows are labelled with the menu
                         ' description and voucher number.
                         Dim dt As DataTable = CType(H.Run(f, "MillInward"), DataTable)
                         Assert.Equal(New String() {"MILL INWARD|7"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("MENU").ToString & "|" & r("VHNO").ToString).ToArray)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub RepairOfMinusCreditsLeavesThePositiveCreditsAlone()
        H.NewYearDatabase(Db)
        ' The confirmation is answered Yes, the closing note OK.
        Dim answer As New Timer With {.Interval = 100}
        ' Every 100 ms each open modal form is answered Yes, covering both the confirmation and
        ' the closing note.
        AddHandler answer.Tick, Sub()
                                    For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                        m.DialogResult = DialogResult.Yes
                                    Next
                                End Sub
        answer.Start()
        Try
            ' Both postings have billid -100; only the negative credit is expected to turn
            ' positive.
            H.Exec("INSERT INTO " & Db & ".garretra (trnasid,companyid,billid,cramount) VALUES (1,1,-100,-12.5),(2,1,-100,40);")
            Using f As New GARRETRA.Miscellaneous.chkerrfrm(Db)
                ' iCoid is set directly because the form is never shown.
                f.GetType.GetField("iCoid", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 1)
                CType(H.Member(f, "rb2"), RadioButton).Checked = True
                H.Run(f, "btn_repair_Click", Nothing, EventArgs.Empty)
            End Using
            ' cramount comes back with three decimals, so -12.5 is expected as 12.500 and 40 as
            ' 40.000.
            Assert.Equal(New String() {"1|12.500", "2|40.000"}, Values("select trnasid,cramount from garretra order by trnasid"))
        Finally
            answer.Dispose()
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub BrokeragePaymentsByBrokerageDateComeInDateOrder()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB renders dates as dd/MM/yyyy, the form the expected strings use; the caller's
        ' culture is restored in the Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            WithYear(Sub()
                         ' brok_dt is written as dd/MM/yyyy text. Compared as text, 05/01/2025
                         ' would sort before 10/12/2024, so the expected B2 then B1 is the
                         ' calendar order.
                         H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (1,'P');" &
                                "INSERT INTO " & Db & ".billmaster (trnasid,coid,actrnasid,menutype,bill,billdate) VALUES " &
                                "(1,1,1,201,'B1','2024-11-01'),(2,1,1,201,'B2','2024-11-02');" &
                                "INSERT INTO " & Db & ".brokerage (billid,brok_dt,brok_amt) VALUES (1,'05/01/2025',10),(2,'10/12/2024',10);")
                         Using f As New GARRETRA.Miscellaneous.xtraBrokPayment(Db)
                             ' The field _COMPNAYID is set as spelled, because the form is never
                             ' shown.
                             f.GetType.GetField("_COMPNAYID", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 1)
                             CType(H.Member(f, "TXT_FRM_DT"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 1)
                             CType(H.Member(f, "TXT_TO_DT"), C1.Win.C1Input.C1DateEdit).Value = New Date(2025, 3, 31)
                             ' Ticked to select by brokerage date; both brokerage dates fall
                             ' between 1 April 2024 and 31 March 2025.
                             CType(H.Member(f, "CHK_BROK_DATE"), DevExpress.XtraEditors.CheckEdit).Checked = True
                             Dim dt As DataTable = CType(H.Run(f, "GenerateData"), DataTable)
                             Assert.Equal(New String() {"B2|10/12/2024", "B1|05/01/2025"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("bno").ToString & "|" & r("brk_recd_dt").ToString).ToArray)
                         End Using
                     End Sub)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
