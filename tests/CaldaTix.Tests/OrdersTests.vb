' Exercises the order forms and the voucher-to-voucher print form by reflection, without showing
' them. Each test rebuilds one scratch database from table.sql, inserts the few rows it needs and
' reduces the form's grids to named columns with NamedGrid. It then sets fields and boxes, calls a
' private load, save, merge or clearance method, and checks the result and the rows with SQL. A
' timer closes any modal box a failing step raises, and Finally drops the database. The Collection
' attribute keeps these tests from running in parallel with others of that xUnit collection.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The order screens (080: purchase order porderform, sales order sorderform) and the
''' voucher-to-voucher print (091): a purchase order takes what is left of a referenced voucher
''' and clears it once all is taken, a saved sales order loads back for editing, and the print
''' picks its model and option by menu. Against a scratch year database loaded from table.sql;
''' needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class OrdersTests

    ''' <summary>
    ''' Every test drops and recreates this one database, which is why the tests may not run side by
    ''' side.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_orderstest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Climbs from the test output folder to the first ancestor holding the named file under
    ''' 105_CaldaTix/src/Database, throwing FileNotFoundException if none does.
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
    ''' Returns an open connection to the freshly loaded database; the caller owns it and disposes
    ''' it through Using.
    ''' </summary>
    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' table.sql goes through the mysql client on standard input, and reading standard error to
        ' the end before WaitForExit keeps a full pipe from stalling it.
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
        ' Opened only after the load succeeded, so a failed load never hands back a connection.
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' Called from each test's Finally while the test's connection is still open, so the database
    ''' goes even when an assertion fails.
    ''' </summary>
    Private Shared Sub DropScratch()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' ExecuteScalar gives the first column of the first row: Nothing for no rows, DBNull for a
    ''' NULL.
    ''' </summary>
    Private Shared Function Scalar(ByVal conn As MySqlConnection, ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A modal box that a failing step shows is closed, so the test goes on and fails.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList copies OpenForms first, since closing a form changes that
                               ' collection mid-loop; closing a modal form ends its ShowDialog
                               ' call.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Unlike MiscDb.Member, a field of the name wins over a property.
    ''' </summary>
    Private Shared Function Member(ByVal frm As Object, ByVal name As String) As Object
        Dim fi As FieldInfo = frm.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If fi IsNot Nothing Then Return fi.GetValue(frm)
        Return frm.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm)
    End Function

    Private Shared Sub SetField(ByVal frm As Object, ByVal name As String, ByVal value As Object)
        frm.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, value)
    End Sub

    ''' <summary>
    ''' Only non-public instance methods are found; a public one gives Nothing and a
    ''' NullReferenceException.
    ''' </summary>
    Private Shared Function CallPrivate(ByVal frm As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return frm.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)
    End Function

    Private Shared Function NamedGrid(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ParamArray names() As String) As C1.Win.C1FlexGrid.C1FlexGrid
        ' Rows.Count = 1 with one fixed row leaves the header only, and the columns become exactly
        ' the given names, so cells can be addressed by name, for example items(1, "PCS").
        grid.Rows.Count = 1 : grid.Rows.Fixed = 1
        grid.Cols.Count = names.Length
        For i As Integer = 0 To names.Length - 1 : grid.Cols(i).Name = names(i) : Next
        Return grid
    End Function

    <Fact>
    Public Sub PurchaseOrderTakesWhatIsLeftOfAReferencedOrderAndClearsItWhenAllIsTaken()
        ' The connection and the dialog timer are disposed at the end of the Using, after Finally
        ' has dropped the database.
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' Sales order 20 of 10 pieces / 50 metres; purchase order 30 has already taken 4 / 20 of it.
                Exec(conn, "INSERT INTO accountmaster (trnasid,acname) VALUES (7,'PARTY');")
                ' Voucher 20 is the sales order and 30 the purchase order that took part of it;
                ' neither is cleared yet.
                Exec(conn, "INSERT INTO billmaster (trnasid,menutype,actrnasid,voucherno,bill,takacleared) VALUES (20,200001,7,'1','SO-1','0'),(30,100001,7,'1','PO-1','0');")
                Exec(conn, "INSERT INTO ctrans (trnasid,billtransid,itemcode,srno,pcs,qty) VALUES (101,20,5,1,10,50);")
                ' uid 101 and pur_bill_id 20 tie this purchase line to the sales line above.
                Exec(conn, "INSERT INTO ctrans (trnasid,billtransid,itemcode,srno,pcs,qty,uid,pur_bill_id) VALUES (201,30,5,1,4,20,101,20);")
                Dim frm As New GARRETRA.Orders.porderform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
                ' Sets the table name to CTRANS, where these lines were inserted.
                SetField(frm, "DATA_GET_TABLE", "CTRANS")
                Dim items = NamedGrid(CType(Member(frm, "flx_inw_items"), C1.Win.C1FlexGrid.C1FlexGrid), "SRNO", "SEL", "PCS", "QTY", "UID", "PUR_BILL_ID")
                Assert.True(CBool(CallPrivate(frm, "GetVoucherItems", 20, 1)))
                Assert.Equal(2, items.Rows.Count)
                ' What is left is the sales line minus what was taken: 10 - 4 = 6 pieces and 50 -
                ' 20 = 30 metres.
                Assert.Equal(6.0, Val(items(1, "PCS")))
                Assert.Equal(30.0, Val(items(1, "QTY")))
                ' The fetched line counts as selected.
                Assert.Equal(1, CInt(CallPrivate(frm, "GetToatlItemSelected")))

                ' An order taking lines from voucher 20: still pending while 6 / 30 are left.
                Dim entry = NamedGrid(CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid), "SrNo", "PUR_BILL_ID")
                ' One entry row referring to voucher 20 is what SetVoucherClearance has to check.
                entry.Rows.Count = 2 : entry(1, "PUR_BILL_ID") = 20
                CallPrivate(frm, "SetVoucherClearance")
                Assert.Equal("0", CStr(Scalar(conn, "SELECT takacleared FROM billmaster WHERE trnasid=20")))
                ' Once another order takes the rest, voucher 20 is cleared.
                Exec(conn, "INSERT INTO ctrans (trnasid,billtransid,itemcode,srno,pcs,qty,uid,pur_bill_id) VALUES (202,31,5,1,6,30,101,20);")
                CallPrivate(frm, "SetVoucherClearance")
                Assert.Equal("1", CStr(Scalar(conn, "SELECT takacleared FROM billmaster WHERE trnasid=20")))
                ' Nothing is left to take now.
                items.Rows.Count = 1
                ' With 10 - 4 - 6 = 0 pieces left, the fetch finds nothing and returns False.
                Assert.False(CBool(CallPrivate(frm, "GetVoucherItems", 20, 0)))
                ' Disposed inside the Try, so the form goes before the database is dropped.
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SavedSalesOrderIsLoadedBackForEditing()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Exec(conn, "INSERT INTO accountmaster (trnasid,acname) VALUES (7,'PARTY'),(3,'SALES ORDERS');")
                Dim frm As New GARRETRA.Orders.sorderform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
                SetField(frm, "MENU_TYPE", 200001)
                CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                CType(Member(frm, "txt_VucherNo"), TextBox).Text = "4"
                CType(Member(frm, "txt_bill"), TextBox).Text = "SO-4"
                CType(Member(frm, "txt_order"), TextBox).Text = "77"
                CType(Member(frm, "txt_Account"), TextBox).Tag = 7
                CType(Member(frm, "txt_MainAc"), TextBox).Tag = 3
                ' The entry grid has named columns but no rows, so the head is saved with an empty
                ' line grid.
                NamedGrid(CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid), "SrNo", "ITEMCODE", "pcs", "qty", "amount")
                Dim billID As Integer = CInt(CallPrivate(frm, "SaveInBillMaster"))
                Assert.True(billID > 0)
                ' The two lines go straight into ctrans under the new bill id: item 5 with 12.5
                ' and item 6 with 4.
                Exec(conn, "INSERT INTO ctrans (trnasid,billtransid,itemcode,srno,pcs,qty,amount) VALUES (1," & billID & ",5,1,3,12.5,250),(2," & billID & ",6,2,1,4,80);")

                ' A fresh screen loads the order: its head and both lines.
                Dim again As New GARRETRA.Orders.sorderform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
                SetField(again, "MENU_TYPE", 200001)
                Dim entry = NamedGrid(CType(Member(again, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid), "SrNo", "ITEMCODE", "pcs", "qty", "amount")
                NamedGrid(CType(Member(again, "flx_ETotals"), C1.Win.C1FlexGrid.C1FlexGrid), "SrNo", "ITEMCODE", "pcs", "qty", "amount")
                ' The bill id is handed to the loader through the Tag of the bill box.
                CType(Member(again, "txt_bill"), TextBox).Tag = billID
                Assert.True(CBool(CallPrivate(again, "PrepareToLoadBill")))
                Assert.Equal("4", CType(Member(again, "txt_VucherNo"), TextBox).Text)
                Assert.Equal("SO-4", CType(Member(again, "txt_bill"), TextBox).Text)
                Assert.Equal(77.0, Val(CType(Member(again, "txt_order"), TextBox).Text))
                Assert.Equal(7.0, Val(CType(Member(again, "txt_Account"), TextBox).Tag))
                ' Three rows: the header and the two saved lines.
                Assert.Equal(3, entry.Rows.Count)
                Assert.Equal(12.5, Val(entry(1, "qty")))
                Assert.Equal(6.0, Val(entry(2, "ITEMCODE")))
                ' A loaded bill leaves the form in edit mode.
                Assert.True(CBool(Member(again, "EDIT_MODE")))
                frm.Dispose() : again.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub VoucherToVoucherPrintPicksModelAndOptionByMenu()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim frm As New GARRETRA.Printing.xtrav2vPrint(ScratchDb)
                ' The menu is given through the combo's Tag, set anew before each LoadLayouts
                ' call.
                Dim menu = CType(Member(frm, "CMB_MENU"), DevExpress.XtraEditors.ComboBoxEdit)
                ' A lambda, so the field is fetched afresh each time it is called after a load.
                Dim model = Function() CType(Member(frm, "_PRINTMODEL"), GARRETRA.Common.Enumerations.PRINTMODEL)
                ' A receipt menu prints receipts, a payment menu payments, a sale return menu returns.
                For Each c In {New Object() {415, GARRETRA.Common.Enumerations.PRINTMODEL.RECEIPTPRNT},
                               New Object() {301, GARRETRA.Common.Enumerations.PRINTMODEL.PAYMENTPRNT},
                               New Object() {905, GARRETRA.Common.Enumerations.PRINTMODEL.SALESRETURN},
                               New Object() {10001, CType(0, GARRETRA.Common.Enumerations.PRINTMODEL)}}
                    menu.Tag = c(0)
                    CallPrivate(frm, "LoadLayouts")
                    ' For menu 10001 the expected value is PRINTMODEL 0.
                    Assert.Equal(CType(c(1), GARRETRA.Common.Enumerations.PRINTMODEL), model())
                Next
                ' The option choices map to bank slip, voucher and cheque; Default to none. (Each choice
                ' gets a value of its own, so that choosing it by index is unambiguous.)
                Dim opt = CType(Member(frm, "RB_PRINT_OPTN"), DevExpress.XtraEditors.RadioGroup)
                ' Values 0 to 3 are written over whatever the designer gave the choices.
                For i As Integer = 0 To opt.Properties.Items.Count - 1 : opt.Properties.Items(i).Value = i : Next
                opt.SelectedIndex = 3
                ' The handler is called directly with the group as sender, so the result does not
                ' depend on whether setting SelectedIndex raised the event.
                CallPrivate(frm, "RB_PRINT_OPTN_SelectedIndexChanged", opt, EventArgs.Empty)
                Assert.Equal(GARRETRA.Common.Enumerations.PRINTOPTION.CHEQUE, CType(Member(frm, "_PRINTOPTION"), GARRETRA.Common.Enumerations.PRINTOPTION))
                opt.SelectedIndex = 1
                CallPrivate(frm, "RB_PRINT_OPTN_SelectedIndexChanged", opt, EventArgs.Empty)
                Assert.Equal(GARRETRA.Common.Enumerations.PRINTOPTION.BANKSLIP, CType(Member(frm, "_PRINTOPTION"), GARRETRA.Common.Enumerations.PRINTOPTION))
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SalesOrderLinesAreSavedFromAPadWithoutPieces()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' Party 7 and main account 3 exist as accountmaster rows, matching the ids later
                ' put in the Tags.
                Exec(conn, "INSERT INTO accountmaster (trnasid,acname) VALUES (7,'PARTY'),(3,'SALES ORDERS');")
                Dim frm As New GARRETRA.Orders.sorderform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
                SetField(frm, "MENU_TYPE", 200001)
                CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                CType(Member(frm, "txt_VucherNo"), TextBox).Text = "5"
                CType(Member(frm, "txt_bill"), TextBox).Text = "SO-5"
                CType(Member(frm, "txt_Account"), TextBox).Tag = 7
                CType(Member(frm, "txt_MainAc"), TextBox).Tag = 3
                ' A pad of item, quantity and amount: no pieces column.
                Dim entry = NamedGrid(CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid), "SrNo", "ITEMCODE", "qty", "amount")
                ' Header plus two lines: item 5 with 12.5 for 250, and item 6 with 4 for 80.
                entry.Rows.Count = 3
                entry(1, "SrNo") = "001" : entry(1, "ITEMCODE") = 5 : entry(1, "qty") = 12.5 : entry(1, "amount") = 250
                entry(2, "SrNo") = "002" : entry(2, "ITEMCODE") = 6 : entry(2, "qty") = 4 : entry(2, "amount") = 80
                Dim billID As Integer = CInt(CallPrivate(frm, "SaveInBillMaster"))
                Assert.True(billID > 0)
                ' The line save takes the bill id that the head save returned.
                Assert.True(CBool(CallPrivate(frm, "SaveBillTransactions", billID)))
                Assert.Equal(2L, CLng(Scalar(conn, "SELECT COUNT(*) FROM ctrans WHERE billtransid=" & billID)))
                ' 12.5 + 4 = 16.5, so both quantities were written although the grid has no pcs
                ' column.
                Assert.Equal(16.5, CDbl(Scalar(conn, "SELECT SUM(qty) FROM ctrans WHERE billtransid=" & billID)))
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MergedSalesOrderLineKeepsTheQuantityOfTheLineItJoins()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim frm As New GARRETRA.Orders.sorderform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
                SetField(frm, "MERGE_SIMILAR_ENTRIES", True)
                ' Two lines of item 5 at 10 (red and blue), then a third of the same item and rate
                ' with no colour, which matches both and joins the first.
                Dim entry = NamedGrid(CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid), "SrNo", "ItemCode", "Pack", "Qty", "Rate", "Desc2")
                entry.Rows.Count = 4
                For Each r In {New Object() {1, 3.0, "RED"}, New Object() {2, 4.0, "BLUE"}, New Object() {3, 2.0, ""}}
                    entry(CInt(r(0)), "ItemCode") = 5 : entry(CInt(r(0)), "Pack") = 1 : entry(CInt(r(0)), "Rate") = 10.0
                    entry(CInt(r(0)), "Qty") = r(1) : entry(CInt(r(0)), "Desc2") = r(2)
                Next
                ' The second element is a ByRef result: reflection writes the out value back into
                ' this array, which is why the array is kept and read afterwards.
                Dim args As Object() = {3, 0}
                Assert.True(CBool(frm.GetType().GetMethod("MergeRows", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)))
                ' Row 3 joined row 1, the first of the two rows it matches.
                Assert.Equal(1, CInt(args(1)))
                Assert.Equal(3, entry.Rows.Count)
                ' Row 1 now holds 3 + 2 = 5, row 2 keeps its 4, and the grid has lost one row.
                Assert.Equal(5.0, Val(entry(1, "Qty")))
                Assert.Equal(4.0, Val(entry(2, "Qty")))
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PurchaseOrderLinesBelowABlankFirstLineAreSaved()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' An order whose first line was left blank and whose second line holds item 5.
                Dim frm As New GARRETRA.Orders.porderform(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
                ' Menu 100001 is the purchase order menu, as on voucher 30 of the first test.
                SetField(frm, "MENU_TYPE", 100001)
                CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                Dim entry = NamedGrid(CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid), "SrNo", "ITEMCODE", "pcs", "qty")
                ' Header, a blank row 1, and row 2 with item 5.
                entry.Rows.Count = 3
                entry(2, "SrNo") = "002" : entry(2, "ITEMCODE") = 5 : entry(2, "pcs") = 2 : entry(2, "qty") = 8
                ' Bill 40 has no billmaster row; only the ctrans lines are checked.
                Assert.True(CBool(CallPrivate(frm, "SaveBillTransactions", 40)))
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM ctrans WHERE billtransid=40 AND itemcode=5 AND qty=8")))
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EditedGarmentSaleOrderKeepsItsChallanNumber()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' Order SO-1 was saved with challan CH-9; it is saved again from the screen unchanged.
                Exec(conn, "INSERT INTO accountmaster (trnasid,acname) VALUES (7,'PARTY'),(3,'SALES ORDERS');")
                ' Bill 50 of menu 200002 already holds challan CH-9, and the screen's fields below
                ' are set to the same values.
                Exec(conn, "INSERT INTO billmaster (trnasid,menutype,actrnasid,mnuactransid,voucherno,bill,challn) VALUES (50,200002,7,3,'1','SO-1','CH-9');")
                Dim frm As New GARRETRA.Orders.SalesOrderEntryForm(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
                SetField(frm, "MENU_TYPE", 200002)
                CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                CType(Member(frm, "txt_VucherNo"), TextBox).Text = "1"
                CType(Member(frm, "txt_bill"), TextBox).Text = "SO-1"
                CType(Member(frm, "txt_challan"), TextBox).Text = "CH-9"
                CType(Member(frm, "txt_Account"), TextBox).Tag = 7
                CType(Member(frm, "txt_MainAc"), TextBox).Tag = 3
                ' UpdateBillMaster rewrites bill 50 from the screen and must leave challn as it
                ' was.
                Assert.True(CBool(CallPrivate(frm, "UpdateBillMaster", 50)))
                Assert.Equal("CH-9", CStr(Scalar(conn, "SELECT challn FROM billmaster WHERE trnasid=50")))
                frm.Dispose()
            Finally
                DropScratch()
            End Try
        End Using
    End Sub

End Class
