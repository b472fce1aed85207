' Creates a throwaway year database for the inventory entry windows, drives those windows as a
' user would, and checks the rows that their save paths write. Each test runs inside
' EntriesYear.InYear. InYear sets the thread culture, starts a timer that records and closes any
' modal box, creates the database, and optionally loads the default rows. It then adds the company
' row, runs the test body and tears everything down. A test body seeds master rows, opens a window
' and fills its grid cells, then calls the window's own handlers by name through the MiscDb
' helpers. It reads the saved tables back with Value and Values.
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' A scratch year database of company 1 (2026-2027, table.sql and, when asked, the default rows of
''' tabledata.sql) for the entry windows' tests, run in the program's en-GB culture; the text of
''' every modal box shown meanwhile is kept (and the box closed). Needs MariaDB on 127.0.0.1:3310.
''' </summary>
Friend Module EntriesYear

    ''' <summary>
    ''' Passed to every window constructor as the working year and also written into the company
    ''' row, so the windows and the company row agree on the year the entries belong to.
    ''' </summary>
    Friend Const Year As String = "2026-2027"

    ''' <summary>Modal windows of these types are answered with the result given instead of closed.</summary>
    Friend ReadOnly Answers As New Dictionary(Of Type, DialogResult)

    ''' <summary>
    ''' Gives the current date as day, month and four-digit year separated by slashes. It is
    ''' formatted with the invariant culture, so the separator stays a slash whatever culture the
    ''' thread is in. The masked date boxes are filled with this text.
    ''' </summary>
    Friend Function Today() As String
        Return Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Runs check against a fresh year database named db, and the order of setup matters. The
    ''' culture is set first so windows parse and format as en-GB. The closer timer comes next so
    ''' boxes raised during setup or the body are caught. Then come the schema, the optional default
    ''' rows and the company row. The list passed to check gets one line per box closed.
    ''' </summary>
    Friend Sub InYear(ByVal db As String, ByVal defaults As Boolean, ByVal check As Action(Of List(Of String)))
        ' Kept so the Finally can restore the caller's culture.
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Dim shown As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread's message loop, and a modal box runs its
        ' own loop, so the tick still fires while a box is blocking the window's code. The 200 ms
        ' interval keeps the wait for each box short.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    ' Copied to a list first, because closing a form changes
                                    ' Application.OpenForms while it is being enumerated.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal AndAlso Answers.ContainsKey(f.GetType) Then
                                            ' Setting DialogResult on a modal form ends its modal
                                            ' loop, so the box returns the mapped result to the
                                            ' code that showed it instead of being dismissed.
                                            f.DialogResult = Answers(f.GetType)
                                        ElseIf f.Modal Then
                                            ' Any other modal box is recorded as its caption, the
                                            ' text of its top-level controls and the values of its
                                            ' type's non-public string fields. This way message
                                            ' text held in fields rather than controls still
                                            ' reaches the assertion message.
                                            shown.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " &
                                                      String.Join(" ", f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f)))))
                                            ' Closing the box lets the blocked ShowDialog return,
                                            ' so the window's code carries on instead of waiting.
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        MiscDb.NewYearDatabase(db)
        Try
            If defaults Then
                ' Pipes the default rows file into the mysql command-line client against the new
                ' database. Standard input is redirected so the file text can be written straight
                ' to the client.
                Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot --default-character-set=utf8mb4 " & db) With {.UseShellExecute = False, .RedirectStandardInput = True}
                Using p As Process = Process.Start(psi)
                    p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("tabledata.sql")))
                    ' Closing standard input ends the client's input so it can finish. WaitForExit
                    ' then holds the body back until every default row is loaded.
                    p.StandardInput.Close()
                    p.WaitForExit()
                End Using
            End If
            ' Adds the company row with id 1, this year and two decimals, which every window here
            ' is opened for. It is inserted after the defaults and is present whether or not
            ' defaults were loaded.
            MiscDb.Exec(db, "INSERT INTO companymaster (trnasid, coname, coayear, decimals, fromdt, todate) VALUES (1,'ENTRY TRADERS','" & Year & "','2','2026-04-01','2027-03-31');")
            check(shown)
        Finally
            ' Teardown runs even when the body's assertions throw. The timer is stopped, the
            ' answers cleared, the culture restored and the database dropped, so the next test can
            ' create a database of the same name.
            closer.Dispose()
            Answers.Clear()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' IF EXISTS keeps the drop from failing if the database is already gone.
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    ''' <summary>
    ''' Finds a file in the project's src/Database folder by walking up from the test binaries'
    ''' folder and checking each ancestor in turn, so it works at any build output depth. Reaching
    ''' the root without a match throws FileNotFoundException naming the file.
    ''' </summary>
    Friend Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text, or an empty string when the query returns
    ''' no rows. A NULL cell also becomes an empty string through Convert.ToString.
    ''' </summary>
    Friend Function Value(ByVal db As String, ByVal sql As String) As String
        Dim t As DataTable = MiscDb.Rows(db, sql)
        Return If(t.Rows.Count = 0, "", Convert.ToString(t.Rows(0)(0)))
    End Function

    ''' <summary>
    ''' Returns the first column of every row as text, in the query's order. Each query must
    ''' therefore put everything it compares into one column, as the CONCAT queries below do.
    ''' </summary>
    Friend Function Values(ByVal db As String, ByVal sql As String) As String()
        Return MiscDb.Rows(db, sql).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(0))).ToArray()
    End Function

    ''' <summary>
    ''' Fetches a window's grid member by name and casts it. A member of another type makes the cast
    ''' throw.
    ''' </summary>
    Friend Function Grid(ByVal o As Object, ByVal name As String) As C1FlexGrid
        Return CType(MiscDb.Member(o, name), C1FlexGrid)
    End Function

    ''' <summary>
    ''' Replays a finished cell edit. The grid's current cell is moved to the edited cell first, so
    ''' a handler that reads g.Row and g.Col sees the same cell as its RowColEventArgs. Then the
    ''' named handler is invoked with the grid as sender.
    ''' </summary>
    Friend Sub AfterEdit(ByVal frm As Object, ByVal g As C1FlexGrid, ByVal row As Integer, ByVal col As String, Optional ByVal handler As String = "flx_Entry_AfterEdit")
        g.Row = row : g.Col = g.Cols(col).Index
        MiscDb.Run(frm, handler, g, New RowColEventArgs(row, g.Cols(col).Index))
    End Sub

End Module

''' <summary>
''' Inventory entries typed as a user would and saved through the windows' own buttons: the
''' taka-wise sale challan (071), the taka inward (071), the PP fabric production (070), the job
''' work inward (037) and the design inward (033).
''' </summary>
Public Class InventoryEntriesTests

    ''' <summary>
    ''' Every test in the class uses this one database name, and InYear drops the database at the
    ''' end of each test. The tests must therefore not run at the same time as each other.
    ''' </summary>
    Private Const Db As String = "entries_inventory_test"

    ''' <summary>
    ''' A taka-wise challan menu (taka_wise 1 on the challan pad): the two lines typed are numbered as
    ''' takas 1 and 2 and saved as the challan's takas.
    ''' </summary>
    <Fact>
    Public Sub TakaChallan_SavesEachLineAsATakaOfTheChallan()
        ' The menu row sets taka_wise to 1, and the taka column asserted below depends on it. Each
        ' item gets a btrans row with pqty 100, so both items have stock for the two lines sold.
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,trans_type,actrnasid,templateid,taka_wise) VALUES (40,'TAKA CHALLAN',2202,'I','Sale Challan','OUTWARD',3,3,'1');" &
                                         "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (13,'MUMBAI CLOTH HOUSE','MC1',1,'sale');" &
                                         "INSERT INTO itemmaster (trnasid, itemname, per) VALUES (11,'SILK','MTRS'),(12,'COTTON','MTRS');" &
                                         "INSERT INTO btrans (trnasid, billtransid, itemcode, companyid, pqty, sqty) VALUES ('1.001',1,11,1,100,0),('1.002',1,12,1,100,0);")
                             ' The wrapper is opened with ShowMeNow, and the sale challan form it
                             ' exposes as Challan is the one that is filled, saved and closed.
                             Dim taka As New GARRETRA.Inventories.frmTkaChalan(Nothing, Db, 1, Year, 2, 3)
                             taka.ShowMeNow("TAKA CHALLAN", 3, 2202, "SALES", 1, 0)
                             Dim frm As salechallan.SaleChallanForm = taka.Challan
                             Try
                                 CType(MiscDb.Member(frm, "txtmsk_Date"), MaskedTextBox).Text = Today()
                                 ' Only the first letter is typed, and MUMBAI CLOTH HOUSE is the
                                 ' only party seeded here whose name starts with M.
                                 CType(MiscDb.Member(frm, "txt_Account"), TextBox).Text = "M"
                                 Dim g As C1FlexGrid = Grid(frm, "flx_Entry")
                                 ' A visible taka column shows that the taka-wise menu took effect
                                 ' on the pad.
                                 Assert.True(g.Cols("TAKA").Visible)
                                 ' Each line gets the item id as well as the description. The
                                 ' DESC1 and QTY edits are then replayed, the same two handler
                                 ' calls a user's edits would raise.
                                 g(1, "itemcode") = 11 : g(1, "DESC1") = "SILK" : g(1, "PCS") = 1 : g(1, "QTY") = 40 : g(1, "RATE") = 25
                                 AfterEdit(frm, g, 1, "DESC1")
                                 AfterEdit(frm, g, 1, "QTY")
                                 ' Rows.Count includes the fixed header row, so fewer than three
                                 ' rows means the second data line does not exist yet and is
                                 ' added. If the handlers already added it, it is reused.
                                 If g.Rows.Count < 3 Then g.Rows.Add()
                                 g(2, "itemcode") = 12 : g(2, "DESC1") = "COTTON" : g(2, "PCS") = 1 : g(2, "QTY") = 60 : g(2, "RATE") = 10
                                 AfterEdit(frm, g, 2, "DESC1")
                                 AfterEdit(frm, g, 2, "QTY")
                                 ' Saving goes through the Ctrl+S key handler a user would press,
                                 ' not through a button.
                                 MiscDb.Run(frm, "SaleChallanForm_KeyDown", frm, New KeyEventArgs(Keys.Control Or Keys.S))
                                 ' No box may appear during the entry or the save, and any
                                 ' recorded texts become the failure message.
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 ' Lines are numbered in grid order, so SILK becomes taka 1 and
                                 ' COTTON taka 2, each with its typed quantity of 40 and 60.
                                 Assert.Equal({"1|SILK|40", "2|COTTON|60"}, Values(Db, "SELECT CONCAT(taka,'|',desc1,'|',ROUND(qty)) FROM ctrans ORDER BY srno"))
                                 ' Only one bill of menu type 2202 exists, so the first row
                                 ' returned is this challan.
                                 Dim bill As String = Value(Db, "SELECT trnasid FROM billmaster WHERE menutype=2202")
                                 ' Each taka is stored against the challan with trtype GOUT, and
                                 ' its serial and taka number follow the line order. For example,
                                 ' the second row is serial 2, taka 2, item 12, quantity 60.
                                 Assert.Equal({"GOUT|1|1|11|40", "GOUT|2|2|12|60"},
                                              Values(Db, "SELECT CONCAT(trtype,'|',ROUND(bsrno),'|',ROUND(takano),'|',itemcode,'|',ROUND(qty)) FROM takas WHERE billid='" & bill & "' ORDER BY bsrno"))
                                 ' The Taka Register (pending, its default) lists the challan's two takas.
                                 Using reg As New GARRETRA.Printing.xtraTakaReg(Db)
                                     ' The register's company, report path and an empty report
                                     ' file name are written into its fields before SetCtrls
                                     ' builds its controls.
                                     ReportYearDb.SetField(reg, "_COMPANYID", 1)
                                     ReportYearDb.SetField(reg, "_REPX_PATH", IO.Path.GetTempPath())
                                     ReportYearDb.SetField(reg, "_REPX_FILE", "")
                                     ReportYearDb.Run(reg, "SetCtrls")
                                     ' The date range spans the whole year and company 1 is
                                     ' checked, so the register's filter includes the challan.
                                     CType(ReportYearDb.Member(reg, "TXT_FRM_DT"), Control).Text = "01/04/2026"
                                     CType(ReportYearDb.Member(reg, "TXT_TO_DT"), Control).Text = "31/03/2027"
                                     CType(ReportYearDb.Member(reg, "CKD_CMB_COMP"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                                     ' Each register row is rendered as taka number, item and
                                     ' balance quantity. Nothing has been received against these
                                     ' takas, so the balance equals the quantity sent, for example
                                     ' 40 for SILK.
                                     Assert.Equal({"1|SILK|40", "2|COTTON|60"}, reg.GetTakaRegister(False).Rows.Cast(Of DataRow).Select(Function(r) r("TAKA_NO").ToString & "|" & r("ITEM").ToString & "|" & CDbl(r("BAL_QTY"))).ToArray())
                                 End Using
                             Finally
                                 ' The challan form is closed and disposed even when an assertion
                                 ' fails.
                                 frm.Close() : frm.Dispose()
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Taka inward of a design-wise menu: the bill and its two lines are saved with
    ''' the LR date the misc grid holds as text (the bill date).
    ''' </summary>
    <Fact>
    Public Sub TakaInward_SavesTheBillWithItsLinesAndLRDate()
        ' Pad 9 is defined row by row as ten columns in colorder, each with its btrans field,
        ' type, decimals and flags. AMOUNT is the only non-editable column, and it carries the
        ' formula QTY;*;RATE.
        InYear(Db, True, Sub(shown)
                             ' The taka inward pad 9: lot, quality, pieces, quantity, the consumed pieces and quantity, rate, amount and short.
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (12,'SHREE DYEING MILL','SD1',1,'purc');" &
                                         "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'SILK'),(2,'COTTON');" &
                                         "INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net, rep_party_ac) VALUES (9,'0','0','0');" &
                                         "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                                         " (91,9,'1','lot','LOTNO','varchar','0','1','0','','1','60',60,'0'), (92,9,'2','quality','DESC1','varchar','0','1','0','','1','150',150,'0')," &
                                         " (93,9,'3','pcs','PCS','int','0','1','1','','1','60',60,'0'), (94,9,'4','qty','QTY','double','2','1','1','','1','80',80,'0')," &
                                         " (95,9,'5','con.pcs','CONPCS','int','0','1','1','','1','60',60,'0'), (96,9,'6','con.qty','CONQTY','double','2','1','1','','1','80',80,'0')," &
                                         " (97,9,'7','rate','RATE','double','2','1','0','','1','80',80,'0'), (98,9,'8','amount','AMOUNT','double','2','0','1','QTY;*;RATE','1','90',90,'0')," &
                                         " (99,9,'9','short','SHORT','double','2','1','1','','1','60',60,'0'), (100,9,'10','short %','SHRT_PER','double','2','1','0','','1','60',60,'0');")
                             ' The last constructor argument is 9, the same number as the pad
                             ' inserted above.
                             Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, Db, 1, Year, 1, 9)
                             Try
                                 f.ShowMeNow("TAKA INWARD", 2, 7102, "PURCHASE", 0, 0)
                                 ' The party's name goes in the text and its id 12 in the Tag, and
                                 ' both are set.
                                 CType(MiscDb.Member(f, "txt_Account"), TextBox).Text = "SHREE DYEING MILL"
                                 CType(MiscDb.Member(f, "txt_Account"), TextBox).Tag = 12
                                 CType(MiscDb.Member(f, "txt_Bill"), TextBox).Text = "TI-1"
                                 Dim g As C1FlexGrid = Grid(f, "flx_Entry")
                                 ' This first line fills the grid's existing row. Under the pad
                                 ' formula, 50 × 10 gives an amount of 500.
                                 g(1, "ItemCode") = 1 : g(1, "DESC1") = "SILK" : g(1, "PCS") = 2 : g(1, "QTY") = 50 : g(1, "CONPCS") = 2 : g(1, "CONQTY") = 50 : g(1, "RATE") = 10
                                 ' A new row takes the next taka number, as the window adds it.
                                 g.Rows.Add() : g(2, "TAKA") = 2
                                 ' The second line gives 30 × 20 = 600, so the bill's net is built
                                 ' from 500 + 600.
                                 g(2, "ItemCode") = 2 : g(2, "DESC1") = "COTTON" : g(2, "PCS") = 1 : g(2, "QTY") = 30 : g(2, "CONPCS") = 1 : g(2, "CONQTY") = 30 : g(2, "RATE") = 20
                                 ' Formula and totals are evaluated for each row before the net
                                 ' amount is worked out, because the net is built from the row
                                 ' amounts.
                                 MiscDb.Run(f, "EvaluatateFormulaAndTotals", 1, g)
                                 MiscDb.Run(f, "EvaluatateFormulaAndTotals", 2, g)
                                 MiscDb.Run(f, "CalculateNETAmount", False)
                                 ' The bill is saved through the button's click, the same path a
                                 ' user takes.
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 ' The saved LR date equals today, the date the window holds. It
                                 ' is read back in year-month-day form so the comparison does not
                                 ' depend on the thread's culture.
                                 Assert.Equal("TI-1|" & Date.Today.ToString("yyyy-MM-dd"), Value(Db, "SELECT CONCAT(bill,'|',DATE_FORMAT(lrdate,'%Y-%m-%d')) FROM billmaster WHERE menutype=7102"))
                                 ' Both lines are saved, and trnasid ordering returns them in grid
                                 ' order.
                                 Assert.Equal({"SILK|50", "COTTON|30"}, Values(Db, "SELECT CONCAT(desc1,'|',ROUND(qty)) FROM btrans ORDER BY trnasid"))
                             Finally
                                 f.Close() : f.Dispose()
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' PP fabric production: a produced line and its consumption line are saved under the ids the
    ''' window makes ("00001.1.001" and "00001.2.001"), the consumption pointing at the production.
    ''' </summary>
    <Fact>
    Public Sub PPFabricProduction_SavesTheProductionAndItsConsumptionLines()
        ' No default rows are loaded; the production window here needs only a location account and
        ' two items.
        InYear(Db, False, Sub(shown)
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (10,'GODOWN ONE','G1',1,'LOCA');" &
                                          "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'PP FABRIC'),(2,'PP GRANULES');")
                              Dim f As New GARRETRA.Inventories.ppfab_production(Db)
                              Try
                                  f.xShow(Nothing, 1, 900)
                                  ' Searches the whole control tree and returns the first control
                                  ' with that name. A missing name throws, which fails the test at
                                  ' that control.
                                  Dim find = Function(n As String) f.Controls.Find(n, True)(0)
                                  ' Both look-ups are set to location 10. The controls are typed
                                  ' as Object, so EditValue and PerformClick are resolved
                                  ' late-bound.
                                  CType(find("SearchLukup_Prod"), Object).EditValue = 10
                                  CType(find("SearchLukup_Consum"), Object).EditValue = 10
                                  Dim pro As C1FlexGrid = CType(find("FlxProduction"), C1FlexGrid)
                                  Dim con As C1FlexGrid = CType(find("FlxConsumption"), C1FlexGrid)
                                  Dim cols As Object = MiscDb.Member(f, "pro_col")
                                  ' Reads a column index from the field of that name on the
                                  ' pro_col object. The same indexes are also used for the
                                  ' consumption grid, so the test relies on both grids sharing
                                  ' that layout.
                                  Dim c = Function(n As String) CInt(cols.GetType.GetField(n, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(cols))
                                  ' The production line is 100 kg, 10 units at rate 5.
                                  pro(1, c("item")) = "PP FABRIC" : pro(1, c("item_id")) = 1 : pro(1, c("per")) = "KGS" : pro(1, c("kg")) = 100 : pro(1, c("qty")) = 10 : pro(1, c("rate")) = 5
                                  ' The current row is set to the edited line before its totals
                                  ' are worked out.
                                  pro.Row = 1
                                  MiscDb.Run(f, "CalculateTotals", 1, pro)
                                  ' The consumption line is 104 kg of granules against the 100 kg
                                  ' produced, 4 units at rate 2.
                                  con(1, c("item")) = "PP GRANULES" : con(1, c("item_id")) = 2 : con(1, c("per")) = "KGS" : con(1, c("kg")) = 104 : con(1, c("qty")) = 4 : con(1, c("rate")) = 2
                                  MiscDb.Run(f, "CalculateTotals", 1, con)
                                  ' The consumption rows are staged with SaveConsumptionTempData
                                  ' before the save button runs.
                                  MiscDb.Run(f, "SaveConsumptionTempData")
                                  CType(find("BtnSave"), Object).PerformClick()
                                  Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                  ' Production is etype 1 and consumption etype 2, each with
                                  ' serial .001 under voucher 00001, and the consumption's
                                  ' parent_trnasid names the production id. CONCAT gives NULL if
                                  ' any argument is NULL, so the production row's trailing empty
                                  ' field means its parent_trnasid is saved as an empty string.
                                  Assert.Equal({"00001.1.001|1|1|100|", "00001.2.001|2|2|104|00001.1.001"},
                                               Values(Db, "SELECT CONCAT(trnasid,'|',etype,'|',item_id,'|',ROUND(pkg+skg),'|',parent_trnasid) FROM ppfab_pro_trans ORDER BY trnasid"))
                              Finally
                                  f.Close() : f.Dispose()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' Job work inward against a job card sent out with two lines (SILK and COTTON): choosing the
    ''' card lot-wise brings both lines, and the inward saves both.
    ''' </summary>
    <Fact>
    Public Sub JobWorkInward_LotWise_TakesAndSavesEveryLineOfTheJobCard()
        ' Account 2 is the main account on the outward and the reference account of the inward.
        ' Account 3 is the job worker on both.
        InYear(Db, False, Sub(shown)
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid) VALUES (2,'SALES A/C','S1',1),(3,'RAM JOB WORKS','R1',1);")
                              ' Job card JC-1 is saved on the outward first, so the inward has
                              ' lines to take. Menu type 120 is written straight into the window's
                              ' field.
                              Using outf As New jobworkouts.jobworkoutfrm(Nothing, Db, 1, Year, 1, 0)
                                  MiscDb.SetField(outf, "_mnyType", 120)
                                  CType(MiscDb.Member(outf, "txt_MainAc"), Control).Tag = 2
                                  CType(MiscDb.Member(outf, "txt_Account"), Control).Tag = 3
                                  CType(MiscDb.Member(outf, "txt_job"), Control).Text = "JC-1"
                                  CType(MiscDb.Member(outf, "txt_VucherNo"), Control).Text = "1"
                                  CType(MiscDb.Member(outf, "txt_Bill"), Control).Text = "1"
                                  CType(MiscDb.Member(outf, "txtmsk_Date"), Control).Text = Today()
                                  Dim g As C1FlexGrid = Grid(outf, "flx_Entry")
                                  ' Rows.Add returns the new row, whose Index is the grid row to
                                  ' fill. The two lines are SILK, 10 pieces at 25, and COTTON, 6
                                  ' pieces at 10.
                                  Dim r As Integer = g.Rows.Add().Index
                                  g(r, "desc1") = "SILK" : g(r, "ITEMCODE") = 11 : g(r, "pcs") = 10 : g(r, "RATE") = 25
                                  r = g.Rows.Add().Index
                                  g(r, "desc1") = "COTTON" : g(r, "ITEMCODE") = 12 : g(r, "pcs") = 6 : g(r, "RATE") = 10
                                  ' A positive id returned by SaveBill shows the bill was saved.
                                  Assert.True(CInt(MiscDb.Run(outf, "SaveBill")) > 0)
                              End Using
                              Using inf As New jobworkins.jobworkinfrm(Nothing, Db, 1, Year, 1, 0)
                                  ' The inward uses menu type 121, and it is lot-wise because
                                  ' TAKAWISE_ENTRY is False.
                                  MiscDb.SetField(inf, "_mnyType", 121)
                                  MiscDb.SetField(inf, "REFERENCE_ACCOUNT_ID", 2)
                                  MiscDb.SetField(inf, "TAKAWISE_ENTRY", False)
                                  CType(MiscDb.Member(inf, "txt_Account"), Control).Tag = 3
                                  CType(MiscDb.Member(inf, "txt_VucherNo"), Control).Text = "1"
                                  CType(MiscDb.Member(inf, "txt_Bill"), Control).Text = "IN-1"
                                  CType(MiscDb.Member(inf, "txtmsk_Date"), Control).Text = Today()
                                  ' ShowLots runs before GetTAKAs, which is given 1, the job card
                                  ' JC-1 and True.
                                  MiscDb.Run(inf, "ShowLots")
                                  MiscDb.Run(inf, "GetTAKAs", 1, "JC-1", True)
                                  Dim g As C1FlexGrid = Grid(inf, "flx_Entry")
                                  ' Row 0 is the header, so rows 1 to Count−1 are the data lines.
                                  ' Both card lines must be there, in order.
                                  Assert.Equal({"SILK", "COTTON"}, Enumerable.Range(1, g.Rows.Count - 1).Select(Function(i) g.GetDataDisplay(i, "desc1")).ToArray())
                                  Assert.True(CInt(MiscDb.Run(inf, "SaveBill")) > 0)
                              End Using
                              ' Checked after both windows are disposed, so a box raised while
                              ' they close is counted too.
                              Assert.True(shown.Count = 0, String.Join(" | ", shown))
                              ' Each inward line's conpcs carries the outward pieces, 10 and 6, in
                              ' serial order.
                              Assert.Equal({"SILK|10", "COTTON|6"}, Values(Db, "SELECT CONCAT(desc1,'|',ROUND(conpcs)) FROM btrans WHERE menu_type=121 ORDER BY srno"))
                          End Sub)
    End Sub

    ''' <summary>
    ''' Job work inward lot-wise of the whole job card: its line points at the outward bill, which
    ''' is then marked cleared.
    ''' </summary>
    <Fact>
    Public Sub JobWorkInward_LotWise_LinksTheOutwardBillAndClearsTheJobCard()
        InYear(Db, False, Sub(shown)
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid) VALUES (2,'SALES A/C','S1',1),(3,'RAM JOB WORKS','R1',1);")
                              ' Holds the outward bill id for the join below.
                              Dim outId As Integer
                              Using outf As New jobworkouts.jobworkoutfrm(Nothing, Db, 1, Year, 1, 0)
                                  MiscDb.SetField(outf, "_mnyType", 120)
                                  CType(MiscDb.Member(outf, "txt_MainAc"), Control).Tag = 2
                                  CType(MiscDb.Member(outf, "txt_Account"), Control).Tag = 3
                                  CType(MiscDb.Member(outf, "txt_job"), Control).Text = "JC-1"
                                  CType(MiscDb.Member(outf, "txt_VucherNo"), Control).Text = "1"
                                  CType(MiscDb.Member(outf, "txt_Bill"), Control).Text = "1"
                                  CType(MiscDb.Member(outf, "txtmsk_Date"), Control).Text = Today()
                                  Dim g As C1FlexGrid = Grid(outf, "flx_Entry")
                                  Dim r As Integer = g.Rows.Add().Index
                                  g(r, "desc1") = "SILK" : g(r, "ITEMCODE") = 11 : g(r, "pcs") = 10 : g(r, "RATE") = 25
                                  ' The returned id is kept to check both the inward line's link
                                  ' and the cleared flag.
                                  outId = CInt(MiscDb.Run(outf, "SaveBill"))
                              End Using
                              Using inf As New jobworkins.jobworkinfrm(Nothing, Db, 1, Year, 1, 0)
                                  MiscDb.SetField(inf, "_mnyType", 121)
                                  MiscDb.SetField(inf, "REFERENCE_ACCOUNT_ID", 2)
                                  MiscDb.SetField(inf, "TAKAWISE_ENTRY", False)
                                  CType(MiscDb.Member(inf, "txt_Account"), Control).Tag = 3
                                  CType(MiscDb.Member(inf, "txt_VucherNo"), Control).Text = "1"
                                  CType(MiscDb.Member(inf, "txt_Bill"), Control).Text = "IN-1"
                                  CType(MiscDb.Member(inf, "txtmsk_Date"), Control).Text = Today()
                                  MiscDb.Run(inf, "ShowLots")
                                  MiscDb.Run(inf, "GetTAKAs", 1, "JC-1", True)
                                  Assert.True(CInt(MiscDb.Run(inf, "SaveBill")) > 0)
                              End Using
                              Assert.True(shown.Count = 0, String.Join(" | ", shown))
                              ' The join fixes billmaster to the outward bill, so one result row
                              ' means one inward line. That line must point at outId, and the
                              ' outward's takacleared must be 1; for outward id 57 the result is
                              ' "57|1".
                              Assert.Equal({outId & "|1"}, Values(Db, "SELECT CONCAT(b.out_bill_id,'|',m.takacleared) FROM btrans b JOIN billmaster m ON (m.trnasid=" & outId & ") WHERE b.menu_type=121"))
                          End Sub)
    End Sub

    ''' <summary>Design inward of COTTON SAREE: D101 5 pcs and D102 3 pcs are both saved.</summary>
    <Fact>
    Public Sub DesignInward_SavesEveryDesignLine()
        ' Only the product is seeded. The design rows the query joins to come from the codes
        ' typed, through the save.
        InYear(Db, False, Sub(shown)
                              MiscDb.Exec(Db, "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'COTTON SAREE');")
                              ' The window is shown with a throwaway parent form that Using
                              ' disposes at the end.
                              Using parent As New Form
                                  Dim f As New Design.XtraDesignInward(Db)
                                  f.XShow(parent, 1)
                                  ' The only product, COTTON SAREE, is chosen as the window opens.
                                  Assert.Equal("COTTON SAREE", f.Controls.Find("CmbProduct", True)(0).Text)
                                  Dim g As C1FlexGrid = CType(f.Controls.Find("FlxEntry", True)(0), C1FlexGrid)
                                  ' Column 1 holds the design code and column 3 the pieces.
                                  g(1, 1) = "D101" : g(1, 3) = 5
                                  g(2, 1) = "D102" : g(2, 3) = 3
                                  ' Only the last edit is replayed, and the current cell is moved
                                  ' to it so the handler sees the same cell as its arguments.
                                  g.Row = 2 : g.Col = 3
                                  MiscDb.Run(f, "FlxEntry_AfterEdit", g, New RowColEventArgs(2, 3))
                                  CType(f.Controls.Find("BtnSave", True)(0), Object).PerformClick()
                                  ' Each design line is stored in btransub with its pieces in
                                  ' ppcs, linked to designmaster through desgid, in grid order.
                                  Assert.Equal({"D101|5", "D102|3"}, Values(Db, "SELECT CONCAT(d.design,'|',ROUND(t.ppcs)) FROM btransub t JOIN designmaster d ON (d.trnasid=t.desgid) ORDER BY t.srno"))
                                  ' All is also true for an empty list, so the save may show no
                                  ' box at all or only boxes carrying its success message.
                                  Assert.True(shown.All(Function(s) s.Contains("saved successfully")), String.Join(" | ", shown))
                                  f.Close()
                              End Using
                          End Sub)
    End Sub

    ''' <summary>After a design inward is saved, the next voucher lists the product's designs, open for entry.</summary>
    <Fact>
    Public Sub DesignInward_AfterASave_TheNextVoucherListsTheProductsDesigns()
        InYear(Db, False, Sub(shown)
                              MiscDb.Exec(Db, "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'COTTON SAREE');")
                              Using parent As New Form
                                  Dim f As New Design.XtraDesignInward(Db)
                                  f.XShow(parent, 1)
                                  Dim g As C1FlexGrid = CType(f.Controls.Find("FlxEntry", True)(0), C1FlexGrid)
                                  g(1, 1) = "D101" : g(1, 3) = 5
                                  ' One line only, followed by the save.
                                  MiscDb.Run(f, "FlxEntry_AfterEdit", g, New RowColEventArgs(1, 3))
                                  CType(f.Controls.Find("BtnSave", True)(0), Object).PerformClick()
                                  ' After the save, the grid is open for the next voucher and
                                  ' already lists D101, the design just saved for the product.
                                  Assert.True(g.Enabled)
                                  Assert.Equal("D101", g.GetDataDisplay(1, 1))
                                  f.Close()
                              End Using
                          End Sub)
    End Sub

    ''' <summary>
    ''' Taka inward on the challan pad a new menu is given (no lot column): the pad gets the lot
    ''' column the entry reads, so the save shows no box, keeps the line's lot and brings the lot's
    ''' received figures onto the mill's outward challan.
    ''' </summary>
    <Fact>
    Public Sub TakaInward_OnTheChallanPad_SavesWithItsLotAndNoBox()
        ' The default rows are loaded and the window is given pad 3 from them. The seeded bills
        ' send lot L-101 out on bill 20 (100) and bring 95 of it back on bill 21.
        InYear(Db, True, Sub(shown)
                             ' Mill 12 got lot L-101 on outward challan 20 (100 m) and sent back 95 m of it on inward 21.
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (12,'SHREE DYEING MILL','SD1',1,'purc');" &
                                         "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'GREY CLOTH 60');" &
                                         "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, bill, billdate) VALUES (20,1,1,3201,12,'MO-1','2026-05-01'),(21,1,1,4101,12,'MI-1','2026-05-10');" &
                                         "INSERT INTO btrans (trnasid, billtransid, itemcode, companyid, lotno, pcs, qty) VALUES ('20.001',20,1,1,'L-101',2,100),('21.001',21,1,1,'L-101',2,95);")
                             ' The last constructor argument is 3 here, not a pad defined in the
                             ' test.
                             Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, Db, 1, Year, 1, 3)
                             Try
                                 f.ShowMeNow("TAKA INWARD", 3, 2202, "SALES A/C", 1, 0)
                                 CType(MiscDb.Member(f, "txt_Account"), TextBox).Text = "SHREE DYEING MILL"
                                 CType(MiscDb.Member(f, "txt_Account"), TextBox).Tag = 12
                                 CType(MiscDb.Member(f, "txt_Bill"), TextBox).Text = "TI-2"
                                 Dim g As C1FlexGrid = Grid(f, "flx_Entry")
                                 ' LOTNO is filled on the line, and the save must keep it.
                                 g(1, "ItemCode") = 1 : g(1, "DESC1") = "GREY CLOTH 60" : g(1, "LOTNO") = "L-101" : g(1, "PCS") = 2 : g(1, "QTY") = 100 : g(1, "RATE") = 40
                                 MiscDb.Run(f, "EvaluatateFormulaAndTotals", 1, g)
                                 MiscDb.Run(f, "CalculateNETAmount", False)
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 ' The amount is 100 × 40 = 4000, saved together with the lot.
                                 Assert.Equal("L-101|100|4000", Value(Db, "SELECT CONCAT(lotno,'|',ROUND(qty),'|',ROUND(amount)) FROM btrans WHERE menu_type=2202"))
                                 ' After the save, the outward line of bill 20 carries rqty 95,
                                 ' the quantity inward 21 received back for lot L-101.
                                 Assert.Equal("95", Value(Db, "SELECT ROUND(rqty) FROM btrans WHERE billtransid=20"))
                             Finally
                                 f.Close() : f.Dispose()
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Consumption (Inventories > Consumption, the job work pad of its default menu): each line's item
    ''' is typed in the item cell and taken from the item list (GR, Down to GREY CLOTH 60, Enter; CO,
    ''' Enter); the lines saved go out of stock, their pieces and quantity kept as SPcs/SQty.
    ''' </summary>
    <Fact>
    Public Sub Consumption_TakesItsLinesOutOfStock()
        ' Three items are seeded, two of which start with GR and one with CO, so the typed
        ' prefixes choose from the list.
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid) VALUES (14,'WEAVING SHED','WS1',1);" &
                                         "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'GREY CLOTH 60'),(2,'COTTON SHIRTING'),(3,'GREEN SILK');")
                             Dim f As New GARRETRA.Inventories.consumform(Nothing, Db, 1, Year, 1, 4, 0)
                             Try
                                 f.ShowMeNow("CONSUMPTION", 3, 10201, "SALES A/C")
                                 Dim acc As TextBox = CType(MiscDb.Member(f, "txt_Account"), TextBox)
                                 acc.Text = "WEAVING SHED" : acc.Tag = 14
                                 CType(MiscDb.Member(f, "txt_bill"), TextBox).Text = "CO-1"
                                 Dim g As C1FlexGrid = Grid(f, "flx_Entry")
                                 ' OnKeyDown is protected, so it is fetched by reflection to feed
                                 ' keys straight to the grid's editor.
                                 Dim keyDown As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
                                 ' Types a prefix into a row's item cell and sends keys to the
                                 ' editor in order. Focus and DoEvents come first so the grid owns
                                 ' focus before the cell is selected. StartEditing must succeed,
                                 ' so a cell that cannot be edited fails here. FinishEditing then
                                 ' commits the item picked.
                                 Dim pick = Sub(row As Integer, typed As String, keys As Keys())
                                                g.Focus() : Application.DoEvents()
                                                g.Select(row, g.Cols("DESC1").Index)
                                                Assert.True(g.StartEditing(row, g.Cols("DESC1").Index))
                                                g.Editor.Text = typed
                                                For Each k As Keys In keys
                                                    keyDown.Invoke(g.Editor, {New KeyEventArgs(k)})
                                                Next
                                                g.FinishEditing()
                                            End Sub
                                 ' Row 1 gets GR, then Down and Enter; row 2 below gets CO and
                                 ' Enter.
                                 pick(1, "GR", {Keys.Down, Keys.Enter})
                                 g(1, "PCS") = 2 : g(1, "QTY") = 100 : g(1, "CONPCS") = 2 : g(1, "CONQTY") = 100 : g(1, "RATE") = 40
                                 If g.Rows.Count < 3 Then g.Rows.Add()
                                 pick(2, "CO", {Keys.Enter})
                                 g(2, "PCS") = 1 : g(2, "QTY") = 50 : g(2, "CONPCS") = 1 : g(2, "CONQTY") = 50 : g(2, "RATE") = 65
                                 ' The lines are saved through the button's click.
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 ' Consumption takes stock out. ppcs and pqty stay 0, while spcs
                                 ' and sqty carry the consumed 2/100 and 1/50. The item codes 1
                                 ' and 2 come from the list picks, since no code was written into
                                 ' the grid.
                                 Assert.Equal({"1|GREY CLOTH 60|0|0|2|100", "2|COTTON SHIRTING|0|0|1|50"}, Values(Db, "SELECT CONCAT(itemcode,'|',desc1,'|',ROUND(ppcs),'|',ROUND(pqty),'|',ROUND(spcs),'|',ROUND(sqty)) FROM btrans WHERE menu_type=10201 ORDER BY trnasid"))
                             Finally
                                 f.Close() : f.Dispose()
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Taka inward whose first grid row is left without an item: the line below it is still saved
    ''' (the btrans columns the grid supplies leave the schema list on the first saved row).
    ''' </summary>
    <Fact>
    Public Sub TakaInward_FirstRowWithoutItem_SavesTheLineBelowIt()
        ' Uses the same ten-column pad 9 as the earlier taka inward test.
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (12,'SHREE DYEING MILL','SD1',1,'purc');" &
                                         "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'SILK');" &
                                         "INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net, rep_party_ac) VALUES (9,'0','0','0');" &
                                         "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                                         " (91,9,'1','lot','LOTNO','varchar','0','1','0','','1','60',60,'0'), (92,9,'2','quality','DESC1','varchar','0','1','0','','1','150',150,'0')," &
                                         " (93,9,'3','pcs','PCS','int','0','1','1','','1','60',60,'0'), (94,9,'4','qty','QTY','double','2','1','1','','1','80',80,'0')," &
                                         " (95,9,'5','con.pcs','CONPCS','int','0','1','1','','1','60',60,'0'), (96,9,'6','con.qty','CONQTY','double','2','1','1','','1','80',80,'0')," &
                                         " (97,9,'7','rate','RATE','double','2','1','0','','1','80',80,'0'), (98,9,'8','amount','AMOUNT','double','2','0','1','QTY;*;RATE','1','90',90,'0')," &
                                         " (99,9,'9','short','SHORT','double','2','1','1','','1','60',60,'0'), (100,9,'10','short %','SHRT_PER','double','2','1','0','','1','60',60,'0');")
                             Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, Db, 1, Year, 1, 9)
                             Try
                                 f.ShowMeNow("TAKA INWARD", 2, 7102, "PURCHASE", 0, 0)
                                 CType(MiscDb.Member(f, "txt_Account"), TextBox).Text = "SHREE DYEING MILL"
                                 CType(MiscDb.Member(f, "txt_Account"), TextBox).Tag = 12
                                 CType(MiscDb.Member(f, "txt_Bill"), TextBox).Text = "TI-2"
                                 Dim g As C1FlexGrid = Grid(f, "flx_Entry")
                                 ' Row 1 is left without an item, and only the added row 2 gets
                                 ' one.
                                 g.Rows.Add() : g(2, "TAKA") = 2
                                 g(2, "ItemCode") = 1 : g(2, "DESC1") = "SILK" : g(2, "PCS") = 2 : g(2, "QTY") = 50 : g(2, "CONPCS") = 2 : g(2, "CONQTY") = 50 : g(2, "RATE") = 10
                                 ' Only row 2 is totalled, 50 × 10 = 500.
                                 MiscDb.Run(f, "EvaluatateFormulaAndTotals", 2, g)
                                 MiscDb.Run(f, "CalculateNETAmount", False)
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 ' Exactly one line is saved: the empty first row is skipped and
                                 ' SILK below it is kept.
                                 Assert.Equal({"SILK|50"}, Values(Db, "SELECT CONCAT(desc1,'|',ROUND(qty)) FROM btrans ORDER BY trnasid"))
                             Finally
                                 f.Close() : f.Dispose()
                             End Try
                         End Sub)
    End Sub

End Class
