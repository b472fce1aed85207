' Checks the inventory entry forms end to end against a scratch database that is recreated for
' every test. Each test runs inside InYear, which rebuilds the schema, switches to the en-GB
' culture, shows an MDI parent and starts a timer that closes and records any modal dialog;
' afterwards it drops the database and restores the culture. A test inserts its fixtures with
' Exec, builds a form on the scratch name and sets controls and private members through the
' reflection helpers. It then calls the form's methods and click handlers by reflection rather
' than through the UI, and reads the stored outcome back through Rows. The ProcedureScratchDb
' collection makes xUnit run these tests one at a time together with every other class in that
' collection.
Imports System.Globalization
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The inventory entry forms of 067 (handwork outward challan), 031 (cutting card), 069 (general
''' outward) and 024 (carton entry, yarn production) against a scratch year database loaded from
''' table.sql: an outward takes the pending items of an inward voucher and clears it, a general
''' outward is processed into a sale bill, the cutting card loads a processed lot, a carton uses up
''' a yarn production. Needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class InventoriesEntryTests

    ''' <summary>
    ''' Every test reuses this one database name, so tests must not overlap; InYear drops and
    ''' recreates the database each time.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_invtest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Public and non-public instance members, so the helpers reach the forms' private controls,
    ''' fields, methods and handlers as well as their public ones.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Climbs from the test binary's folder until some folder holds 105_CaldaTix/src/Database/name.
    ''' With no match up to the root, it throws FileNotFoundException naming the file.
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
    ''' Opens a fresh connection for each call. When db is empty the connection has no database, so
    ''' DROP and CREATE DATABASE work before the scratch database exists. The sql may hold several
    ''' statements separated by semicolons.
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
    ''' The adapter opens and closes its own connection to the scratch database, so each read is
    ''' independent of any connection a form holds.
    ''' </summary>
    Private Shared Function Rows(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, ServerText & "database=" & ScratchDb)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Recreates the scratch database and feeds table.sql through the mysql client. Standard error
    ''' is read before WaitForExit so a full pipe cannot stall the client, and a nonzero exit fails
    ''' the test with that text.
    ''' </summary>
    Private Shared Sub NewYearDatabase()
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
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
    End Sub

    ''' <summary>Closes every modal dialog that opens while the test runs and keeps its caption.</summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' Convert.ToString gives an empty string when a form has no
                                   ' msgbox_text field, so such forms are logged by caption alone.
                                   ' The log becomes the assertion message on failure, and
                                   ' Assert.Empty uses it to prove that no dialog appeared.
                                   If f.Modal Then captions.Add(f.Text & ": " & Convert.ToString(f.GetType.GetField("msgbox_text", Flags)?.GetValue(f))) : f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Prefers a property of that name and falls back to a field. A name that is neither makes
    ''' GetField return Nothing, and the call throws NullReferenceException.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType.GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, Flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Uses the same lookup as Member, so a property setter runs when one exists; otherwise the
    ''' field is written directly.
    ''' </summary>
    Private Shared Sub SetMember(ByVal o As Object, ByVal name As String, ByVal value As Object)
        Dim p As PropertyInfo = o.GetType.GetProperty(name, Flags)
        If p IsNot Nothing Then p.SetValue(o, value) Else o.GetType.GetField(name, Flags).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Looks the method up by name alone, so the name must not be overloaded on the type, or
    ''' GetMethod throws AmbiguousMatchException. An exception from the method itself comes back
    ''' wrapped in TargetInvocationException.
    ''' </summary>
    Private Shared Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return o.GetType.GetMethod(name, Flags).Invoke(o, args)
    End Function

    ''' <summary>
    ''' Runs check with a fresh database, the en-GB culture (so text such as 03/05/2026 reads as 3
    ''' May) and a shown MDI parent to hand to the forms. Finally restores the culture and drops the
    ''' database even when check fails.
    ''' </summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form, List(Of String)))
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim captions As New List(Of String)
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            NewYearDatabase()
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                ' The dialog timer lives only while check runs and is disposed before the parent
                ' form, so it stops ticking first.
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
    Public Sub HandworkOutwardTakesThePendingItemsOfTheInwardVoucherAndClearsIt()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO accountmaster (trnasid, acname) VALUES (3,'RAJU HANDWORK'), (4,'MEERA EMBROIDERY'), (9,'HANDWORK A/C');" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill, BillDate, takacleared) VALUES (10,'1',1,6101,4,'IN1','2026-05-01','0');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, SRNO, ITEMCODE, DESC1, PPCS, PQTY) VALUES (100,10,1,1,5,'SAREE',10,50);" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill, BillDate) VALUES (11,'1',1,5201,3,'OLD1','2026-05-02');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, SRNO, ITEMCODE, UID, PUR_BILL_ID, SPCS, SQTY) VALUES (102,11,1,1,5,100,10,4,20);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.hndwoutform(parent, ScratchDb, 1, "20262027", 1, 0, 4)
                   ' The read and write tables, menu type 5201 (the menu of challan OLD1) and the
                   ' lister type are set straight on the form before the lister is set up.
                   SetMember(f, "_READ_TABLE", "BTRANS") : SetMember(f, "_WRITE_TABLE", "BTRANS")
                   SetMember(f, "MENU_TYPE", 5201) : SetMember(f, "listerType", "DEFAULT")
                   Dim entry As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                   Dim totals As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_ETotals"), C1.Win.C1FlexGrid.C1FlexGrid)
                   Dim names() As String = {"SrNo", "itemcode", "desc1", "pcs", "qty", "amount", "UID", "PUR_BILL_ID"}
                   ' The entry grid keeps only its header row, and both grids get matching named
                   ' columns, since values are read and written by column name. SelectVhItems then
                   ' adds the picked lines below the header.
                   entry.Rows.Count = 1 : entry.Cols.Count = names.Length : totals.Cols.Count = names.Length
                   For c As Integer = 0 To names.Length - 1
                       entry.Cols(c).Name = names(c) : totals.Cols(c).Name = names(c)
                   Next
                   Invoke(f, "SetVoucherLister")

                   ' Voucher 1 of the reference party: of its 10 sarees (50 m) challan OLD1 took 4 (20 m),
                   ' so 6 (30 m) are pending, and they come ticked.
                   Assert.True(CBool(Invoke(f, "GetVoucherItems", 10, 1)))
                   ' The two rows are the header and the single pending line.
                   Dim items As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_inw_items"), C1.Win.C1FlexGrid.C1FlexGrid)
                   Assert.Equal(2, items.Rows.Count)
                   Assert.Equal(6.0, Val(items.GetDataDisplay(1, "pcs")))
                   Assert.Equal(30.0, Val(items.GetDataDisplay(1, "qty")))
                   ' Selecting copies the ticked line into the entry grid with item code 5 and UID
                   ' 100, the inward line it consumes.
                   Invoke(f, "SelectVhItems")
                   Assert.Equal(5.0, Val(entry.GetDataDisplay(1, "itemcode")))
                   Assert.Equal(100.0, Val(entry.GetDataDisplay(1, "UID")))

                   CType(Member(f, "txt_VucherNo"), TextBox).Text = "2"
                   CType(Member(f, "txt_bill"), TextBox).Text = "HO2"
                   CType(Member(f, "txtmsk_Date"), MaskedTextBox).Text = "03/05/2026"
                   CType(Member(f, "txt_Account"), TextBox).Tag = 3
                   CType(Member(f, "txt_MainAc"), TextBox).Tag = 9
                   ' The test takes a positive id as a successful save; on failure, the recorded
                   ' dialog texts become the assertion message.
                   Dim id As Integer = CInt(Invoke(f, "SaveChallan"))
                   Assert.True(id > 0, String.Join(" | ", captions))

                   Dim saved As DataTable = Rows("SELECT UID, PUR_BILL_ID, SPCS, SQTY FROM btrans WHERE billtransid=" & id)
                   Assert.Equal(1, saved.Rows.Count)
                   ' The saved line carries UID 100 and the pending 6 pieces and 30 m as SPCS and
                   ' SQTY. Added to OLD1's 4 pieces and 20 m, that makes 10 pieces and 50 m, the
                   ' whole inward line.
                   Assert.Equal(100, CInt(saved.Rows(0)("UID")))
                   Assert.Equal(6.0, CDbl(saved.Rows(0)("SPCS")))
                   Assert.Equal(30.0, CDbl(saved.Rows(0)("SQTY")))
                   Assert.Equal("HO2", Rows("SELECT Bill FROM billmaster WHERE TrnasID=" & id).Rows(0)(0).ToString)
                   ' Everything of the inward voucher has gone out now: it is cleared.
                   Assert.Equal("1", Rows("SELECT takacleared FROM billmaster WHERE TrnasID=10").Rows(0)(0).ToString)
                   f.Dispose()
               End Sub)
    End Sub
    <Fact>
    Public Sub CuttingCardLoadsTheProcessedLotWithItsGreyPurchase()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO accountmaster (trnasid, acname) VALUES (3,'SHREE PROCESS'), (7,'KUMAR WEAVERS'), (9,'CUTTING BOOK');" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill) VALUES (20,'1',1,1101,7,'GP1'), (30,'1',1,3201,3,'MO1'), (40,'1',1,4101,3,'MI1');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, ITEMCODE, DESC1, RATE, LOTNO) VALUES (200,20,1,11,'GREY 60',40,''), (400,40,1,11,'GREY 60',12,'L7');" &
                        "INSERT INTO takas (trnasid, billid, trtype, lotno, takarow, contakarow, purtrid, dqty, cqty, qty, short, shrt_per) VALUES " &
                        "(1,30,'GOUT','','000000000030.001','',200,100,0,0,0,0), (2,40,'MINW','L7','000000000040.001','000000000030.001',0,0,100,95,5,5)," &
                        "(3,40,'MINW','L8','000000000040.002','000000000030.001',0,0,50,48,2,4);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.xtraCutting(ScratchDb, 1, "20262027", 1, 0)
                   ' The party goes into the Tag of TXT_PARTY and the lot into the text of CMB_LOT
                   ' before LoadLotData is called.
                   f.xShow(parent, "CUTTING", 9, 801, "CUTTING BOOK")
                   CType(Member(f, "TXT_PARTY"), Control).Tag = 3
                   CType(Member(f, "CMB_LOT"), Control).Text = "L7"
                   Invoke(f, "LoadLotData")

                   ' Only the lot's taka: grey 100 m from the weaver's purchase, finished 95 m, and
                   ' the outward challan (30) the mill answered.
                   Dim flx As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                   ' Lot L8's taka is left out, so the grid holds the header and one row.
                   Assert.Equal(2, flx.Rows.Count)
                   Assert.Equal("KUMAR WEAVERS", CType(Member(f, "TXT_WEAVER"), Control).Text)
                   Assert.Equal(100.0, Val(CType(Member(f, "TXT_GRY_MTRS"), Control).Text))
                   Assert.Equal(95.0, Val(CType(Member(f, "TXT_PRO_MTRS"), Control).Text))
                   Assert.Equal(30.0, Val(flx.GetDataDisplay(1, 15)))
                   Assert.Equal(40.0, Val(CType(Member(f, "CMB_LOT"), Control).Tag))
                   Assert.Empty(captions)
                   f.Close()
               End Sub)
    End Sub
    ''' <summary>Each line of the card is kept under its own key ("000000000001.001", ".002").</summary>
    <Fact>
    Public Sub CuttingCardSavesEveryLineOfTheLot()
        InYear(Sub(parent, captions)
                   ' Both takas are lot L7 on inward 40, with finished quantities 95 and 48, so
                   ' the card gets two lines.
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill) VALUES (30,'1',1,3201,3,'MO1'), (40,'1',1,4101,3,'MI1');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, ITEMCODE, DESC1, RATE, LOTNO) VALUES (400,40,1,11,'GREY 60',12,'L7');" &
                        "INSERT INTO takas (trnasid, billid, trtype, lotno, takarow, contakarow, cqty, qty, short) VALUES " &
                        "(2,40,'MINW','L7','000000000040.001','000000000030.001',100,95,5), (3,40,'MINW','L7','000000000040.002','000000000030.002',50,48,2);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.xtraCutting(ScratchDb, 1, "20262027", 1, 0)
                   f.xShow(parent, "CUTTING", 9, 801, "CUTTING BOOK")
                   CType(Member(f, "TXT_PARTY"), Control).Tag = 3
                   CType(Member(f, "CMB_LOT"), Control).Text = "L7"
                   Invoke(f, "LoadLotData")
                   ' A cut of 2.5 works out each line's pieces.
                   CType(Member(f, "TXT_CUT"), Control).Text = "2.5"
                   Invoke(f, "ChangeCut")
                   ' The argument 1 is the number that prefixes both expected keys, padded to
                   ' twelve digits, with the line number as three digits after the dot.
                   Assert.True(CBool(Invoke(f, "SaveCuttingCardTrans", 1)), String.Join(" | ", captions))
                   ' ROUND keeps the check independent of the decimal places stored in qty, and
                   ' ordering by srno fixes the line order.
                   Assert.Equal("000000000001.001|95 000000000001.002|48", String.Join(" ", Rows("SELECT CONCAT(trnasid,'|',ROUND(qty)) FROM cutting_trans ORDER BY srno").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)))
                   Assert.Empty(captions)
                   f.Close()
               End Sub)
    End Sub
    ''' <summary>A saved card opened again shows its grey quality by name.</summary>
    <Fact>
    Public Sub CuttingCardOpenedAgainShowsItsGreyQualityName()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO accountmaster (trnasid, acname) VALUES (3,'SHREE PROCESS'), (9,'CUTTING BOOK');" &
                        "INSERT INTO cutting (trnasid, coid, menutype, vhno, cardno, bookid, partyid, dates, design, screen, lotno, greyqual, greyitmid, cut, cutshrt, cut_chrge, cst_basic, mrgin, dhara, box, packing) " &
                        "VALUES (1,1,801,'1','1',9,3,'2026-05-04','D1','SHIRT','L7','GREY 60',11,'2.5','0','0','0','0','0','0','0');" &
                        "INSERT INTO cutting_trans (trnasid, bilid, srno, qty, pcs, cut, fold, seconds, outcut) VALUES ('000000000001.001',1,1,95,38,'2.5','95','0','0');", ScratchDb)
                   Dim f As New GARRETRA.Inventories.xtraCutting(ScratchDb, 1, "20262027", 1, 0)
                   f.xShow(parent, "CUTTING", 9, 801, "CUTTING BOOK")
                   CType(Member(f, "TXT_VHNO"), Control).Text = "1"
                   ' TXT_VHNO set to 1 picks stored card 1. LoadCuttingReport must return True,
                   ' and any dialog it raised would appear in the message.
                   Assert.True(CBool(Invoke(f, "LoadCuttingReport")), String.Join(" | ", captions))
                   Assert.Equal("GREY 60", CType(Member(f, "TXT_GRY_QUAL"), Control).Text)
                   Assert.Empty(captions)
                   f.Close()
               End Sub)
    End Sub
    ''' <summary>A saved card whose save fails (its grey discount box cleared) keeps its master and lines.</summary>
    <Fact>
    Public Sub CuttingCardWhoseSaveFailsKeepsItsSavedMasterAndLines()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO accountmaster (trnasid, acname) VALUES (3,'SHREE PROCESS'), (9,'CUTTING BOOK');" &
                        "INSERT INTO cutting (trnasid, coid, menutype, vhno, cardno, bookid, partyid, dates, design, screen, lotno, greyqual, greyitmid, cut, cutshrt, cut_chrge, cst_basic, mrgin, dhara, box, packing, net_income) " &
                        "VALUES (1,1,801,'1','1',9,3,'2026-05-04','D1','SHIRT','L7','GREY 60',11,'2.5','0','0','0','0','0','0','0',5);" &
                        "INSERT INTO cutting_trans (trnasid, bilid, srno, qty, pcs, cut, fold, seconds, outcut) VALUES ('000000000001.001',1,1,95,38,'2.5','95','0','0');", ScratchDb)
                   Dim f As New GARRETRA.Inventories.xtraCutting(ScratchDb, 1, "20262027", 1, 0)
                   f.xShow(parent, "CUTTING", 9, 801, "CUTTING BOOK")
                   CType(Member(f, "TXT_VHNO"), Control).Text = "1"
                   Assert.True(CBool(Invoke(f, "LoadCuttingReport")), String.Join(" | ", captions))
                   ' Clearing the grey discount box is what makes the save fail. The income box is
                   ' given 5.00, matching the stored net_income of 5.
                   CType(Member(f, "TXT_GRY_DIS"), Control).Text = ""
                   CType(Member(f, "TXT_CST_INCOM_PCS"), Control).Text = "5.00"
                   ' The click handler is invoked directly with no sender; the timer closes any
                   ' message it shows, so the call returns.
                   Invoke(f, "BTN_SAVE_Click", Nothing, EventArgs.Empty)
                   ' One master and one line afterwards show that the failed save neither deleted
                   ' the stored card nor wrote a second copy.
                   Assert.Equal("1 1", Rows("SELECT CONCAT((SELECT COUNT(*) FROM cutting),' ',(SELECT COUNT(*) FROM cutting_trans))").Rows(0)(0).ToString)
                   f.Close()
               End Sub)
    End Sub
    <Fact>
    Public Sub GeneralOutwardSavesItsLinesClearsTheSourceAndIsProcessedIntoASaleBill()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO accountmaster (trnasid, acname) VALUES (3,'RAJU TRADERS'), (9,'OUTWARD A/C');" &
                        "INSERT INTO menumaster (trnasid, menutype, menudesc) VALUES (1, 201, 'SALES');" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill, BillDate, takacleared) VALUES (10,'1',1,7101,3,'IN1','2026-05-01','0');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, SRNO, ITEMCODE, DESC1, PCS, QTY) VALUES (100,10,1,1,5,'SAREE',10,50);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.outwardform(parent, ScratchDb, 1, "20262027", 1, 0, 0)
                   SetMember(f, "MENU_TYPE", 8201)
                   Invoke(f, "SetAddLessGrid")
                   Dim entry As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                   Dim totals As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_ETotals"), C1.Win.C1FlexGrid.C1FlexGrid)
                   Dim names() As String = {"SrNo", "ITEMCODE", "DESC1", "CONPCS", "CONQTY", "AMOUNT", "UID", "PUR_BILL_ID"}
                   entry.Rows.Count = 2 : entry.Cols.Count = names.Length : totals.Cols.Count = names.Length
                   For c As Integer = 0 To names.Length - 1
                       entry.Cols(c).Name = names(c) : totals.Cols(c).Name = names(c)
                   Next
                   Dim values() As Object = {"001", 5, "SAREE", 10, 50, 2500, 100, 10}
                   For c As Integer = 0 To names.Length - 1
                       entry(1, c) = values(c)
                   Next
                   CType(Member(f, "txt_VucherNo"), TextBox).Text = "1"
                   CType(Member(f, "txt_bill"), TextBox).Text = "OUT1"
                   CType(Member(f, "txtmsk_Date"), MaskedTextBox).Text = "04/05/2026"
                   CType(Member(f, "txt_Account"), TextBox).Tag = 3
                   CType(Member(f, "txt_MainAc"), TextBox).Tag = 9

                   ' SaveOutward returns the new bill id, and its line keeps CONPCS 10, equal to
                   ' the inward line's 10 pieces.
                   Dim id As Integer = CInt(Invoke(f, "SaveOutward"))
                   Assert.True(id > 0, String.Join(" | ", captions))
                   Dim saved As DataTable = Rows("SELECT ITEMCODE, CONPCS, PUR_BILL_ID FROM btrans WHERE billtransid=" & id)
                   Assert.Equal(1, saved.Rows.Count)
                   Assert.Equal(10.0, CDbl(saved.Rows(0)("CONPCS")))
                   ' All 10 pieces of the inward voucher went out: it is cleared.
                   Assert.Equal("1", Rows("SELECT takacleared FROM billmaster WHERE TrnasID=10").Rows(0)(0).ToString)

                   ' Processing the outward into a sale bill copies its lines, pointing back at it.
                   Dim create As MethodInfo = GetType(GARRETRA.Inventories.xtraOutProcess).GetMethod("CreateVoucher", BindingFlags.Static Or BindingFlags.NonPublic)
                   Dim sale As Integer
                   Using conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
                       conn.Open()
                       ' CreateVoucher is a private shared method reached by reflection on its own
                       ' open connection. It receives the outward id, 1, menu 201, the sale date
                       ' and 1, and returns the new sale bill id.
                       sale = CInt(create.Invoke(Nothing, New Object() {conn, id, 1, 201, New Date(2026, 5, 5), 1}))
                   End Using
                   ' The sale id is larger than the outward's id. The copied line's PUR_BILL_ID is
                   ' the outward id, not inward bill 10.
                   Assert.True(sale > id)
                   Assert.Equal("201", Rows("SELECT MenuType FROM billmaster WHERE TrnasID=" & sale).Rows(0)(0).ToString)
                   Dim copied As DataTable = Rows("SELECT ITEMCODE, PUR_BILL_ID FROM btrans WHERE billtransid=" & sale)
                   Assert.Equal(1, copied.Rows.Count)
                   Assert.Equal(id, CInt(copied.Rows(0)("PUR_BILL_ID")))
                   Assert.Empty(captions)
               End Sub)
    End Sub
    ''' <summary>
    ''' General outward: an inward line of 50 m taken by two outward lines (20 m and 30 m) is no
    ''' more pending, one taken by 20 m only still is.
    ''' </summary>
    <Fact>
    Public Sub GeneralOutwardCountsEveryOutwardLineAgainstTheInwardLine()
        InYear(Sub(parent, captions)
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, ITEMCODE, QTY, UID) VALUES " &
                        "(100,10,1,5,50,''), (200,20,1,5,50,''), (300,30,1,5,20,'100'), (301,31,1,5,30,'100'), (302,31,1,5,20,'200');", ScratchDb)
                   Dim f As New GARRETRA.Inventories.outwardform(parent, ScratchDb, 1, "20262027", 1, 0, 0)
                   ' False means nothing of bill 10 is pending; True for bill 20 means its
                   ' remaining 30 m still are.
                   Assert.False(CBool(Invoke(f, "GetBalance", 10)))
                   Assert.True(CBool(Invoke(f, "GetBalance", 20)))
                   f.Dispose()
               End Sub)
    End Sub

    ''' <summary>A packing row of 10 pieces sent out 4 and 3 in two outward entries is listed once, with 3 left.</summary>
    <Fact>
    Public Sub GeneralOutwardPackingListShowsWhatTwoOutwardsLeft()
        InYear(Sub(parent, captions)
                   ' Packing row 1 of bill 10 holds 10 pieces and 50 m. Rows 2 and 3, on bills 30
                   ' and 31, point at it with uid 1 and take 4 pieces and 3 pieces.
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO godown (trnasid, godown) VALUES (2,'MAIN');" &
                        "INSERT INTO designmaster (trnasid, design) VALUES (7,'D7');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, COMPANYID, DESIGN_ID, DCD, DESG) VALUES (100,10,1,7,'2','D7');" &
                        "INSERT INTO pcktrans (trnasid, billtransid, pcs, qty, uid) VALUES (1,10,10,50,0), (2,30,4,20,1), (3,31,3,15,1);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.outwardform(parent, ScratchDb, 1, "20262027", 1, 0, 0)
                   Dim list As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flxsubItem"), C1.Win.C1FlexGrid.C1FlexGrid)
                   list.Cols.Count = 2 : list.Cols(1).Name = "PCS"
                   Invoke(f, "LoadSubItemData", 7, 2)
                   Assert.Equal(2, list.Rows.Count)
                   Assert.Equal(3.0, Val(list.GetDataDisplay(1, "PCS")))
                   f.Dispose()
               End Sub)
    End Sub

    ''' <summary>Next from outward voucher 1 goes to voucher 2, though voucher 3 was saved before it.</summary>
    <Fact>
    Public Sub GeneralOutwardNextGoesToTheFollowingVoucherNumber()
        InYear(Sub(parent, captions)
                   ' Record ids and voucher numbers disagree here: id 11 holds voucher 3 and id 12
                   ' holds voucher 2.
                   Exec("INSERT INTO companymaster (trnasid, coname, fromdt, todate) VALUES (1,'ASHA CO','2026-04-01','2027-03-31');" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID) VALUES (10,'1',1,8201,3), (11,'3',1,8201,3), (12,'2',1,8201,3);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.outwardform(parent, ScratchDb, 1, "20262027", 1, 0, 0)
                   SetMember(f, "MENU_TYPE", 8201)
                   CType(Member(f, "txt_VucherNo"), TextBox).Text = "1"
                   ' From voucher 1 the move forward lands on id 12, voucher 2, so the step
                   ' follows voucher numbers rather than the order in which rows were saved.
                   Assert.Equal(12, CInt(Invoke(f, "GetNextVoucherID", True)))
                   Assert.Equal("2", CType(Member(f, "txt_VucherNo"), TextBox).Text)
                   f.Dispose()
               End Sub)
    End Sub
    ''' <summary>A yarn production saved as its window saves it is offered to the carton entry (upd '0').</summary>
    <Fact>
    Public Sub YarnCartonFindsTheSavedYarnProduction()
        InYear(Sub(parent, captions)
                   Using conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
                       conn.Open()
                       ' SaveProductionMaster writes on the given connection and must return True.
                       ' The lister then finds that one production for the arguments 1 and 5.
                       Assert.True(New GARRETRA.Common.DataSaver().SaveProductionMaster(0, New Date(2026, 5, 5), 1, 1, "S1", 20, "M1", 3, 5, 0, 1, 4, conn))
                       ' One production found: the lister hands it over without showing itself.
                       Assert.Equal(1, New GARRETRA.Listers.xtraYarnProdLister(conn).xShow(parent, 1, 5).Rows.Count)
                   End Using
                   Assert.Empty(captions)
               End Sub)
    End Sub
    ''' <summary>Voucher 1 opened and saved as voucher 2 fails on its row key; voucher 2 keeps its row.</summary>
    <Fact>
    Public Sub YarnProductionSaveThatFailsKeepsTheStoredVoucher()
        InYear(Sub(parent, captions)
                   ' Two stored vouchers of the same party and denier: voucher 1 with 20 kg and
                   ' voucher 2 with 30 kg.
                   Exec("INSERT INTO yarnproduction (trnasid, voucher, companyid, partyid, danierid, netwt, machine, chease, edate) VALUES (1, '1', 1, 3, 5, 20, 'M1', '4', '2026-05-05'), (2, '2', 1, 3, 5, 30, 'M1', '4', '2026-05-05');", ScratchDb)
                   Dim f As New GARRETRA.Inventories.xtraProduction(ScratchDb)
                   f.xShow(parent, 1, 1)
                   Dim voucher As Control = CType(Member(f, "TXT_VOUCHER"), Control)
                   voucher.Text = "1" : Invoke(f, "LoadVoucher")
                   ' Voucher 1 is loaded and then saved under the number 2, which row 2 already
                   ' holds; the timer closes whatever message the save shows.
                   voucher.Text = "2" : Invoke(f, "BTN_SAVE_Click", Nothing, EventArgs.Empty)
                   ' Exactly one row with voucher '2' afterwards shows that the stored voucher was
                   ' neither removed nor duplicated.
                   Assert.Equal(1, Rows("SELECT trnasid FROM yarnproduction WHERE voucher='2'").Rows.Count)
                   f.Dispose()
               End Sub)
    End Sub
    <Fact>
    Public Sub CartonOfAYarnProductionIsSavedAndUsesUpTheProduction()
        InYear(Sub(parent, captions)
                   ' Production 7 holds 20 kg with upd '0', the state in which it is offered to
                   ' the carton entry.
                   Exec("INSERT INTO yarnproduction (trnasid, voucher, netwt, upd) VALUES (7, 1, 20, '0');", ScratchDb)
                   Dim f As New GARRETRA.Inventories.cartonForm(ScratchDb)
                   Dim denier As ComboBox = CType(Member(f, "cmb_Denier"), ComboBox)
                   denier.Text = "75D" : denier.Tag = 5
                   CType(Member(f, "cmb_boxNo"), ComboBox).Text = "c1"
                   Dim colour As ComboBox = CType(Member(f, "cmb_Colour"), ComboBox)
                   ' Combo boxes carry their ids in Tag. The colour Tag -1 goes with a name not
                   ' yet in the colour master, and the save adds it, as checked below.
                   colour.Text = "Red" : colour.Tag = -1
                   CType(Member(f, "txt_colorno"), TextBox).Text = "r1"
                   CType(Member(f, "TXT_ACCOUNT"), Control).Text = "RAJU YARNS" : CType(Member(f, "TXT_ACCOUNT"), Control).Tag = 3
                   CType(Member(f, "NumEditNetKgs"), Control).Text = "20"
                   ' Production voucher 1 is linked through Tag 7, the trnasid of the production
                   ' row.
                   CType(Member(f, "TXT_PRO_VHNO"), Control).Text = "1" : CType(Member(f, "TXT_PRO_VHNO"), Control).Tag = 7
                   CType(Member(f, "txtmsk_chDate"), MaskedTextBox).Text = "05/05/2026"

                   Dim id As Integer = CInt(Invoke(f, "SaveDenierMaster"))
                   Assert.True(id > 0, String.Join(" | ", captions))
                   Dim carton As DataTable = Rows("SELECT BoxNo, NetWt, prodid, colorid FROM productionmst WHERE TrnasID=" & id)
                   ' Box number c1 and colour Red are stored upper-cased.
                   Assert.Equal("C1", carton.Rows(0)("BoxNo").ToString)
                   Assert.Equal(20.0, CDbl(carton.Rows(0)("NetWt")))
                   ' The new colour went into the colour master and the carton points at it.
                   Assert.Equal("RED", Rows("SELECT color FROM colormst WHERE TrnasID=" & CInt(carton.Rows(0)("colorid"))).Rows(0)(0).ToString)
                   ' The carton takes all 20 kg of production 7: it is marked fully packed.
                   Invoke(f, "ClearProduction", id)
                   Assert.Equal("1", Rows("SELECT upd FROM yarnproduction WHERE trnasid=7").Rows(0)(0).ToString)
                   Assert.Empty(captions)
               End Sub)
    End Sub
End Class
