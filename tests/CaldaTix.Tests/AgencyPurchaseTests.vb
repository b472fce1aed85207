' Integration tests that drive the agency entry windows against a throwaway MariaDB database, one
' per test, built by NewYearDatabase from table.sql. Each test seeds rows with Exec, opens a form,
' and reaches its private fields, controls and methods by reflection through Member, SetField,
' Prop, Run and Col. It types values straight into the grids and controls, calls the save or load
' method, then checks the stored rows with Exec. CloseDialogsSoon keeps modal boxes from blocking
' the test. Each test sets the en-GB culture so that dd/MM/yyyy strings parse, then restores the
' culture, removes its config rows and drops its database in Finally.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The agency purchase (057: the detail entry, whose bill of entry-pad items is saved to
''' billmaster and btrans, and the short entry, one bill per grid row) and the agency purchase
''' return (056), each with its two agency ledger rows, in scratch year databases made from
''' table.sql on MariaDB 127.0.0.1:3310 (db.sh).
''' </summary>
Public Class AgencyPurchaseTests

    ''' <summary>
    ''' Connection string prefix that Exec appends a database to. It ends with ';' so the appended
    ''' "database=" pair parses. The host, port and empty root password must stay in step with the
    ''' mysql arguments in NewYearDatabase.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Walks up from the test binary's folder, checking each ancestor for
    ''' 105_CaldaTix/src/Database/&lt;name&gt;, and returns the first match. The test output must
    ''' therefore sit somewhere below the folder that holds 105_CaldaTix.
    ''' </summary>
    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Parent is Nothing once the drive root has been checked, which ends the walk and falls
        ' through to the throw.
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        ' The exception carries only the bare file name, not the folders that were searched.
        Throw New IO.FileNotFoundException(name)
    End Function

    ''' <summary>
    ''' Opens a fresh connection per call and returns ExecuteScalar's result: the first column of
    ''' the first row, or Nothing when there is none. COUNT(*) comes back as a Long, hence the CLng
    ''' calls in the assertions. Several statements joined by ';' go in one command, which is how
    ''' the tests seed many tables at once.
    ''' </summary>
    Private Shared Function Exec(ByVal sql As String, Optional ByVal database As String = "") As Object
        ' With an empty database name the connection has no current database, so callers must
        ' qualify table names, as the defaultsas.config statements and DROP/CREATE DATABASE do.
        Using conn As New MySqlConnection(ServerText & If(database.Length > 0, "database=" & database, ""))
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Drops and recreates the database, then pipes the whole table.sql script into the mysql
    ''' command-line client, which must be on PATH. An exit code other than 0 fails the test, but
    ''' the client's error text is read and thrown away, so a schema failure shows only as that
    ''' assertion.
    ''' </summary>
    Private Shared Sub NewYearDatabase(ByVal name As String)
        ' Dropping first lets a database left behind by an aborted run be replaced instead of
        ' making CREATE fail.
        Exec("DROP DATABASE IF EXISTS " & name & "; CREATE DATABASE " & name & ";")
        ' No -p argument is passed, which matches the empty root password in ServerText.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & name)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing stdin marks the end of the script so the client can finish and exit.
            p.StandardInput.Close()
            ' Stderr is drained before WaitForExit so that a client writing many errors cannot
            ' block on a full pipe while this thread waits for it.
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>
    ''' Reads an instance field, public or not, by name. A name that is not a field of the runtime
    ''' type makes GetField return Nothing, so GetValue throws. Controls declared WithEvents are
    ''' properties, which is why Prop tries properties first.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(o)
    End Function

    ''' <summary>
    ''' Same lookup as Member, used to plant state such as _COMPANYID and _MENUTYPE on forms the
    ''' tests build without calling xShow.
    ''' </summary>
    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Finds only non-public instance methods, so a public method name is not found and the call
    ''' throws. Overloaded names make GetMethod ambiguous. Exceptions thrown inside the method
    ''' arrive wrapped in TargetInvocationException. With no extra arguments an empty array is
    ''' passed, which suits parameterless methods such as SaveData.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>
    ''' Reads a public field of a form's column-index holder (flxcols, _flxCol) and returns it as
    ''' the grid column number used in grid(row, col).
    ''' </summary>
    Private Shared Function Col(ByVal cols As Object, ByVal name As String) As Integer
        Return CInt(cols.GetType.GetField(name).GetValue(cols))
    End Function

    ''' <summary>
    ''' Starts a 200 ms WinForms timer that closes every open modal form. Its ticks run only while a
    ''' message loop is pumping, such as the one a ShowDialog call runs, so a box opened during a
    ''' save is shut instead of waiting for a click. Callers dispose it with Using, which stops it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The list is copied with ToList because closing a form removes it
                               ' from Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Tries a property first, since designer controls declared WithEvents are properties, and
    ''' falls back to a plain field through Member.
    ''' </summary>
    Private Shared Function Prop(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return Member(o, name)
    End Function

    ''' <summary>
    ''' The detail entry saves a bill of its entry pad's items under the next voucher number
    ''' (billmaster, one btrans row per item, the supplier credited and the customer debited with
    ''' the net in the agency ledger); saved again after a change it stays one bill and keeps its
    ''' paid and tally marks, and opening the bill again brings its items back.
    ''' </summary>
    <Fact>
    Public Sub DetailEntry_SavesItemsAndLedgerRows_AndLoadsTheBillBack()
        ' Each test owns a database name of its own, so the drop in Finally touches nothing that
        ' another test relies on.
        Const Db As String = "agpurch_detail_test"
        NewYearDatabase(Db)
        ' The entry reads the entry pad's auto add/less switch, which the draft schema may lack, and
        ' a billtransid in billmaster would make Fetch.LoadBillTransactions' WHERE ambiguous.
        Exec("ALTER TABLE inputdesign_master ADD COLUMN IF NOT EXISTS co_auto_addless VARCHAR(20) NOT NULL DEFAULT '0';" &
             "ALTER TABLE billmaster DROP COLUMN IF EXISTS billtransid;" &
             "INSERT INTO inputdesign_master (trnasid, partywise_item, rndoff_net, rep_party_ac) VALUES (1,'0','0','0');" &
             "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo, coltype) VALUES" &
             " (1,1,'1','item','DESC1','varchar','0','1','0','','1','150',150,'0','')," &
             " (2,1,'2','pcs','PCS','int','0','1','1','','1','60',60,'0','')," &
             " (3,1,'3','rate','RATE','double','2','1','0','','1','80',80,'0','')," &
             " (4,1,'4','amount','AMOUNT','double','2','1','1','','1','90',90,'0','');" &
             "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','1','AgencyPurchaseTests');" &
             "INSERT INTO companymaster (TrnasID,CoName,fromdt,todate) VALUES (1,'AGENCY','2026-04-01','2027-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL','M1'),(31,'SHOP','S1');", Db)
        ' The culture is saved so Finally can put it back. Under en-GB, strings such as
        ' "15/05/2026" parse as day/month/year.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            ' The MDI parent gives xShow a window to host the entry form. Disposing it at the end
            ' of the block also tears down any child that is still open.
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon()
                    Dim f As New GARRETRA.Agency.xtraPurchdetails(Db)
                    ' The third argument matches the MenuType that the other tests use to find
                    ' bills in billmaster (10002 for the return, 100001 for the order).
                    f.xShow(parent, 1, 1, 10001, "20262027")
                    Assert.True(f.Visible)
                    Dim grid As C1FlexGrid = CType(Prop(f, "flxEntry"), C1FlexGrid)
                    CType(Prop(f, "TXT_SUPPLIER"), Control).Tag = 21
                    CType(Prop(f, "TXT_CUSTOMER"), Control).Tag = 31
                    CType(Prop(f, "TXT_BILNO"), Control).Text = "P-9"
                    ' The date control is handled as Object, so Value is set late-bound without
                    ' naming the control's type.
                    CType(Prop(f, "TXT_BIL_DT"), Object).Value = "15/05/2026"
                    grid(1, "desc1") = "SAREE" : grid(1, "ITEMCODE") = 5
                    grid(1, "pcs") = 10 : grid(1, "rate") = 100 : grid(1, "amount") = 1000
                    ' The pad's columns carry no formula, so the amount stays at the typed 1000
                    ' (10 pcs at rate 100). The assertions below expect the bill's net to equal
                    ' it.
                    Run(f, "EvaluatateFormulaAndTotals", 1)

                    Assert.True(CBool(Run(f, "SaveData")))
                    Dim billid As Integer = CInt(Exec("SELECT TrnasID FROM billmaster WHERE Bill='P-9'", Db))
                    ' A fresh database with no bills, so the first voucher number expected is 1.
                    Assert.Equal(1, CInt(Exec("SELECT VoucherNo FROM billmaster WHERE TrnasID=" & billid, Db)))
                    Assert.Equal(1000.0, CDbl(Exec("SELECT NetAmount FROM billmaster WHERE TrnasID=" & billid, Db)))
                    ' ppcs takes the pcs column, 10, of the single item row.
                    Assert.Equal(10, CInt(Exec("SELECT ppcs FROM btrans WHERE billtransid=" & billid, Db)))
                    ' The two ledger rows post the net both ways: the supplier 21 is credited and
                    ' the customer 31 debited with 1000.
                    Assert.Equal(1000.0, CDbl(Exec("SELECT cramount FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=21", Db)))
                    Assert.Equal(1000.0, CDbl(Exec("SELECT dramount FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=31", Db)))
                    ' A text column that the posting leaves takes its default, empty (MariaDB gives it as '').
                    Assert.Equal("", CStr(Exec("SELECT chequeno FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=21", Db)))

                    ' Paid and tallied, then changed and saved again: the same bill, keeping its marks.
                    Exec("UPDATE billmaster SET upd='1', tallied='1' WHERE TrnasID=" & billid, Db)
                    ' Changing the amount to 1200 and saving again must update the bill in place.
                    ' The counts below show one billmaster row and one btrans row, so the items
                    ' are replaced rather than appended.
                    grid(1, "amount") = 1200
                    Run(f, "EvaluatateFormulaAndTotals", 1)
                    Assert.True(CBool(Run(f, "SaveData")))
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM billmaster", Db)))
                    Assert.Equal(1200.0, CDbl(Exec("SELECT NetAmount FROM billmaster WHERE TrnasID=" & billid, Db)))
                    ' CONCAT turns the column into text whatever its stored type, so CStr compares
                    ' "1" reliably.
                    Assert.Equal("1", CStr(Exec("SELECT CONCAT(upd) FROM billmaster WHERE TrnasID=" & billid, Db)))
                    Assert.Equal("1", CStr(Exec("SELECT CONCAT(tallied) FROM billmaster WHERE TrnasID=" & billid, Db)))
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM btrans WHERE billtransid=" & billid, Db)))

                    ' Leaving only the header row means every item row seen afterwards must come
                    ' from PrepareToLoadBill, which is handed the bill through TXT_BILNO.Tag.
                    grid.Rows.Count = 1
                    CType(Prop(f, "TXT_BILNO"), Control).Tag = billid
                    Assert.True(CBool(Run(f, "PrepareToLoadBill")))
                    Assert.Equal("SAREE", grid.GetDataDisplay(1, "desc1"))
                    ' Val reads the number from the displayed text, which may be formatted with
                    ' decimals.
                    Assert.Equal(1200.0, Val(grid.GetDataDisplay(1, "amount")))
                    Assert.Equal("P-9", CType(Prop(f, "TXT_BILNO"), Control).Text)
                    f.Close()
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DELETE FROM defaultsas.config WHERE module='AgencyPurchaseTests'; DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' The purchase return (056) saves its items like the purchase but posts the other way round:
    ''' the supplier is debited and the customer credited with the net; the purchase bill it
    ''' returns goods of stays with it, and opening the return again brings its items back.
    ''' </summary>
    <Fact>
    Public Sub PurchaseReturn_DebitsSupplierCreditsCustomer_KeepsPurchaseBill_AndLoadsBack()
        ' The return uses the same entry pad as the purchase but lacks the pcs column.
        Const Db As String = "agpurch_return_test"
        NewYearDatabase(Db)
        Exec("ALTER TABLE inputdesign_master ADD COLUMN IF NOT EXISTS co_auto_addless VARCHAR(20) NOT NULL DEFAULT '0';" &
             "ALTER TABLE billmaster DROP COLUMN IF EXISTS billtransid;" &
             "INSERT INTO inputdesign_master (trnasid, partywise_item, rndoff_net, rep_party_ac) VALUES (1,'0','0','0');" &
             "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo, coltype) VALUES" &
             " (1,1,'1','item','DESC1','varchar','0','1','0','','1','150',150,'0','')," &
             " (2,1,'2','rate','RATE','double','2','1','0','','1','80',80,'0','')," &
             " (3,1,'3','amount','AMOUNT','double','2','1','1','','1','90',90,'0','');" &
             "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','1','AgencyPurchaseTests');" &
             "INSERT INTO companymaster (TrnasID,CoName,fromdt,todate) VALUES (1,'AGENCY','2026-04-01','2027-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL','M1'),(31,'SHOP','S1');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon()
                    Dim f As New GARRETRA.Agency.xtraPReturn(Db)
                    ' 10002 is the MenuType that the query below uses to find the return.
                    f.xShow(parent, 1, 1, 10002, "20262027")
                    Dim grid As C1FlexGrid = CType(Prop(f, "flxEntry"), C1FlexGrid)
                    CType(Prop(f, "TXT_SUPPLIER"), Control).Tag = 21
                    CType(Prop(f, "TXT_CUSTOMER"), Control).Tag = 31
                    CType(Prop(f, "TXT_BILNO"), Control).Text = "R-3"
                    CType(Prop(f, "TXT_BIL_DT"), Object).Value = "20/05/2026"
                    Dim purchaseBill As Control = CType(Prop(f, "TXT_PURC_BILL"), Control)
                    ' The returned purchase bill is given by text and id. Its id, 44, is stored in
                    ' billmaster.brkchlnid, although no bill 44 exists in this database.
                    purchaseBill.Text = "P-9" : purchaseBill.Tag = 44
                    grid(1, "desc1") = "SAREE" : grid(1, "ITEMCODE") = 5
                    grid(1, "rate") = 100 : grid(1, "amount") = 300
                    Run(f, "EvaluatateFormulaAndTotals", 1)

                    Assert.True(CBool(Run(f, "SaveData")))
                    Dim billid As Integer = CInt(Exec("SELECT TrnasID FROM billmaster WHERE Bill='R-3' AND MenuType=10002", Db))
                    Assert.Equal(300.0, CDbl(Exec("SELECT NetAmount FROM billmaster WHERE TrnasID=" & billid, Db)))
                    Assert.Equal(44, CInt(Exec("SELECT brkchlnid FROM billmaster WHERE TrnasID=" & billid, Db)))
                    ' The postings are reversed from the purchase: the supplier 21 is debited and
                    ' the customer 31 credited with the net of 300.
                    Assert.Equal(300.0, CDbl(Exec("SELECT dramount FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=21", Db)))
                    Assert.Equal(300.0, CDbl(Exec("SELECT cramount FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=31", Db)))

                    grid.Rows.Count = 1
                    ' The purchase bill box is blanked before loading so that the assertions prove
                    ' the load restored "P-9" and 44, not leftovers from the entry.
                    purchaseBill.Text = "" : purchaseBill.Tag = 0
                    CType(Prop(f, "TXT_BILNO"), Control).Tag = billid
                    Assert.True(CBool(Run(f, "PrepareToLoadBill")))
                    Assert.Equal("SAREE", grid.GetDataDisplay(1, "desc1"))
                    Assert.Equal("P-9", purchaseBill.Text)
                    ' Val is used on the tag because the tag's type after loading is not fixed
                    ' here.
                    Assert.Equal(44.0, Val(purchaseBill.Tag))
                    f.Close()
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DELETE FROM defaultsas.config WHERE module='AgencyPurchaseTests'; DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' A row of the short entry saves as a bill of the next voucher number with the supplier
    ''' credited and the customer debited in the agency ledger; saving it again after a change
    ''' rewrites the same bill (same id and voucher, one row, two ledger rows), and loading it puts
    ''' the stored amounts and RD/discount back on a row.
    ''' </summary>
    <Fact>
    Public Sub ShortEntry_SavesBillAndLedgerRows_ResaveKeepsIdAndVoucher_LoadBringsItBack()
        Const Db As String = "agpurch_short_test"
        NewYearDatabase(Db)
        Exec("INSERT INTO companymaster (TrnasID,CoName,fromdt,todate) VALUES (1,'AGENCY','2026-04-01','2027-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL','M1'),(31,'SHOP','S1');" &
             "INSERT INTO billmaster (TrnasID,VoucherNo,CoID,MenuType,Bill) VALUES (5,7,1,10001,'OLD');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                ' This form is never shown, so the company, user, menu type and year that xShow
                ' would set are planted directly.
                Using f As New GARRETRA.Agency.xtraPurchase(Db)
                    SetField(f, "_COMPANYID", 1)
                    SetField(f, "_USERID", 1)
                    SetField(f, "_MENUTYPE", 10001)
                    SetField(f, "_ACYEAR", "2026-2027")
                    Assert.True(CBool(Run(f, "InitializeGrid")))
                    Dim grid As C1FlexGrid = CType(Prop(f, "flxEntry"), C1FlexGrid)
                    Dim c As Object = Member(f, "flxcols")
                    ' Two rows are the header plus the one bill row, and the current row is set to
                    ' it.
                    grid.Rows.Count = 2
                    grid.Row = 1
                    grid(1, Col(c, "custid")) = 31 : grid(1, Col(c, "cust")) = "SHOP"
                    grid(1, Col(c, "suppid")) = 21 : grid(1, Col(c, "supp")) = "MILL"
                    grid(1, Col(c, "comid")) = 1 : grid(1, Col(c, "com")) = "AGENCY"
                    grid(1, Col(c, "vhno")) = 8
                    grid(1, Col(c, "bill")) = "B-101"
                    grid(1, Col(c, "bdt")) = "15/05/2026"
                    grid(1, Col(c, "lrdt")) = "16/05/2026"
                    ' Figures of the worked bill: gross 1000 less RD 50 leaves 950; GST of 47.5 is
                    ' 5% of 950; the net is 950 + 47.5 = 997.5.
                    grid(1, Col(c, "gamt")) = 1000 : grid(1, Col(c, "rddisc")) = 50 : grid(1, Col(c, "gst")) = 47.5
                    grid(1, Col(c, "amt")) = 997.5
                    grid(1, Col(c, "pcs")) = 4

                    Assert.True(CBool(Run(f, "SaveData")))
                    ' SaveData writes the new bill id back into the row's billid column. The
                    ' resave below depends on that id to update the bill instead of inserting a
                    ' new one.
                    Dim billid As Integer = CInt(Val(grid.GetDataDisplay(1, Col(c, "billid"))))
                    Assert.True(billid > 5)
                    Assert.Equal(8, CInt(Exec("SELECT VoucherNo FROM billmaster WHERE TrnasID=" & billid, Db)))
                    ' mnuAcTransID holds the supplier, 21.
                    Assert.Equal(21, CInt(Exec("SELECT mnuAcTransID FROM billmaster WHERE TrnasID=" & billid, Db)))
                    Assert.Equal(997.5, CDbl(Exec("SELECT cramount FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=21", Db)))
                    Assert.Equal(997.5, CDbl(Exec("SELECT dramount FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=31", Db)))

                    ' Saved again with a new amount: the same bill, not a second one.
                    grid(1, Col(c, "amt")) = 900
                    ' Same row, now with billid filled in. The checks that follow expect the same
                    ' id and voucher, one bill, and still two ledger rows carrying the new 900.
                    Assert.True(CBool(Run(f, "SaveData")))
                    Assert.Equal(billid, CInt(Val(grid.GetDataDisplay(1, Col(c, "billid")))))
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM billmaster WHERE Bill='B-101'", Db)))
                    Assert.Equal(8, CInt(Exec("SELECT VoucherNo FROM billmaster WHERE TrnasID=" & billid, Db)))
                    Assert.Equal(2L, CLng(Exec("SELECT COUNT(*) FROM garretra_agency WHERE billid=" & billid, Db)))
                    Assert.Equal(900.0, CDbl(Exec("SELECT cramount FROM garretra_agency WHERE billid=" & billid & " AND actrnasid=21", Db)))

                    ' Loaded onto a cleared grid, the bill comes back on a row of its own.
                    grid.Rows.Count = 1
                    ' LoadBill appends the bill as a new row, so the grid goes from the header
                    ' alone to two rows.
                    Assert.True(CBool(Run(f, "LoadBill", billid)))
                    Assert.Equal(2, grid.Rows.Count)
                    Assert.Equal(900.0, Val(grid.GetDataDisplay(1, Col(c, "amt"))))
                    Assert.Equal(50.0, Val(grid.GetDataDisplay(1, Col(c, "rddisc"))))
                    Assert.Equal("15/05/2026", grid.GetDataDisplay(1, Col(c, "bdt")))
                    ' An id with no bill makes LoadBill return False rather than add a row.
                    Assert.False(CBool(Run(f, "LoadBill", 999)))
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' Shift+Delete on a saved bill of the short entry whose receipt slip has no agency payment
    ''' asks first; answered No, the bill and the slip with its lines all stay.
    ''' </summary>
    <Fact>
    Public Sub ShortEntry_DeleteAnsweredNo_KeepsTheBillsReceiptSlip()
        Const Db As String = "agpurch_shortdel_test"
        NewYearDatabase(Db)
        ' Bill 5 has slip 9 linked by the line's Broker text '5'. The slip has no payment, which
        ' is the case in which removal asks before deleting.
        Exec("INSERT INTO companymaster (TrnasID,CoName,fromdt,todate) VALUES (1,'AGENCY','2026-04-01','2027-03-31');" &
             "INSERT INTO billmaster (TrnasID,VoucherNo,CoID,MenuType,Bill) VALUES (5,7,1,10001,'B-5');" &
             "INSERT INTO recdtrn_ag (TrnasID) VALUES (9);" &
             "INSERT INTO recdtrn_trans_ag (TrnasID,SlipID,Broker) VALUES (1,9,'5');", Db)
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraPurchase(Db)
                    SetField(f, "_COMPANYID", 1)
                    SetField(f, "_MENUTYPE", 10001)
                    Assert.True(CBool(Run(f, "InitializeGrid")))
                    Dim grid As C1FlexGrid = CType(Prop(f, "flxEntry"), C1FlexGrid)
                    Dim c As Object = Member(f, "flxcols")
                    grid.Rows.Count = 2
                    ' Only billid is filled in. RemoveRow works on the current row, set on the
                    ' next line.
                    grid(1, Col(c, "billid")) = 5
                    grid.Row = 1
                    Run(f, "RemoveRow")
                    ' After the question is dismissed, the bill, the slip and its line are all
                    ' still counted once.
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM billmaster WHERE TrnasID=5", Db)))
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM recdtrn_ag WHERE TrnasID=9", Db)))
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM recdtrn_trans_ag WHERE SlipID=9", Db)))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' The purchase order saves its items under the order's menu type with no agency ledger
    ''' rows (an order posts nothing), marks the order cleared when asked, and opens again with
    ''' its items and cleared mark.
    ''' </summary>
    <Fact>
    Public Sub PurchaseOrder_SavesItemsWithoutLedgerRows_KeepsClearedMark_AndLoadsBack()
        Const Db As String = "agpurch_order_test"
        NewYearDatabase(Db)
        Exec("ALTER TABLE inputdesign_master ADD COLUMN IF NOT EXISTS co_auto_addless VARCHAR(20) NOT NULL DEFAULT '0';" &
             "ALTER TABLE billmaster DROP COLUMN IF EXISTS billtransid;" &
             "INSERT INTO inputdesign_master (trnasid, partywise_item, rndoff_net, rep_party_ac) VALUES (1,'0','0','0');" &
             "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo, coltype) VALUES" &
             " (1,1,'1','item','DESC1','varchar','0','1','0','','1','150',150,'0','')," &
             " (2,1,'2','rate','RATE','double','2','1','0','','1','80',80,'0','')," &
             " (3,1,'3','amount','AMOUNT','double','2','1','1','','1','90',90,'0','');" &
             "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','1','AgencyPurchaseTests');" &
             "INSERT INTO companymaster (TrnasID,CoName,fromdt,todate) VALUES (1,'AGENCY','2026-04-01','2027-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL','M1'),(31,'SHOP','S1');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon()
                    Dim f As New GARRETRA.Agency.xtraPurchOrder(Db)
                    ' 100001 is the order's MenuType, which the query below uses to find the saved
                    ' order.
                    f.xShow(parent, 1, 1, 100001, "20262027")
                    Dim grid As C1FlexGrid = CType(Prop(f, "flxEntry"), C1FlexGrid)
                    CType(Prop(f, "TXT_SUPPLIER"), Control).Tag = 21
                    CType(Prop(f, "TXT_CUSTOMER"), Control).Tag = 31
                    CType(Prop(f, "TXT_BIL_DT"), Object).Value = "10/05/2026"
                    ' The cleared box is stored as takacleared '1'.
                    CType(Prop(f, "CHK_CLEARSTK"), DevExpress.XtraEditors.CheckEdit).Checked = True
                    grid(1, "desc1") = "SAREE" : grid(1, "ITEMCODE") = 5
                    grid(1, "rate") = 100 : grid(1, "amount") = 500
                    Run(f, "EvaluatateFormulaAndTotals", 1)

                    Assert.True(CBool(Run(f, "SaveData")))
                    Dim billid As Integer = CInt(Exec("SELECT TrnasID FROM billmaster WHERE MenuType=100001", Db))
                    Assert.Equal(500.0, CDbl(Exec("SELECT NetAmount FROM billmaster WHERE TrnasID=" & billid, Db)))
                    Assert.Equal("1", CStr(Exec("SELECT takacleared FROM billmaster WHERE TrnasID=" & billid, Db)))
                    ' Order items go to ctrans, and no garretra_agency row is written at all.
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM ctrans WHERE billtransid=" & billid, Db)))
                    Assert.Equal(0L, CLng(Exec("SELECT COUNT(*) FROM garretra_agency", Db)))

                    grid.Rows.Count = 1
                    ' The box is unchecked before loading so that a checked box afterwards can
                    ' only come from the stored mark.
                    CType(Prop(f, "CHK_CLEARSTK"), DevExpress.XtraEditors.CheckEdit).Checked = False
                    CType(Prop(f, "TXT_BILNO"), Control).Tag = billid
                    Assert.True(CBool(Run(f, "PrepareToLoadBill")))
                    Assert.Equal("SAREE", grid.GetDataDisplay(1, "desc1"))
                    Assert.True(CType(Prop(f, "CHK_CLEARSTK"), DevExpress.XtraEditors.CheckEdit).Checked)
                    f.Close()
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DELETE FROM defaultsas.config WHERE module='AgencyPurchaseTests'; DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' Multiple terms: a term saved for a supplier and customer is found again for that pair,
    ''' opens in edit mode, and saved again it replaces the pair's term instead of adding one.
    ''' </summary>
    <Fact>
    Public Sub MultipleTerms_SavedForPair_FoundAndEdited_ResaveReplacesIt()
        Const Db As String = "agpurch_terms_test"
        NewYearDatabase(Db)
        Exec("INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL','M1'),(31,'SHOP','S1');", Db)
        Try
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon()
                    Dim f As New GARRETRA.Agency.xtraMultiTerms(Db)
                    ' This window takes only the parent and one further argument.
                    f.xShow(parent, 1)
                    CType(Prop(f, "TXT_SUPP"), Control).Tag = 21
                    CType(Prop(f, "TXT_CUST"), Control).Tag = 31
                    Dim terms As Control = CType(Prop(f, "TXT_TERMS"), Control)
                    terms.Text = "30 days net"
                    CType(Prop(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                    ' The terms are stored upper-cased, and the box is emptied after the save.
                    Assert.Equal("30 DAYS NET", CStr(Exec("SELECT TERMS FROM terms_ag WHERE SUP_ID=21 AND CUST_ID=31", Db)))
                    Assert.Equal("", terms.Text)

                    ' SearchTerms finds the term by the supplier and customer held in the two tags
                    ' and returns its id, above 0 when one exists.
                    Dim id As Integer = CInt(Run(f, "SearchTerms"))
                    Assert.True(id > 0)
                    Assert.True(CBool(Run(f, "LoadTerms", id)))
                    Assert.Equal("Multiple Terms - Edit", f.Text)
                    terms.Text = "45 days"
                    CType(Prop(f, "BTN_SAVE"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                    ' A single row after the second save shows the pair's term was replaced, now
                    ' "45 DAYS".
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM terms_ag", Db)))
                    Assert.Equal("45 DAYS", CStr(Exec("SELECT TERMS FROM terms_ag WHERE SUP_ID=21 AND CUST_ID=31", Db)))
                    ' An id with no term makes LoadTerms return False.
                    Assert.False(CBool(Run(f, "LoadTerms", 999)))
                    f.Close()
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' The post register keeps a day's posted cheques: without tag selection only rows with an
    ''' amount and a customer are saved (a row without an amount is dropped), with tag selection
    ''' on (the agency configuration's post-register tag switch) a tagged row is saved whatever its
    ''' amount; the day's rows come back when the date is opened again.
    ''' </summary>
    <Fact>
    Public Sub PostRegister_SavesRowsWithAmountOrTag_ByTagSetting_AndLoadsTheDay()
        Const Db As String = "agpurch_post_test"
        NewYearDatabase(Db)
        Exec("INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL','M1'),(31,'SHOP','S1');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon()
                    Dim f As New GARRETRA.Agency.xtraPostRegister(Db)
                    f.xShow(parent)
                    CType(Prop(f, "TXT_DT"), Object).Value = "12/06/2026"
                    Dim grid As C1FlexGrid = CType(Prop(f, "FLX_ENTRY"), C1FlexGrid)
                    Dim c As Object = Member(f, "_flxCol")
                    ' Two cheques for the day: row 1 carries an amount and no tag, row 2 a tag and
                    ' no amount.
                    grid.Rows.Count = 3
                    For r As Integer = 1 To 2
                        grid(r, Col(c, "custid")) = 31 : grid(r, Col(c, "supplierid")) = 21
                        ' Cheque numbers come out as "001" and "002" by string joining.
                        grid(r, Col(c, "chqdt")) = "12/06/2026" : grid(r, Col(c, "chqno")) = "00" & r
                    Next
                    grid(1, Col(c, "chqamt")) = 750
                    grid(2, Col(c, "tags")) = "31"
                    Assert.True(CBool(Run(f, "SaveData")))
                    ' Without tag selection only the row with an amount, 750, is saved for the
                    ' day. The date is stored as the text 'yyyy/MM/dd'.
                    Assert.Equal(1L, CLng(Exec("SELECT COUNT(*) FROM postreg WHERE edate='2026/06/12'", Db)))
                    Assert.Equal(750.0, CDbl(Exec("SELECT chqamt FROM postreg", Db)))

                    ' The config row goes to defaultsas by its qualified name even though this
                    ' connection opens the test database.
                    Exec("INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_SHOW_TAG_PSTREG) & ",'AG_SHOW_TAG_PSTREG','1','AgencyPurchaseTests');", Db)
                    Assert.True(CBool(Run(f, "SaveData")))
                    ' With tag selection on, the second save leaves the tagged "002" as the day's
                    ' only row (the load below finds one row). The untagged 750 cheque and the row
                    ' saved before are not kept.
                    Assert.Equal("002", CStr(Exec("SELECT chqno FROM postreg WHERE edate='2026/06/12'", Db)))

                    grid.Rows.Count = 1
                    ' Loading rebuilds the grid from the stored rows of TXT_DT's date, giving the
                    ' header plus one row.
                    Assert.True(CBool(Run(f, "LoadPostata")))
                    Assert.Equal(2, grid.Rows.Count)
                    Assert.Equal("002", grid.GetDataDisplay(1, Col(c, "chqno")))
                    f.Close()
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DELETE FROM defaultsas.config WHERE module='AgencyPurchaseTests'; DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' Saving a day whose grid holds a row that cannot be saved (its cheque date is no date) keeps
    ''' the day's rows saved before, instead of leaving the day with only the rows ahead of it.
    ''' </summary>
    <Fact>
    Public Sub PostRegister_SaveFailingPartway_KeepsTheDaysSavedRows()
        Const Db As String = "agpurch_post_fail_test"
        NewYearDatabase(Db)
        Exec("INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL','M1'),(31,'SHOP','S1');" &
             "INSERT INTO postreg (TrnasID,edate,partyid,supplierid,chqamt,chqno,chqdt) VALUES (1,'2026/06/12',31,21,500,'900','2026/06/12');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Using CloseDialogsSoon()
                    Dim f As New GARRETRA.Agency.xtraPostRegister(Db)
                    f.xShow(parent)
                    CType(Prop(f, "TXT_DT"), Object).Value = "12/06/2026"
                    Dim grid As C1FlexGrid = CType(Prop(f, "FLX_ENTRY"), C1FlexGrid)
                    Dim c As Object = Member(f, "_flxCol")
                    grid.Rows.Count = 3
                    For r As Integer = 1 To 2
                        grid(r, Col(c, "custid")) = 31 : grid(r, Col(c, "supplierid")) = 21
                        grid(r, Col(c, "chqamt")) = 750 : grid(r, Col(c, "chqno")) = "00" & r
                    Next
                    grid(1, Col(c, "chqdt")) = "12/06/2026"
                    ' This date cannot be parsed, so the save of row 2 fails after row 1 is valid.
                    grid(2, Col(c, "chqdt")) = "NO DATE"
                    Assert.False(CBool(Run(f, "SaveData")))
                    ' Only "900" is left: the earlier row survives, and the valid row 001 ahead of
                    ' the failure is not kept either.
                    Assert.Equal("900", CStr(Exec("SELECT GROUP_CONCAT(chqno) FROM postreg", Db)))
                    f.Close()
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

End Class
