Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The inventory windows that the main window opens by name: the general inward (066 inwardform),
''' the mill outward challan (040 millout.milloutfrm) and the removal of old mill outwards (066
''' deloldoutward), each opened through its own constructor and show method on a scratch year
''' database loaded from table.sql, in the program's en-GB culture (server.garretra points the forms at 127.0.0.1:3310). A timer
''' closes any modal window, so an error or rule message cannot block.
''' </summary>
Public Class InventoryFormsTests
    Implements IDisposable

    ''' <summary>
    ''' Every test's constructor drops and recreates this one name, so each test starts on an empty
    ''' schema; xUnit runs the tests of one class one after another, so they never share it at the
    ''' same time.
    ''' </summary>
    Private Const ScratchDb As String = "lst_invforms_test"
    ''' <summary>
    ''' The trailing semicolon lets the constructor append "database=" to open the working
    ''' connection on the scratch schema.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    Private ReadOnly _closer As Timer
    ''' <summary>
    ''' Field initialisers run before the constructor body switches to en-GB, so this holds the
    ''' thread's earlier culture for Dispose to restore.
    ''' </summary>
    Private ReadOnly _culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    ''' <summary>
    ''' Climbs from the test binary's folder through each parent until one holds
    ''' 105_CaldaTix/src/Database/&lt;name&gt;; if the filesystem root is passed with no match,
    ''' FileNotFoundException is thrown.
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

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row; a NULL result, such as GROUP_CONCAT over no rows,
    ''' comes back as DBNull, which the callers' CStr cannot convert.
    ''' </summary>
    Private Function Scalar(ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, _conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub New()
        ' The program runs in en-GB (MyApplication), where dates read as dd/MM/yyyy.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Dropping first clears a database left behind by a run whose Dispose never ran.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' With UseShellExecute off, "mysql" is resolved from the PATH, so the client must be
        ' installed where the tests run.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' Closing standard input ends the script so the client can exit; stderr is read to its
            ' end before WaitForExit so a full error pipe cannot stall both processes.
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            ' A failed load stops the test in its constructor and shows the client's own error
            ' text.
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        ' A Windows Forms timer ticks only while the thread pumps messages, which is what happens
        ' inside a modal dialog's loop, so it can close boxes that would otherwise block the test.
        _closer = New Timer With {.Interval = 300}
        AddHandler _closer.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         ' The inward process dialog is skipped because the
                                         ' general inward test fills it in and saves it with its
                                         ' own timer; closing it here would cancel that step.
                                         If f.Modal AndAlso Not TypeOf f Is GARRETRA.Inventories.xtraInwProcess Then f.Close()
                                     Next
                                 End Sub
        _closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _closer.Dispose()
        Threading.Thread.CurrentThread.CurrentCulture = _culture
        ' The drop runs on _conn, so it must come before the connection is disposed.
        Exec(_conn, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        _conn.Dispose()
    End Sub

    ''' <summary>
    ''' Looks for a property before a field because VB exposes WithEvents controls as properties
    ''' over hidden backing fields; if neither is found, GetField returns Nothing and GetValue
    ''' throws.
    ''' </summary>
    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    Private Shared Function Run(ByVal o As Object, ByVal name As String) As Object
        ' Reaches only non-public instance methods with no parameters; a Sub returns Nothing, and
        ' an overloaded name makes GetMethod throw.
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, Nothing)
    End Function

    Private Shared Function Grid(ByVal o As Object, ByVal name As String) As DataTable
        ' Expects the grid to be bound straight to a DataTable, so edits to the returned table's
        ' rows are what the form reads when it saves.
        Return CType(CType(Field(o, name), DataGridView).DataSource, DataTable)
    End Function

    <Fact>
    Public Sub MillOutward_SendsTheCheckedGreyTakasOnOneChallanAndListsOnlyTheRest()
        ' Three grey takas of bill 7, of 100.5, 99.5 and 102 at rate 40, wait to go out to mill
        ' account 20.
        Exec(_conn, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (20, 'SHREE DYEING MILL', 'M1', 1, 'PURC'), (21, 'RAM WEAVERS', 'W1', 1, 'PURC');" &
            "INSERT INTO itemmaster (trnasid, itemname) VALUES (5, 'GREY 60X60');" &
            "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, bill, billdate) VALUES (7, 1, 1, 1101, 21, 'GP-1', '2024-04-02');" &
            "INSERT INTO takas (trnasid, trtype, billid, uid, itemcode, qty, rate) VALUES " &
            "(1, 'gpur', '7', 'U1', '5', 100.5, 40), (2, 'gpur', '7', 'U2', '5', 99.5, 40), (3, 'gpur', '7', 'U3', '5', 102, 40);")
        Dim f As New millout.milloutfrm(Nothing, ScratchDb, 1, "2024", 1, 0)
        Try
            ' Menu type 3201 is the type the later counts look for, and 20 is the mill that
            ' cmb_mill must show as selected.
            f.ShowMeNow("DYEING OUT", 0, 3201, "", 1, 20, 0, 0)
            Dim pending As DataTable = Grid(f, "grd_takas")
            Assert.Equal(New String() {"U1", "U2", "U3"}, pending.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("uid"))).ToArray())
            Assert.Equal(20, CInt(CType(Field(f, "cmb_mill"), ComboBox).SelectedValue))

            ' Nothing checked: nothing is saved.
            Assert.Equal(0, CInt(Run(f, "SaveChallan")))
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM billmaster WHERE menutype=3201")))

            ' Ticking the sel column of the bound table is how the challan learns which takas to
            ' take.
            pending.Rows(0)("sel") = True : pending.Rows(1)("sel") = True
            Dim id As Integer = CInt(Run(f, "SaveChallan"))
            Assert.True(id > 0)
            ' Worked numbers: U1 and U2 give 2 pieces and 100.5 + 99.5 = 200 quantity; 200 × 40 =
            ' 8000 net, booked to mill 20.
            Assert.Equal("2.000|200.000|8000.000|20", CStr(Scalar("SELECT CONCAT(CAST(tot_pcs AS DECIMAL(15,3)),'|',CAST(tot_qty AS DECIMAL(15,3)),'|',CAST(netamount AS DECIMAL(15,3)),'|',actrnasid) FROM billmaster WHERE trnasid=" & id & " AND menutype=3201")))
            ' The challan's single line points back through pur_bill_id to grey purchase bill 7.
            Assert.Equal("2.000|200.000|7", CStr(Scalar("SELECT CONCAT(CAST(pcs AS DECIMAL(15,3)),'|',CAST(qty AS DECIMAL(15,3)),'|',pur_bill_id) FROM btrans WHERE billtransid=" & id)))
            ' Each sent taka gets a GOUT row whose contakarow holds the source uid and whose
            ' billid holds the challan id as text.
            Assert.Equal("U1,U2", CStr(Scalar("SELECT GROUP_CONCAT(contakarow ORDER BY contakarow) FROM takas WHERE trtype='GOUT' AND billid='" & id & "'")))
            ' The saved challan is shown again from the database.
            Assert.Equal(2, Grid(f, "grd_takas").Rows.Count)
            ' As the first challan of this menu type, it takes voucher 1.
            Assert.Equal("1", CType(Field(f, "txt_VucherNo"), TextBox).Text)

            ' A new challan offers only the taka that has not gone out.
            Run(f, "PrepareNewChallan")
            ' Single fails unless exactly one pending taka is left, so U1 and U2 must no longer be
            ' offered.
            Assert.Equal("U3", CStr(Grid(f, "grd_takas").Rows.Cast(Of DataRow).Single()("uid")))
        Finally
            ' Closing in Finally keeps a failed assert from leaving the window open for the next
            ' test.
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RemoveOldMillOutward_RemovesOnlyTheCheckedOutwardsNoMillInwardTookUp()
        ' OLD-X belongs to company 2 and NEW-1 has type 3201, so neither should be listed; btrans
        ' 9.001 (menu 4101) names OLD-2 in out_bill_id.
        Exec(_conn, "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, bill, billdate) VALUES " &
            "(1, 1, 1, 3200, 'OLD-1', '2024-04-01'), (2, 2, 1, 3200, 'OLD-2', '2024-04-01'), (3, 1, 2, 3200, 'OLD-X', '2024-04-01'), (4, 1, 1, 3201, 'NEW-1', '2024-04-05');" &
            "INSERT INTO btrans (trnasid, billtransid, menu_type, out_bill_id) VALUES ('1.001', 1, 3200, 0), ('2.001', 2, 3200, 0), ('9.001', 9, 4101, 2);" &
            "INSERT INTO takas (trnasid, trtype, billid) VALUES (1, 'GOUT', '1'), (2, 'GOUT', '2');")
        Dim f As New GARRETRA.Inventories.deloldoutward(ScratchDb)
        Try
            ' Lists company 1 only, as the assert on OLD-1 and OLD-2 shows.
            f.ShowMeNow(Nothing, 1)
            Dim list As DataTable = Grid(f, "grd_outwards")
            Assert.Equal(New String() {"OLD-1", "OLD-2"}, list.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("bill"))).ToArray())
            For Each r As DataRow In list.Rows
                r("sel") = True
            Next
            ' OLD-2 was taken up by a mill inward (btrans 9.001) and stays.
            Assert.Equal(1, CInt(Run(f, "RemoveSelected")))
            ' Only bill 1 is gone; the other company's bill and the 3201 bill are untouched.
            Assert.Equal("2,3,4", CStr(Scalar("SELECT GROUP_CONCAT(trnasid ORDER BY trnasid) FROM billmaster")))
            Assert.Equal("2.001,9.001", CStr(Scalar("SELECT GROUP_CONCAT(trnasid ORDER BY trnasid) FROM btrans")))
            ' The GOUT takas of the removed outward go with it; those of bill 2 remain.
            Assert.Equal("2", CStr(Scalar("SELECT GROUP_CONCAT(billid) FROM takas")))
            ' After removal the list is reloaded from the database.
            Assert.Equal("OLD-2", CStr(Grid(f, "grd_outwards").Rows.Cast(Of DataRow).Single()("bill")))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GeneralInward_SavesOnTheMenusTypeAndCopyChallanBillsItsPendingPieces()
        ' The entry pad reads showtrans, enbleaddless and ac_post, and the inward process writes the
        ' entry grid's jchallan into btrans, which table.sql lacks.
        Exec(_conn, "ALTER TABLE inputdesign_master ADD COLUMN IF NOT EXISTS showtrans VARCHAR(20) NOT NULL DEFAULT '0', ADD COLUMN IF NOT EXISTS enbleaddless VARCHAR(20) NOT NULL DEFAULT '0', ADD COLUMN IF NOT EXISTS ac_post VARCHAR(20) NOT NULL DEFAULT '0';" &
            "ALTER TABLE btrans ADD COLUMN IF NOT EXISTS jchallan VARCHAR(150) NOT NULL DEFAULT '';" &
            "INSERT INTO companymaster (trnasid, coname, visible, fromdt, todate) VALUES (1, 'ALPHA MILLS', 1, DATE_SUB(CURDATE(), INTERVAL 1 MONTH), DATE_ADD(CURDATE(), INTERVAL 1 MONTH));" &
            "INSERT INTO menumaster (trnasid, menudesc, menutype, actrnasid, templateid, parantmenu) VALUES (1, 'JOB BILL', 201, 30, 5, 'Sales');" &
            "INSERT INTO inputdesign_master (trnasid, transtype, trans_get_type, rep_party_ac, rndoff_net, desp, showtrans, autocating, enbleaddless) VALUES (1, 'BTRANS', 'BTRANS', '0', '0', '0', '0', '0', '0');" &
            "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_other, colcombo) VALUES " &
            "(1, 1, 1, 'Item', 'DESC1', 'varchar', 0, '1', '0', '', '1', 200, '0'), (2, 1, 2, 'Pcs', 'PCS', 'int', 0, '1', '1', '', '1', 60, '0'), (3, 1, 3, 'Qty', 'QTY', 'double', 2, '1', '1', '', '1', 80, '0'), (4, 1, 4, 'Con.Pcs', 'CONPCS', 'int', 0, '1', '1', '', '1', 60, '0'), (5, 1, 5, 'Con.Qty', 'CONQTY', 'double', 2, '1', '1', '', '1', 80, '0'), (6, 1, 6, 'Main Inward', 'IN_BILL_ID', 'int', 0, '0', '0', '', '0', 0, '0'), (7, 1, 7, 'Line', 'BTRANID', 'varchar', 0, '0', '0', '', '0', 0, '0'), (8, 1, 8, 'Rate', 'RATE', 'double', 2, '1', '0', '', '1', 60, '0'), (9, 1, 9, 'Amount', 'AMOUNT', 'double', 2, '1', '1', '', '1', 80, '0'), (10, 1, 10, 'Per', 'PER', 'varchar', 0, '1', '0', '', '1', 30, '0'), (11, 1, 11, 'Uid', 'UID', 'varchar', 0, '0', '0', '', '0', 0, '0');")
        Exec(_conn, "INSERT INTO accountmaster (trnasid, acname, accode, companyid) VALUES (10, 'INWARD BOOK', 'B1', 1), (21, 'RAM WEAVERS', 'W1', 1), (30, 'JOB BILLS', 'J1', 1);")
        ' The account fields are filled in directly, and Tag 21 is set without going through the
        ' lookup, so the save reads the Tag as the party.
        Dim f As New GARRETRA.Inventories.inwardform(Nothing, ScratchDb, 1, "2024", 1, 1, 0)
        Try
            f.ShowMeNow("GOODS INWARD", 10, 8101, "INWARD BOOK")
            Assert.Equal("inwardform", f.Name)
            Assert.Equal("New Inward of GOODS INWARD [ Voucher 1 ]", f.Text)

            Dim acc As TextBox = CType(Field(f, "txt_Account"), TextBox)
            acc.Text = "RAM WEAVERS" : acc.Tag = 21
            CType(Field(f, "txt_bill"), TextBox).Text = "IN-7"
            Dim grd As C1.Win.C1FlexGrid.C1FlexGrid = CType(Field(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
            ' Worked amount: 30.5 × 40 = 1220, entered as is rather than computed by the grid.
            grd(1, "DESC1") = "GREY 60X60" : grd(1, "PCS") = 3 : grd(1, "QTY") = 30.5 : grd(1, "CONPCS") = 3 : grd(1, "CONQTY") = 30.5 : grd(1, "ITEMCODE") = "5" : grd(1, "RATE") = 40 : grd(1, "AMOUNT") = 1220 : grd(1, "PER") = "M"
            CType(Field(f, "btn_Save"), Button).PerformClick()

            ' mnuactransid 10 is the book account passed to ShowMeNow.
            Assert.Equal("1|IN-7|21|10", CStr(Scalar("SELECT CONCAT(voucherno,'|',bill,'|',actrnasid,'|',mnuactransid) FROM billmaster WHERE menutype=8101 AND coid=1")))
            Assert.Equal("GREY 60X60|30.500", CStr(Scalar("SELECT CONCAT(desc1,'|',CAST(qty AS DECIMAL(15,3))) FROM btrans WHERE menu_type=8101")))
            ' After the save the window starts the next inward.
            Assert.Equal("New Inward of GOODS INWARD [ Voucher 2 ]", f.Text)

            ' Copy Challan of the saved inward: the inward process bills 2 of its 3 pieces, and the
            ' inward keeps the new bill's id.
            Dim inwardID As Integer = CInt(Scalar("SELECT trnasid FROM billmaster WHERE menutype=8101"))
            ' The bill box's Tag carries the id of the inward that PrepareToLoadBill loads back
            ' into the window.
            CType(Field(f, "txt_bill"), TextBox).Tag = inwardID
            ' The method is looked up on the type that declares it; invoking it on f works only
            ' because f is of that type or derives from it.
            GetType(GARRETRA.Inventories.hndwinwardform).GetMethod("PrepareToLoadBill", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
            ' Copy Challan opens the process dialog modally, so PerformClick below blocks; this
            ' second timer does the dialog's work while that click waits.
            Dim worker As New Timer With {.Interval = 200}
            AddHandler worker.Tick, Sub()
                                        Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeOf x Is GARRETRA.Inventories.xtraInwProcess AndAlso x.Visible)
                                        If dlg Is Nothing Then Return
                                        ' Stopping first keeps later ticks, raised while the
                                        ' dialog's save pumps messages, from acting on it again.
                                        worker.Stop()
                                        Dim flx As C1.Win.C1FlexGrid.C1FlexGrid = CType(dlg.Controls.Find("flx", True)(0), C1.Win.C1FlexGrid.C1FlexGrid)
                                        flx(1, "PCS") = 2
                                        ' The protected OnAfterEdit is raised by reflection so the
                                        ' dialog reacts as it would after a user edited the cell,
                                        ' which setting a value in code does not trigger.
                                        GetType(C1.Win.C1FlexGrid.C1FlexGrid).GetMethod("OnAfterEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(flx, {New C1.Win.C1FlexGrid.RowColEventArgs(1, flx.Cols("PCS").Index)})
                                        ' The cast to Object lets late binding call PerformClick
                                        ' on whatever control type btnSave is.
                                        CType(dlg.Controls.Find("btnSave", True)(0), Object).PerformClick()
                                        ' If the save leaves the dialog open, closing it here lets
                                        ' the blocked copy-bill click return.
                                        If dlg.Visible Then dlg.Close()
                                    End Sub
            worker.Start()
            CType(Field(f, "btn_copybill"), Button).PerformClick()
            worker.Dispose()
            ' The new bill takes menu type 201 from the JOB BILL menu row and carries 2 of the
            ' inward's 3 pieces.
            Assert.Equal("201|2.000", CStr(Scalar("SELECT CONCAT(b.menutype,'|',CAST(t.pcs AS DECIMAL(15,3))) FROM billmaster b JOIN btrans t ON t.billtransid=b.trnasid WHERE t.pur_bill_id=" & inwardID)))
            ' The inward's catid must equal the id of that new 201 bill.
            Assert.Equal(CStr(Scalar("SELECT trnasid FROM billmaster WHERE menutype=201")), CStr(Scalar("SELECT catid FROM billmaster WHERE trnasid=" & inwardID)))
        Finally
            f.Close()
        End Try
    End Sub
End Class
