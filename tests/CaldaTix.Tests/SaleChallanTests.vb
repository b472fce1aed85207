' Drives the sale challan form without showing it, against a throwaway MariaDB year database, and
' checks what its private save, stock and VAT steps leave behind. Each test builds the database
' and reaches the form's private fields, controls and methods by reflection. It then fills the
' entry grid cell by cell, runs the step under test and reads the result back with SQL or from the
' form's own table. A timer closes any modal box the form raises, so a blocked step returns and
' the assertions run, and every test drops its database in Finally. The Collection attribute
' groups this class with the other scratch-database classes, so xUnit runs them one after another.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The sale challan (047, SaleChallanForm): a first challan of a menu is saved with the voucher
''' and challan numbers worked out afresh and its totals taken from the item rows, and a row whose
''' quantity is above the stock is reset. Against a scratch year database loaded from table.sql;
''' needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SaleChallanTests

    Private Const ScratchDb As String = "garretra_challantest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Walks up from the test binary's folder, trying each ancestor for
    ''' 105_CaldaTix/src/Database/name, so the script is found however deep the build output sits;
    ''' the nearest match wins.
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

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Dropping first lets a database left by an interrupted run be replaced instead of
            ' making CREATE fail.
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing standard input ends the script; without it the client keeps waiting for more
            ' and WaitForExit never returns.
            p.StandardInput.Close()
            ' Standard error is drained before waiting, so a client writing many errors cannot
            ' fill the pipe and stall.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' Called from Finally so the database goes even after a failed assertion; IF EXISTS keeps it
    ''' from failing when the database was never created.
    ''' </summary>
    Private Shared Sub DropDatabase()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The screen reports a failing step or a stock shortage in a modal box: closed here.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        ' A Windows Forms timer ticks through the UI thread's message loop, and the loop a modal
        ' box runs keeps pumping it, so the tick fires while ShowDialog blocks the test and
        ' closing the box lets that call return.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>A field of the form, or a control (WithEvents controls are properties).</summary>
    Private Shared Function Member(ByVal frm As Object, ByVal name As String) As Object
        ' Fields are tried first; with no field of that name the property is read, and if there is
        ' none either, GetProperty returns Nothing and the call throws NullReferenceException.
        Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim fi As FieldInfo = frm.GetType().GetField(name, Flags)
        If fi IsNot Nothing Then Return fi.GetValue(frm)
        Return frm.GetType().GetProperty(name, Flags).GetValue(frm)
    End Function

    Private Shared Sub SetField(ByVal frm As Object, ByVal name As String, ByVal value As Object)
        ' Only non-public instance fields are searched, so a public field or a misspelt name ends
        ' in NullReferenceException.
        frm.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, value)
    End Sub

    Private Shared Function CallPrivate(ByVal frm As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' Non-public instance methods only; an exception thrown inside arrives wrapped in
        ' TargetInvocationException, and an overloaded name raises AmbiguousMatchException.
        Return frm.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)
    End Function

    Private Shared Function Scalar(ByVal conn As MySqlConnection, ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A challan form of company 1, menu 301, with an entry grid of the named columns and two rows.</summary>
    Private Shared Function NewChallan(ByVal ParamArray cols() As String) As salechallan.SaleChallanForm
        ' The form is constructed but never shown, so its Load event does not run; each test calls
        ' the private steps it needs itself.
        Dim frm As New salechallan.SaleChallanForm(Nothing, ScratchDb, 1, "2024-2025", 1, 0, 0)
        frm.Tag = 0
        ' Set directly because no menu opens the form here; 301 is the menu whose challans the
        ' numbering test counts.
        SetField(frm, "_mnuType", 301)
        Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
        ' Column 0 stays unnamed and the given names start at column 1, matching the indexes the
        ' tests write to; rows 1 and 2 take the data.
        entry.Cols.Count = cols.Length + 1 : entry.Rows.Count = 3
        For i As Integer = 0 To cols.Length - 1
            entry.Cols(i + 1).Name = cols(i)
        Next
        Return frm
    End Function

    <Fact>
    Public Sub FirstChallanOfMenuGetsFreshNumbersAndItemRowTotals()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim frm = NewChallan("itemcode", "desc1", "pcs", "qty")
                CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                ' Both side-grid steps must report True before the save, so a setup failure stops
                ' the test here instead of surfacing inside SaveInBillMaster.
                Assert.True(CBool(CallPrivate(frm, "SetMiscInfoGrd")))
                Assert.True(CBool(CallPrivate(frm, "SetMisc_DefaultGrd")))
                Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' An item row of 4 pieces / 20.5 metres, and a row without an item that does not count.
                entry(1, 1) = 11 : entry(1, 2) = "SILK" : entry(1, 3) = 4 : entry(1, 4) = 20.5
                ' Counting this row would have made the totals 13 pieces and 29.5 metres; the
                ' expected 4 and 20.5 come from row 1 alone.
                entry(2, 1) = 0 : entry(2, 2) = "NOTE" : entry(2, 3) = 9 : entry(2, 4) = 9
                CType(Member(frm, "txt_VucherNo"), TextBox).Text = "77"
                CType(Member(frm, "txt_Bill"), TextBox).Text = "X-77"
                ' Against packing slip 12 (billmaster.orderno is numeric).
                CType(Member(frm, "txt_pslipno"), TextBox).Text = "12"

                Dim billID As Integer = CInt(CallPrivate(frm, "SaveInBillMaster", 7, 0))
                Assert.True(billID > 0)
                ' No challan of the menu yet: the typed numbers give way to the first ones.
                Assert.Equal("1", Scalar(conn, "SELECT voucherno FROM billmaster WHERE trnasid=" & billID).ToString)
                Assert.Equal("1", Scalar(conn, "SELECT bill FROM billmaster WHERE trnasid=" & billID).ToString)
                Assert.Equal(4D, CDec(Scalar(conn, "SELECT tot_pcs FROM billmaster WHERE trnasid=" & billID)))
                Assert.Equal(20.5D, CDec(Scalar(conn, "SELECT tot_qty FROM billmaster WHERE trnasid=" & billID)))
                frm.Dispose()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub QuantityAboveStockOfMetreItemIsReset()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                ' Item 11 sold by the metre: 10 bought, 4 sold, so 6 in stock for company 1.
                Using cmd As New MySqlCommand("INSERT INTO itemmaster (trnasid, itemname, per) VALUES (11,'SILK','MTRS');" &
                                              "INSERT INTO btrans (trnasid, billtransid, itemcode, companyid, pqty, sqty) VALUES ('1.001',1,11,1,10,0),('2.001',2,11,1,0,4);", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim frm = NewChallan("itemcode", "desc1", "qty", "rate")
                Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                entry(1, 1) = 11 : entry(1, 2) = "SILK"

                ' The current cell is moved to the edited cell before the handler is invoked, as a
                ' real edit would leave it; 8 exceeds the 6 in stock, so the cell is reset and the
                ' timer closes the shortage box.
                entry(1, 3) = 8 : entry.Row = 1 : entry.Col = 3
                CallPrivate(frm, "flx_Entry_AfterEdit", entry, New C1.Win.C1FlexGrid.RowColEventArgs(1, 3))
                Assert.Equal(0, CInt(Val(entry.GetDataDisplay(1, 3))))

                ' 6 equals the stock and is kept: only a quantity above it is reset.
                entry(1, 3) = 6 : entry.Row = 1 : entry.Col = 3
                CallPrivate(frm, "flx_Entry_AfterEdit", entry, New C1.Win.C1FlexGrid.RowColEventArgs(1, 3))
                Assert.Equal(6, CInt(Val(entry.GetDataDisplay(1, 3))))
                frm.Dispose()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The challan expects one summary row for the 5% rate although its rows carry different AL_ID
    ''' values 4 and 5 and different descriptions: gross 1000 + 500 = 1500, VAT 50 + 25 = 75. The
    ''' design and return screens' tests expect a row per head instead.
    ''' </summary>
    <Fact>
    Public Sub ItemwiseVATOfOneRateWithTwoAddLessLinesIsSummedOnce()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim frm = NewChallan("itemcode", "desc1", "VATPERCENTAGE", "GROSSAMT", "VATAMT", "KIND", "CAL_BILL_AMT", "AL_ID", "AL_AC_ID", "AL_DESC")
                Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Two 5% rows, each with its own add/less line: gross 1000 and 500, VAT 50 and 25.
                Dim rows()() As Object = {New Object() {11, "SILK", 5, 1000, 50, "VAT", "1", 4, 9, "VAT 5%"},
                                          New Object() {12, "COTTON", 5, 500, 25, "VAT", "1", 5, 10, "OUTPUT VAT 5%"}}
                For r As Integer = 0 To 1
                    For c As Integer = 0 To rows(r).Length - 1
                        entry(r + 1, c + 1) = rows(r)(c)
                    Next
                Next
                ' VATSummery writes its result into the form's ITEMWISE_VAT_TABLE field, which the
                ' asserts read.
                CallPrivate(frm, "VATSummery")
                Dim vat = CType(Member(frm, "ITEMWISE_VAT_TABLE"), DataTable)
                Assert.Equal(1, vat.Rows.Count)
                Assert.Equal(1500.0, CDbl(vat.Rows(0)("GROSSAMT")))
                Assert.Equal(75.0, CDbl(vat.Rows(0)("VATAMT")))
                frm.Dispose()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' In stock mode a description typed on a row whose item code is still blank goes to the
    ''' product stock lister, which says that there is no stock of it, instead of ending in the
    ''' screen's exception report.
    ''' </summary>
    <Fact>
    Public Sub StockModeDescriptionOnARowWithoutItemGoesToTheStockLister()
        ' A timer of its own replaces CloseDialogsSoon because the box's message must be read
        ' before the box is closed.
        Using conn As MySqlConnection = NewYearDatabase()
            Dim shown As New List(Of String)
            Dim closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            ' The text is gathered from every non-public String
                                            ' field of the modal form, so the assertion can search
                                            ' it without knowing which field holds the message.
                                            If f.Modal Then shown.Add(String.Join(" ", f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))))) : f.Close()
                                        Next
                                    End Sub
            closer.Start()
            Try
                Dim frm = NewChallan("itemcode", "desc1", "pcs", "qty")
                ' Stock mode with reference account 5, reading BTRANS and saving CTRANS, set
                ' directly since no menu opened the form.
                SetField(frm, "EPT_NATURE", "PROSTOCK") : SetField(frm, "REFERENCE_ACCOUNT", 5)
                SetField(frm, "DATA_GETTING_TABLE", "BTRANS") : SetField(frm, "DATA_SAVING_TABLE", "CTRANS")
                Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Only desc1 in column 2 is filled; the item code in column 1 stays empty, which
                ' is the case under test.
                entry(1, 2) = "SILK" : entry.Row = 1 : entry.Col = 2
                CallPrivate(frm, "flx_Entry_AfterEdit", entry, New C1.Win.C1FlexGrid.RowColEventArgs(1, 2))
                Assert.True(shown.Any(Function(m) m.Contains("There is no stock of product SILK.")), String.Join(" | ", shown))
                frm.Dispose()
            Finally
                closer.Dispose()
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A challan of the Sale Challan menu (2201, book account 3, CHALLAN pad 3 of tabledata.sql)
    ''' typed on the screen is saved with Ctrl+S into billmaster and its lines into ctrans; opened
    ''' again through the Previous button, a changed quantity saved with the Save button replaces
    ''' the line.
    ''' </summary>
    <Fact>
    Public Sub ChallanSavedReopenedThroughPreviousAndChanged()
        ' This test opens the form as a menu would, through ShowMeNow, and saves through the
        ' Ctrl+S key handler and the Save button.
        Const Db As String = "garretra_challan_save"
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB makes the typed date day-first; the old culture is put back in Finally so later
        ' tests on this thread are not affected.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        MiscDb.NewYearDatabase(Db)
        Dim shown As New List(Of String)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then shown.Add(f.Text & ": " & String.Join(" ", f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))))) : f.Close()
                                    Next
                                End Sub
        closer.Start()
        Dim frm As salechallan.SaleChallanForm = Nothing
        Try
            Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db) With {.UseShellExecute = False, .RedirectStandardInput = True}
            Using p As Process = Process.Start(psi)
                p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("tabledata.sql")))
                p.StandardInput.Close()
                p.WaitForExit()
            End Using
            ' A purchase of 100 metres of item 11 gives the stock the quantity edits are checked
            ' against; 40 and later 25 both fit within it.
            MiscDb.Exec(Db, "INSERT INTO companymaster (trnasid, coname, coayear, decimals, fromdt, todate) VALUES (1,'CHALLAN TRADERS','2097-2098','2','2097-04-01','2098-03-31');" &
                        "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (13,'MUMBAI CLOTH HOUSE','MC1',1,'sale');" &
                        "INSERT INTO itemmaster (trnasid, itemname, per) VALUES (11,'SILK','MTRS');" &
                        "INSERT INTO btrans (trnasid, billtransid, itemcode, companyid, pqty, sqty) VALUES ('1.001',1,11,1,100,0);")
            frm = New salechallan.SaleChallanForm(Nothing, Db, 1, "2097-2098", 2, 3, 0)
            frm.ShowMeNow("SALE CHALLAN", 3, 2201, "SALES", 0)
            CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2097"
            Dim party = CType(Member(frm, "txt_Account"), TextBox)
            ' Only one letter is typed; the save still records account 13, and Previous later
            ' shows the account's full name.
            party.Text = "M"
            Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
            ' Cells are addressed by column name because the pad opened by ShowMeNow sets the
            ' layout, unlike the hand-made grids of the tests above.
            entry(1, "itemcode") = 11 : entry(1, "DESC1") = "SILK" : entry(1, "PCS") = 2 : entry(1, "QTY") = 40 : entry(1, "RATE") = 100
            Dim qtyCol As Integer = entry.Cols("QTY").Index
            entry.Row = 1 : entry.Col = qtyCol
            ' Running the after-edit step on QTY treats the cell as a real edit before the save;
            ' the saved line is then checked for 40 × 100 = 4000.
            CallPrivate(frm, "flx_Entry_AfterEdit", entry, New C1.Win.C1FlexGrid.RowColEventArgs(1, qtyCol))
            CallPrivate(frm, "SaleChallanForm_KeyDown", frm, New KeyEventArgs(Keys.Control Or Keys.S))
            ' An empty list means no modal box appeared, which is how a failing save would show
            ' itself here.
            Assert.True(shown.Count = 0, String.Join(" | ", shown))
            Assert.Equal("1|13|40", MiscDb.Rows(Db, "SELECT CONCAT(voucherno,'|',actrnasid,'|',ROUND(tot_qty)) FROM billmaster WHERE menutype=2201").Rows(0)(0).ToString)
            Assert.Equal("SILK|40|4000", MiscDb.Rows(Db, "SELECT CONCAT(desc1,'|',ROUND(qty),'|',ROUND(amount)) FROM ctrans").Rows(0)(0).ToString)
            ' The screen is ready for the next challan; Previous opens the saved one.
            Assert.Equal(0, CInt(Val(party.Tag)))
            CType(Member(frm, "btn_Previous"), Button).PerformClick()
            Assert.True(shown.Count = 0, String.Join(" | ", shown))
            Assert.Equal("MUMBAI CLOTH HOUSE", party.Text)
            Assert.Equal(40, CInt(Val(entry.GetDataDisplay(1, "QTY"))))
            entry(1, "QTY") = 25 : entry.Row = 1 : entry.Col = qtyCol
            CallPrivate(frm, "flx_Entry_AfterEdit", entry, New C1.Win.C1FlexGrid.RowColEventArgs(1, qtyCol))
            ' The reopened challan's line must be replaced, not added: 25 × 100 = 2500, still one
            ' ctrans line and one billmaster row of the menu.
            CType(Member(frm, "btn_Save"), Button).PerformClick()
            Assert.True(shown.Count = 0, String.Join(" | ", shown))
            Dim lines As DataTable = MiscDb.Rows(Db, "SELECT CONCAT(ROUND(qty),'|',ROUND(amount)) FROM ctrans")
            Assert.Equal(1, lines.Rows.Count)
            Assert.Equal("25|2500", lines.Rows(0)(0).ToString)
            Assert.Equal(1, CInt(MiscDb.Rows(Db, "SELECT COUNT(*) FROM billmaster WHERE menutype=2201").Rows(0)(0)))
        Finally
            closer.Dispose()
            If frm IsNot Nothing Then frm.Close() : frm.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
