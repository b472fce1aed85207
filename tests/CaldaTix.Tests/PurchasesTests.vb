' Drives the purchase and grey purchase windows of GARRETRA.Purchases from xUnit by calling their
' private methods and setting their private fields through reflection, then checks the rows they
' write to a scratch year database and reads them back into fresh windows. Each test that types
' dates switches the thread culture to en-GB before building the database, then restores the
' culture and drops the database in Finally. Window tests follow one order: the form's grid set-up
' methods, then EntryColumns to name the entry and totals columns, then Header for the voucher
' fields, then entry rows, and last the form's own calculate and save methods. All tests share one
' database name and the ProcedureScratchDb collection, so they never run alongside each other.
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The purchase windows of 092 GARRETRA.Purchases: a purchase bill (purchasefrm) worked out,
''' saved and loaded again through the form's own code, and a grey purchase (greypfrm) whose takas
''' are entered in its taka panel, saved with the bill and loaded again. Scratch year database from
''' table.sql on MariaDB 127.0.0.1:3310 (db.sh), in the program's en-GB (dd/MM/yyyy) culture;
''' message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class PurchasesTests

    ''' <summary>
    ''' Every test creates this database and drops it in its Finally block, so only one test at a
    ''' time may hold it, which the shared collection ensures.
    ''' </summary>
    Private Const Db As String = "garretra_p92purch"

    ''' <summary>
    ''' Sets a private instance field declared on the object's own runtime type; GetField returns
    ''' Nothing for an unknown name or for a base class's private field, and SetValue then fails
    ''' with NullReferenceException instead of setting anything.
    ''' </summary>
    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Fetches a form member by name through the shared helper and casts it, so a member of another
    ''' type fails with InvalidCastException.
    ''' </summary>
    Private Shared Function Grid(ByVal f As Object, ByVal name As String) As C1FlexGrid
        Return CType(Masters074Tests.Member(f, name), C1FlexGrid)
    End Function

    ''' <summary>The entry pad columns the forms name; amount = qty x rate and totalled.</summary>
    Private Shared Sub EntryColumns(ByVal f As Object, ByVal ParamArray extra As String())
        ' The ten shared columns come first, and any extra names passed in (taka and takatransid
        ' for the grey form) follow in the order given.
        Dim names As New List(Of String)({"srno", "desc1", "itemcode", "pcs", "qty", "rate", "amount", "xpcs", "xqty", "xrate"})
        names.AddRange(extra)
        Dim g As C1FlexGrid = Grid(f, "flx_Entry")
        ' Setting Cols.Count resizes the grid to exactly these columns, and each column is then
        ' named by position.
        g.Cols.Count = names.Count
        For c As Integer = 0 To names.Count - 1
            g.Cols(c).Name = names(c)
        Next
        g.Cols("qty").UserData = "1|1|1|"
        ' The totals grid follows the entry columns, as SetEntryPad lays it out.
        Dim t As C1FlexGrid = Grid(f, "flx_ETotals")
        ' Same count and names as the entry grid, so a total for a column lands in the totals
        ' column of the same name.
        t.Cols.Count = names.Count
        For c As Integer = 0 To names.Count - 1
            t.Cols(c).Name = names(c)
        Next
        ' The amount column carries the formula qty;*;rate, which EvaluatateFormulaAndTotals works
        ' out: qty 25.5 and rate 40 give 1020 in the first test.
        g.Cols("amount").UserData = "2|0|1|qty;*;rate"
    End Sub

    ''' <summary>
    ''' Fills the header that the tests later find in billmaster and the ledger: voucher number,
    ''' bill text, date, party account 3 in the account box's Tag, and the private menu type and
    ''' master account 5 fields.
    ''' </summary>
    Private Shared Sub Header(ByVal f As Object, ByVal voucher As String, ByVal bill As String, ByVal menuType As Integer)
        CType(Masters074Tests.Member(f, "txt_VucherNo"), Control).Text = voucher
        CType(Masters074Tests.Member(f, "txt_Bill"), Control).Text = bill
        ' Uses the current culture's short date pattern, so the calling test must already have set
        ' en-GB for the text to read as dd/MM/yyyy.
        CType(Masters074Tests.Member(f, "txtmsk_Date"), Control).Text = New Date(2024, 5, 6).ToString("d")
        ' The party id goes in Tag, not Text; the grey tests insert account 3 and expect it to be
        ' credited in the ledger.
        CType(Masters074Tests.Member(f, "txt_Account"), Control).Tag = 3
        SetField(f, "_mnuType", menuType)
        ' Account 5 is the one the grey test expects to be debited.
        SetField(f, "_mnuMasterAcID", 5)
    End Sub

    <Fact>
    Public Sub PurchaseBillIsWorkedOutSavedAndLoadedAgain()
        ' The culture is switched before the database and form are made and restored in Finally,
        ' so later tests on this thread keep their own culture.
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        Try
            Dim id As Integer
            Using Masters074Tests.CloseDialogsSoon()
                ' The reloading window below is built with the same arguments, so both windows
                ' work against the same database and year.
                Using f As New GARRETRA.Purchases.purchasefrm(Nothing, Db, 1, "2024-2025", 1, 0, 0)
                    ' Set-up order: InitilizeGrd first, then EntryColumns renames the entry
                    ' layout, then the misc info grids, whose set-up methods return Boolean
                    ' success.
                    Assert.True(CBool(Masters074Tests.Run(f, "InitilizeGrd")))
                    EntryColumns(f)
                    Assert.True(CBool(Masters074Tests.Run(f, "SetMiscInfoGrd")))
                    Assert.True(CBool(Masters074Tests.Run(f, "SetMisc_DefaultGrd")))
                    Header(f, "3", "P-3", 101)
                    Dim e As C1FlexGrid = Grid(f, "flx_Entry")
                    ' Row 0 is the header row, so two rows give one entry line at index 1.
                    e.Rows.Count = 2
                    e(1, "desc1") = "GREY POPLIN" : e(1, "itemcode") = 11 : e(1, "pcs") = 2 : e(1, "qty") = 25.5 : e(1, "rate") = 40
                    ' Works out row 1's formula: amount = 25.5 x 40 = 1020.
                    Masters074Tests.Run(f, "EvaluatateFormulaAndTotals", 1)
                    Assert.Equal(1020.0, Val(e(1, "amount")))
                    ' A fixed freight line (no expression) of 30.40 is added; the company rounds the net to whole rupees.
                    Dim al As C1FlexGrid = Grid(f, "flx_AddLess")
                    al(1, "Description") = "FREIGHT" : al(1, "ALTransID") = 7 : al(1, "Behavior") = "ADD" : al(1, "Amount") = 30.4 : al(1, "Expression") = Nothing
                    ' With rounding on, CalculateNETAmount turns 1020 + 30.40 = 1050.40 into 1050
                    ' and keeps 1050 - 1050.40 = -0.40 in mdDifference.
                    SetField(f, "ROUNDOFF_NET_AMT", True)
                    Assert.True(CBool(Masters074Tests.Run(f, "CalculateNETAmount", False)))
                    Assert.Equal(1050.0, CDbl(Masters074Tests.Member(f, "NET_AMOUNT")))
                    ' Rounded to two places because the difference comes from floating-point
                    ' subtraction and can carry a tiny binary error.
                    Assert.Equal(-0.4, Math.Round(CDbl(Masters074Tests.Member(f, "mdDifference")), 2))

                    ' The master row is saved first; its returned id is the key that the item and
                    ' add/less saves write into their rows.
                    id = CInt(Masters074Tests.Run(f, "SaveInBillMaster", 3, 5, "0", 0, "", 0, 0, 0, 0))
                    Assert.True(id > 0)
                    Assert.True(CBool(Masters074Tests.Run(f, "SaveBillTransactions", id)))
                    Assert.True(CBool(Masters074Tests.Run(f, "SaveBillAddLessTransactions", id)))

                    ' Then the form is cleared for the next voucher, the party kept, the saved one reachable by Previous.
                    Masters074Tests.Run(f, "PrepareToNewBill", True, False)
                    ' After PrepareToNewBill the voucher number has moved on from 3 to 4, the
                    ' bill's Tag is 0, the party stays in the account Tag, and one empty entry row
                    ' is left.
                    Assert.Equal("4", CType(Masters074Tests.Member(f, "txt_VucherNo"), Control).Text)
                    Assert.Equal(0, CInt(CType(Masters074Tests.Member(f, "txt_Bill"), Control).Tag))
                    Assert.Equal(3, CInt(CType(Masters074Tests.Member(f, "txt_Account"), Control).Tag))
                    Assert.Equal(2, e.Rows.Count)
                    Assert.Equal(0.0, CDbl(Masters074Tests.Member(f, "NET_AMOUNT")))
                    Assert.True(CType(Masters074Tests.Member(f, "btn_Previous"), Button).Enabled)
                End Using
                ' Checked straight from the database after the form is disposed: billmaster holds
                ' the bill text and the rounded net of 1050, and btrans keeps qty 25.5, pieces 2
                ' (in ppcs) and amount 1020.
                Dim master As DataRow = Masters074Tests.Table("select voucherno,bill,menutype,actrnasid,netamount from billmaster where trnasid=" & id, Db).Rows(0)
                Assert.Equal("P-3", master("bill").ToString)
                Assert.Equal(1050D, CDec(master("netamount")))
                Dim item As DataRow = Masters074Tests.Table("select itemcode,qty,ppcs,amount from btrans where billtransid=" & id, Db).Rows(0)
                Assert.Equal(25.5D, CDec(item("qty")))
                Assert.Equal(2D, CDec(item("ppcs")))
                Assert.Equal(1020D, CDec(item("amount")))

                ' Loaded again into a new form: the same line, the same add/less and net amount.
                Using g As New GARRETRA.Purchases.purchasefrm(Nothing, Db, 1, "2024-2025", 1, 0, 0)
                    Masters074Tests.Run(g, "InitilizeGrd")
                    EntryColumns(g)
                    SetField(g, "ROUNDOFF_NET_AMT", True)
                    Assert.True(CBool(Masters074Tests.Run(g, "LoadBillTransactions", id)))
                    Assert.True(CBool(Masters074Tests.Run(g, "LoadBillAddLessTrasactions", id)))
                    ' Expression is cleared after loading, as in the first window, so
                    ' CalculateNETAmount treats the freight as a fixed 30.40 and again gives 1050.
                    Grid(g, "flx_AddLess")(1, "Expression") = Nothing
                    Dim e As C1FlexGrid = Grid(g, "flx_Entry")
                    Assert.Equal("GREY POPLIN", e(1, "desc1").ToString)
                    Assert.Equal(1020.0, Val(e(1, "amount")))
                    Assert.True(CBool(Masters074Tests.Run(g, "CalculateNETAmount", False)))
                    Assert.Equal(1050.0, CDbl(Masters074Tests.Member(g, "NET_AMOUNT")))
                End Using
            End Using
        Finally
            ' Runs even when an assertion fails, so the culture is restored and the scratch
            ' database dropped.
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub GreyPurchaseTakasAreEnteredSavedAndLoadedAgain()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        ' Accounts 3 and 5 are the ids that Header puts in the party Tag and the master account
        ' field; the ledger checks below expect them back.
        Masters074Tests.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,accode) VALUES (3,'RAJ WEAVERS','RW'),(5,'GREY PURCHASE','GP');")
        Try
            Dim id As Integer
            Using Masters074Tests.CloseDialogsSoon()
                Using f As New GARRETRA.Purchases.greypfrm(Nothing, Db, 1, "2024-2025", 1, 0)
                    Masters074Tests.Run(f, "InitilizeGrd")
                    ' The grey entry pad has two extra columns, taka and takatransid, after the
                    ' shared ten.
                    EntryColumns(f, "taka", "takatransid")
                    ' Builds the taka panel grid, flx_taka_Entry, which is filled below.
                    Masters074Tests.Run(f, "SetTakaGrd")
                    Masters074Tests.Run(f, "SetMiscInfoGrd")
                    Masters074Tests.Run(f, "SetMisc_DefaultGrd")
                    Header(f, "4", "G-4", 102)
                    ' The challan and checker date boxes get the same culture-formatted date as
                    ' the bill date.
                    CType(Masters074Tests.Member(f, "txtmsk_ChlnDate"), Control).Text = New Date(2024, 5, 6).ToString("d")
                    CType(Masters074Tests.Member(f, "txtmsk_ChkrDate"), Control).Text = New Date(2024, 5, 6).ToString("d")
                    SetField(f, "TAKAWISE_PURCHASE_ENABLED", True)
                    Dim e As C1FlexGrid = Grid(f, "flx_Entry")
                    e.Rows.Count = 2
                    e(1, "desc1") = "GREY 60X60" : e(1, "itemcode") = 11 : e(1, "taka") = 1 : e(1, "rate") = 20

                    ' Two pieces of 50.5 and 49.5 metres entered in the taka panel of the line.
                    Masters074Tests.Run(f, "ShowTakaEntry", True, "GREY 60X60", 1, 11)
                    Dim t As C1FlexGrid = Grid(f, "flx_taka_Entry")
                    ' The panel opens with its header row and one entry row.
                    Assert.Equal(2, t.Rows.Count)
                    t(1, "QTY") = 50.5
                    ' Rows.Add appends the row for the second piece, and its Index addresses the
                    ' new cells.
                    Dim r As Integer = t.Rows.Add.Index
                    t(r, "PCS") = 1 : t(r, "QTY") = 49.5
                    Masters074Tests.Run(f, "SaveTakaRows", 1)
                    Assert.Equal(2.0, Val(e(1, "pcs")))
                    Assert.Equal(100.0, Val(e(1, "qty")))
                    Assert.Equal(2000.0, Val(e(1, "amount")))

                    ' This value is saved with the bill and must read back as 12.5 after
                    ' reloading.
                    CType(Masters074Tests.Member(f, "numedt_we"), C1.Win.C1Input.C1NumericEdit).Value = 12.5
                    ' Saved by the form's Save button: bill, item line, takas and ledger.
                    Masters074Tests.Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                End Using
                ' The new bill is found by the menu type 102 and voucher '4' that Header set.
                id = CInt(Masters074Tests.Table("select trnasid from billmaster where menutype=102 and voucherno='4'", Db).Rows(0)(0))
                Assert.Equal(2000D, CDec(Masters074Tests.Table("select amount from btrans where billtransid=" & id, Db).Rows(0)(0)))
                ' The weaver (3) is credited with the bill, the grey purchase account (5) debited.
                Dim ledger As DataTable = Masters074Tests.Table("select actrnasid,cramount,dramount from garretra where billid=" & id & " order by cramount desc", Db)
                ' Sorting by credit in descending order puts the credited weaver row first and the
                ' debited account row second.
                Assert.Equal(2, ledger.Rows.Count)
                Assert.Equal(3, CInt(ledger.Rows(0)("actrnasid")))
                Assert.Equal(2000D, CDec(ledger.Rows(0)("cramount")))
                Assert.Equal(5, CInt(ledger.Rows(1)("actrnasid")))
                Assert.Equal(2000D, CDec(ledger.Rows(1)("dramount")))
                ' billid is compared as a quoted string here; the rows come in takarow order, one
                ' per piece, and the first must carry trtype GPUR.
                Dim takas As DataTable = Masters074Tests.Table("select taka,itemcode,pcs,qty,trtype from takas where billid='" & id & "' order by takarow", Db)
                Assert.Equal(2, takas.Rows.Count)
                Assert.Equal(50.5D, CDec(takas.Rows(0)("qty")))
                Assert.Equal(49.5D, CDec(takas.Rows(1)("qty")))
                Assert.Equal("GPUR", takas.Rows(0)("trtype").ToString)

                ' Loaded again: the bill with its ideal weight and line, the panel of the line shows
                ' both pieces and a new row.
                Using g As New GARRETRA.Purchases.greypfrm(Nothing, Db, 1, "2024-2025", 1, 0)
                    EntryColumns(g, "taka", "takatransid")
                    Masters074Tests.Run(g, "SetTakaGrd")
                    SetField(g, "_mnuType", 102)
                    ' The bill id goes in the bill box's Tag, and the menu type was set in
                    ' _mnuType, before PrepareToLoadBill is called.
                    CType(Masters074Tests.Member(g, "txt_Bill"), Control).Tag = id
                    Assert.True(CBool(Masters074Tests.Run(g, "PrepareToLoadBill")))
                    Assert.Equal("G-4", CType(Masters074Tests.Member(g, "txt_Bill"), Control).Text)
                    Assert.Equal(12.5, Val("" & CType(Masters074Tests.Member(g, "numedt_we"), C1.Win.C1Input.C1NumericEdit).Value))
                    Assert.Equal(100.0, Val(Grid(g, "flx_Entry")(1, "qty")))
                    Masters074Tests.Run(g, "ShowTakaEntry", True, "GREY 60X60", 1, 11)
                    Dim t As C1FlexGrid = Grid(g, "flx_taka_Entry")
                    ' Four rows: the header, the two saved pieces (50.5 and 49.5) and one empty
                    ' row for a new piece.
                    Assert.Equal(4, t.Rows.Count)
                    Assert.Equal(50.5, Val(t(1, "QTY")))
                    Assert.Equal(49.5, Val(t(2, "QTY")))
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Two grey bills typed one after the other in one window, the date box left in each (its
    ''' Validating puts the date box's text in the LR date cell): both are saved.
    ''' </summary>
    <Fact>
    Public Sub TwoGreyPurchasesAreSavedInOneWindow()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        ' Besides the two accounts, this test adds a company row for company 1 that covers the
        ' financial year.
        Masters074Tests.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,accode) VALUES (3,'RAJ WEAVERS','RW'),(5,'GREY PURCHASE','GP');" &
                             "INSERT INTO " & Db & ".companymaster (trnasid,coname,fromdt,todate) VALUES (1,'KAPPA TRADERS','2024-04-01','2025-03-31');")
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Using f As New GARRETRA.Purchases.greypfrm(Nothing, Db, 1, "2024-2025", 1, 0)
                    Masters074Tests.Run(f, "InitilizeGrd")
                    EntryColumns(f, "taka", "takatransid")
                    Masters074Tests.Run(f, "SetTakaGrd")
                    Masters074Tests.Run(f, "SetMiscInfoGrd")
                    Masters074Tests.Run(f, "SetMisc_DefaultGrd")
                    CType(Masters074Tests.Member(f, "txtmsk_ChlnDate"), Control).Text = New Date(2024, 5, 6).ToString("d")
                    CType(Masters074Tests.Member(f, "txtmsk_ChkrDate"), Control).Text = New Date(2024, 5, 6).ToString("d")
                    Dim e As C1FlexGrid = Grid(f, "flx_Entry")
                    ' One window saves two bills in turn; Substring(2) takes the voucher number
                    ' '1' or '2' from the bill text.
                    For Each bill As String In {"G-1", "G-2"}
                        Header(f, bill.Substring(2), bill, 102)
                        ' Calls the date box's Validating handler, with the box as sender, as
                        ' leaving the box would, before each save.
                        Masters074Tests.Run(f, "txtmsk_Date_Validating", Masters074Tests.Member(f, "txtmsk_Date"), New ComponentModel.CancelEventArgs())
                        ' Grows the entry grid to one line when it has fewer than two rows;
                        ' otherwise it is left as the earlier save left it.
                        If e.Rows.Count < 2 Then e.Rows.Count = 2
                        ' The amount is typed in directly as 100 x 20 = 2000, because no formula
                        ' evaluation runs in this loop.
                        e(1, "desc1") = "GREY 60X60" : e(1, "itemcode") = 11 : e(1, "qty") = 100 : e(1, "rate") = 20 : e(1, "amount") = 2000
                        Masters074Tests.Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                    Next
                End Using
            End Using
            ' Both bills must be in billmaster, read back in trnasid order.
            Assert.Equal({"G-1", "G-2"}, Masters074Tests.Table("select bill from billmaster where menutype=102 order by trnasid", Db).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A grey bill of two lines and a freight line, and a second bill, saved; the first reopened by
    ''' Previous, a line's metres changed and Update: both lines stay with the change, the freight
    ''' line too, and the other bill keeps its line.
    ''' </summary>
    <Fact>
    Public Sub GreyPurchaseReopenedByPreviousIsUpdatedWithItsLines()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        Masters074Tests.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,accode) VALUES (3,'RAJ WEAVERS','RW'),(5,'GREY PURCHASE','GP');" &
                             "INSERT INTO " & Db & ".companymaster (trnasid,coname,fromdt,todate) VALUES (1,'KAPPA TRADERS','2024-04-01','2025-03-31');")
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Using f As New GARRETRA.Purchases.greypfrm(Nothing, Db, 1, "2024-2025", 1, 0)
                    Masters074Tests.Run(f, "InitilizeGrd")
                    EntryColumns(f, "taka", "takatransid")
                    Masters074Tests.Run(f, "SetTakaGrd")
                    Masters074Tests.Run(f, "SetMiscInfoGrd")
                    Masters074Tests.Run(f, "SetMisc_DefaultGrd")
                    CType(Masters074Tests.Member(f, "txtmsk_ChlnDate"), Control).Text = New Date(2024, 5, 6).ToString("d")
                    CType(Masters074Tests.Member(f, "txtmsk_ChkrDate"), Control).Text = New Date(2024, 5, 6).ToString("d")
                    Dim e As C1FlexGrid = Grid(f, "flx_Entry")
                    For Each bill As String In {"G-1", "G-2"}
                        Header(f, bill.Substring(2), bill, 102)
                        Masters074Tests.Run(f, "txtmsk_Date_Validating", Masters074Tests.Member(f, "txtmsk_Date"), New ComponentModel.CancelEventArgs())
                        ' G-1 gets two lines (three rows counting the header) and G-2 gets one.
                        e.Rows.Count = If(bill = "G-1", 3, 2)
                        e(1, "desc1") = "GREY 60X60" : e(1, "itemcode") = 11 : e(1, "qty") = 100 : e(1, "rate") = 20 : e(1, "amount") = 2000
                        If bill = "G-1" Then
                            ' Second line of G-1: 50 x 65 = 3250.
                            e(2, "desc1") = "COTTON" : e(2, "itemcode") = 12 : e(2, "qty") = 50 : e(2, "rate") = 65 : e(2, "amount") = 3250
                            Dim al As C1FlexGrid = Grid(f, "flx_AddLess")
                            ' A fixed freight of 30 is added to G-1 only; G-2 has no add/less
                            ' line.
                            al(1, "Description") = "FREIGHT" : al(1, "ALTransID") = 7 : al(1, "Behavior") = "ADD" : al(1, "Amount") = 30
                        End If
                        Masters074Tests.Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                    Next
                    ' Two Previous clicks step back to G-1, as the assertion on the bill text
                    ' confirms.
                    Masters074Tests.Run(f, "btn_Previous_Click", Nothing, EventArgs.Empty)
                    Masters074Tests.Run(f, "btn_Previous_Click", Nothing, EventArgs.Empty)
                    Assert.Equal("G-1", CType(Masters074Tests.Member(f, "txt_Bill"), Control).Text)
                    e(1, "qty") = 120
                    Masters074Tests.Run(f, "EvaluatateFormulaAndTotals", 1, e)
                    ' Saving the reopened bill must change G-1 in place, with no third bill added,
                    ' as the expected rows show.
                    Masters074Tests.Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                End Using
            End Using
            ' Sorted by bill and srno: G-1 has its changed first line and its untouched second
            ' line, and G-2 still has its one line.
            Assert.Equal({"G-1 120 2400", "G-1 50 3250", "G-2 100 2000"},
                         Masters074Tests.Table("select concat(b.bill,' ',t.qty,' ',t.amount) from btrans t join billmaster b on b.trnasid=t.billtransid order by b.bill,t.srno", Db).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
            ' Only the first add/less row is read, and it must still belong to G-1 after the
            ' update.
            Assert.Equal("G-1 FREIGHT", Masters074Tests.Table("select concat(b.bill,' ',a.description) from bill_add_less_trans a join billmaster b on b.trnasid=a.billtransid", Db).Rows(0)(0).ToString)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A goods inward whose menu names the purchase order book as its reference account lists the
    ''' pending order with its lines (ctrans, read under the columns of the window's entry pad), so
    ''' the goods are taken in against the order.
    ''' </summary>
    <Fact>
    Public Sub GoodsInwardListsTheLinesOfAPendingPurchaseOrder()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        ' The seed data file's path comes from Masters074Tests' private shared DatabaseFile
        ' method, reached through reflection.
        Dim tabledata As String = CStr(GetType(Masters074Tests).GetMethod("DatabaseFile", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {"tabledata.sql"}))
        ' USE runs the seed data inside the scratch database; then comes an order for account 9
        ' with mnuactransid 2 and one ctrans line of 30 at 80 = 2400.
        Masters074Tests.Exec("USE " & Db & ";" & IO.File.ReadAllText(tabledata) &
                             "INSERT INTO accountmaster (trnasid,acname) VALUES (9,'MEHTA MILLS');" &
                             "INSERT INTO billmaster (trnasid,menutype,voucherno,bill,actrnasid,mnuactransid,billdate) VALUES (3,100001,'1','1',9,2,'2024-05-06');" &
                             "INSERT INTO ctrans (trnasid,billtransid,srno,itemcode,desc1,qty,rate,amount) VALUES ('000000000003.001','3',1,3,'COTTON',30,80,2400);")
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Using f As New GARRETRA.Purchases.greypfrm(Nothing, Db, 1, "2024-2025", 1, 0)
                    Masters074Tests.Run(f, "InitilizeGrd")
                    Masters074Tests.Run(f, "SetEntryPad", 3)
                    ' Reference account 2 equals the order's mnuactransid, which ties this window
                    ' to the order above.
                    SetField(f, "REFERENCE_ACCOUNT_ID", 2)
                    Masters074Tests.Run(f, "SetVoucherLister")
                    ' Asks for the lines of bill 3 into flx_inw_items; the call returns Boolean
                    ' success.
                    Assert.True(CBool(Masters074Tests.Run(f, "GetVoucherItems", 3, 1)))
                    Dim items As C1FlexGrid = Grid(f, "flx_inw_items")
                    ' Row 1 holds the order's only line; desc1 and qty are joined into one string
                    ' so that a single assertion checks both.
                    Assert.Equal("COTTON|30", items(1, "desc1").ToString & "|" & Val(items(1, "qty")))
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A party-wise bill of two items saved through DataSaver.SaveBillTransactions: the party group's
    ''' shortlist takes the rate of each item, not only the last one's.
    ''' </summary>
    <Fact>
    Public Sub PartyWiseBillUpdatesTheShortlistRateOfEachItem()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' Two shortlist rows for party group 7, items 11 and 12, both starting at rate 0.
            Masters074Tests.Exec("INSERT INTO " & Db & ".party_item_trans (trnasid,acgrpid,itemcode,rates) VALUES (1,7,'11',0),(2,7,'12',0);")
            ' A bare grid with only the columns this test fills, built without any form.
            Dim g As New C1FlexGrid
            Dim names As String() = {"srno", "desc1", "itemcode", "qty", "rate"}
            g.Cols.Count = names.Length
            For c As Integer = 0 To names.Length - 1
                g.Cols(c).Name = names(c)
            Next
            ' Header plus two lines: 10 at 40 and 5 at 65.
            g.Rows.Count = 3
            g(1, "desc1") = "GREY POPLIN" : g(1, "itemcode") = 11 : g(1, "qty") = 10 : g(1, "rate") = 40
            g(2, "desc1") = "WHITE LAWN" : g(2, "itemcode") = 12 : g(2, "qty") = 5 : g(2, "rate") = 65
            ' Both are disposed at the end of the block, the connection before the dialog closer.
            Using closer As IDisposable = Masters074Tests.CloseDialogsSoon(), c As New MySql.Data.MySqlClient.MySqlConnection(MiscDb.ServerText & "database=" & Db)
                c.Open()
                ' PARTYWISE mode with group 7 points the saver at the shortlist rows above; btrans
                ' names the item table it writes.
                Assert.True(New GARRETRA.Common.DataSaver().SaveBillTransactions(1, g, 1, 101, New Date(2024, 5, 6), 3, 0, True,
                                                                                 GARRETRA.Common.Enumerations.ProductManageMode.PARTYWISE, 7, c, "btrans"))
            End Using
            ' Each item's row must take its own rate: 40 for item 11 and 65 for item 12.
            Assert.Equal({40D, 65D}, Masters074Tests.Table("select rates from party_item_trans order by trnasid", Db).Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' An order of two lines, only the first taken in by an inward: the order stays pending.
    ''' </summary>
    <Fact>
    Public Sub OrderWithALineNotTakenInStaysPending()
        Masters074Tests.NewYearDatabase(Db)
        Masters074Tests.Exec("USE " & Db & ";INSERT INTO billmaster (trnasid,menutype,voucherno,bill) VALUES (3,100001,'1','1');" &
                             "INSERT INTO ctrans (trnasid,billtransid,srno,itemcode,qty) VALUES ('3.001','3',1,3,10),('3.002','3',2,4,10);" &
                             "INSERT INTO btrans (trnasid,billtransid,srno,itemcode,qty,uid) VALUES ('8.001',8,1,3,10,'3.001');")
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Using f As New GARRETRA.Purchases.greypfrm(Nothing, Db, 1, "2024-2025", 1, 0)
                    Masters074Tests.Run(f, "InitilizeGrd")
                    EntryColumns(f, "taka", "takatransid")
                    Grid(f, "flx_Entry").Rows.Count = 2
                    ' The entry line names order 3 in takatransid for SetOrderVoucherClearance.
                    Grid(f, "flx_Entry")(1, "takatransid") = 3
                    Masters074Tests.Run(f, "SetOrderVoucherClearance")
                End Using
            End Using
            ' takacleared must stay '0' because nothing has been taken in against the second line.
            Assert.Equal("0", Masters074Tests.Table("select takacleared from billmaster where trnasid=3", Db).Rows(0)(0).ToString)
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A grey bill of 1000 whose first add/less line brings it to 1180: a 5% freight line on the
    ''' amount runs on from 1180, not from the gross 1000.
    ''' </summary>
    <Fact>
    Public Sub GreyFreightOnTheAmountRunsOnFromTheLineAbove()
        Masters074Tests.NewYearDatabase(Db)
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Using f As New GARRETRA.Purchases.greypfrm(Nothing, Db, 1, "2024-2025", 1, 0)
                    Masters074Tests.Run(f, "InitilizeGrd")
                    EntryColumns(f, "taka", "takatransid")
                    ' Gross bill amount of 1000 in the totals row.
                    Grid(f, "flx_ETotals")(0, "amount") = 1000
                    Dim al As C1FlexGrid = Grid(f, "flx_AddLess")
                    al.Rows.Count = 3
                    ' Row 1 stands for an earlier add/less line whose output total is 1180; only
                    ' its output is set.
                    al(1, "Description") = "GST" : al(1, "OutPutAmount") = 1180
                    ' The freight line is 5% of Amount, added, reckoned with the bill, with its
                    ' value taken from the expression.
                    al(2, "Description") = "FREIGHT" : al(2, "Expression") = "Amount;*;5;/;100" : al(2, "Behavior") = "ADD" : al(2, "CalWithBill") = "1" : al(2, "ALOutput") = "Expression"
                    ' Only row 2 is worked out.
                    Masters074Tests.Run(f, "CalculateAddLessValue", 2)
                    ' Expected amount 1000 x 5 / 100 = 50, and output 1180 + 50 = 1230, running on
                    ' from row 1's total.
                    Assert.Equal("50|1230", Val(al(2, "Amount")) & "|" & Val(al(2, "OutPutAmount")))
                End Using
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
