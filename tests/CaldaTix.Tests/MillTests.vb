' Each fact runs inside InYear, which switches the thread to en-GB and starts a timer that records
' and closes modal forms. It then recreates the scratch database from the schema script, runs the
' check, drops the database and restores the culture. The seed helpers insert rows with raw SQL,
' and each check constructs a form, drives its non-public members through Member, SetMember and
' Run, and reads results back through Scalar. Exec and Scalar each open and close their own
' connection. Between facts nothing else is kept besides a sasopt row in defaultsas, which the one
' fact that writes it removes again.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' Mill inward (039 millinfrm), taka inward (071 frmTakaInward), packing slip (041 packingslipfrm)
''' and the previous-year import (103 winimpform) against a scratch year database loaded from
''' table.sql. The forms are built with their own constructors on that database (server.garretra
''' points at 127.0.0.1:3310); a message box any of them shows fails the test. Needs MariaDB on
''' 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class MillTests

    Private Const ScratchDb As String = "garretra_milltest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Public and non-public together let the helpers reach designer controls, private fields and
    ''' public methods alike.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' The field is tried first. A WithEvents control's field has a different name, so the lookup
    ''' falls through to its property. If neither exists, GetProperty returns Nothing and the call
    ''' throws NullReferenceException.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim f As FieldInfo = o.GetType.GetField(name, Flags)
        If f IsNot Nothing Then Return f.GetValue(o)
        Return o.GetType.GetProperty(name, Flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Uses the same field-then-property order as Member, so a name Member can read can also be
    ''' written here.
    ''' </summary>
    Private Shared Sub SetMember(ByVal o As Object, ByVal name As String, ByVal value As Object)
        Dim f As FieldInfo = o.GetType.GetField(name, Flags)
        If f IsNot Nothing Then f.SetValue(o, value) Else o.GetType.GetProperty(name, Flags).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' These flags include public methods, unlike the Run in the mill outward tests; an overloaded
    ''' name still throws AmbiguousMatchException.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return o.GetType.GetMethod(name, Flags).Invoke(o, args)
    End Function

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
    ''' An empty db connects with no default database, which DROP and CREATE of the scratch database
    ''' need; a named db also lets facts write to defaultsas.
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
    ''' Always queries the scratch database on a new connection; a SQL NULL comes back as DBNull,
    ''' whose ToString is an empty string.
    ''' </summary>
    Private Shared Function Scalar(ByVal sql As String) As Object
        Using c As New MySqlConnection(ServerText & "database=" & ScratchDb)
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs check in en-GB (the program's dd/MM/yyyy culture) on a fresh year database loaded from
    ''' table.sql, dropped afterwards. A message box the forms show is closed and fails the test.
    ''' </summary>
    Private Shared Sub InYear(ByVal check As Action)
        ' The previous culture is saved and put back in Finally; under en-GB a text like
        ' 01/05/2026 is read as 1 May.
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        ' Collects one entry per dialog, made of its title and the values of its string fields, so
        ' the failure message carries the dialog's text.
        Dim shown As New List(Of String)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then
                                            ' The text is captured before Close because the form's
                                            ' fields are no longer of use afterwards.
                                            shown.Add(f.Text & ": " & String.Join(" ", f.GetType.GetFields(Flags).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f)))))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        ' The timer starts before the database is rebuilt, so a dialog raised by any later step is
        ' already covered.
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        Try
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
            Try
                check()
            Catch ex As Exception When shown.Count > 0
                Throw New Exception(String.Join(" | ", shown), ex)
            End Try
            ' A check that returns normally still fails if any dialog appeared during it.
            Assert.True(shown.Count = 0, String.Join(" | ", shown))
        Finally
            ' Runs even when the script load fails, so the culture is restored and the scratch
            ' database is dropped in every case.
            closer.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub

    ''' <summary>
    ''' Mill outward bill 10 of mill 5 sent lot L1 as pieces R1 (2 pcs, 100 m) and R2 (1 pc, 50 m).
    ''' Inwards 20 and 30 received 60 m and 30 m of R1, inward 40 all of R2.
    ''' </summary>
    Private Shared Sub SeedLot()
        ' Outward rows carry dpcs and dqty and no contakarow. Inward rows carry cpcs and cqty, and
        ' their contakarow names the outward takarow they answer. billid is stored as text, for
        ' example '10', while billmaster uses TrnasID 10.
        Exec("INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill) VALUES (10, '1', 1, 3201, 5, 'C1');" &
             "INSERT INTO takas (trnasid, trtype, takarow, billid, lotno, dpcs, dqty, taka) VALUES " &
             "(1, 'GOUT', 'R1', '10', 'L1', 2, 100, 1), (2, 'GOUT', 'R2', '10', 'L1', 1, 50, 2);" &
             "INSERT INTO takas (trnasid, trtype, takarow, contakarow, billid, lotno, cpcs, cqty) VALUES " &
             "(3, 'GINW', 'I1', 'R1', '20', 'L1', 1, 60), (4, 'GINW', 'I2', 'R1', '30', 'L1', 1, 30), (5, 'GINW', 'I3', 'R2', '40', 'L1', 1, 50);", ScratchDb)
    End Sub

    ''' <summary>
    ''' Entry pad template 1 (lot, quality, pieces, qty, rate, amount, short, short %; amount not editable), company 1 with 2 decimals,
    ''' mill 5 and the menu's account 9. The year schema has no ac_post (account posting) on the
    ''' templates, which the forms read, so it is added here.
    ''' </summary>
    Private Shared Sub SeedTemplate()
        ' IF NOT EXISTS lets the ALTER run on a schema that already has the column. decimals '2'
        ' on the double columns and editable '0' on AMOUNT are what the entry-pad fact later
        ' checks as the 0.00 format and the shaded column.
        Exec("ALTER TABLE inputdesign_master ADD COLUMN IF NOT EXISTS ac_post VARCHAR(20) NOT NULL DEFAULT '1';" &
             "INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net, rep_party_ac) VALUES (1,'0','1','0');" &
             "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
             " (1,1,'1','lot no','LOTNO','varchar','0','1','0','','1','60',60,'0'), (2,1,'2','quality','DESC1','varchar','0','1','0','','1','150',150,'0')," &
             " (3,1,'3','pcs','PCS','int','0','1','1','','1','60',60,'0'), (4,1,'4','qty','QTY','double','2','1','1','','1','80',80,'0')," &
             " (5,1,'5','rate','RATE','double','2','1','0','','1','80',80,'0'), (6,1,'6','amount','AMOUNT','double','2','0','1','QTY;*;RATE','1','90',90,'0')," &
             " (7,1,'7','short','SHORT','double','2','1','1','','1','60',60,'0'), (8,1,'8','short %','SHRT_PER','double','2','1','0','','1','60',60,'0');" &
             "INSERT INTO companymaster (trnasid, coname, fromdt, todate, decimals) VALUES (1,'CO','2026-04-01','2027-03-31','2');" &
             "INSERT INTO accountmaster (trnasid, acname, accode, actds) VALUES (5,'SHREE MILL','M-01','0'), (9,'MILL INWARD A/C','MI-01','0');", ScratchDb)
    End Sub

    <Fact>
    Public Sub MillInward_LotClearance_LeavesOutTheBillBeingEdited()
        InYear(Sub()
                   SeedLot()
                   Dim f As New millin.millinfrm(Nothing, ScratchDb, 1, "2026-2027", 1, 0)
                   Try
                       ' The form's own connection is reused, so the lookup runs in the form's
                       ' session.
                       Dim conn As MySqlConnection = CType(Member(f, "conn"), MySqlConnection)
                       ' A new inward (0) sees what all inwards left open: R1 100-60-30 = 10 m, R2 none.
                       Dim open As DataTable = f.SetLOTClearance("L1", 5, 1, 0, conn)
                       Assert.Equal(1, open.Rows.Count)
                       Assert.Equal("R1", open.Rows(0)("takarow").ToString)
                       Assert.Equal(10D, CDec(open.Rows(0)("dqty")))
                       ' Pieces follow the same sum: R1 sent 2 and got 1 back in each of inwards
                       ' 20 and 30, so 2-1-1 = 0 open.
                       Assert.Equal(0D, CDec(open.Rows(0)("dpcs")))
                       ' Editing inward 30 still sees its own 30 m as open: 100-60 = 40 m, 1 piece.
                       open = f.SetLOTClearance("L1", 5, 1, 30, conn)
                       Assert.Equal(40D, CDec(open.Rows(0)("dqty")))
                       ' Leaving out inward 30's single piece gives 2-1 = 1 piece still open on
                       ' R1.
                       Assert.Equal(1D, CDec(open.Rows(0)("dpcs")))
                       ' Another mill's lot of the same number is not listed.
                       Assert.Equal(0, f.SetLOTClearance("L1", 6, 1, 0, conn).Rows.Count)
                   Finally
                       ' The form is never shown, so it is closed and disposed explicitly to
                       ' release its connection and controls.
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub MillInward_Save_WritesTheBillItsLinesAndTheConsumedTotals()
        InYear(Sub()
                   SeedTemplate()
                   ' The lines are saved through Insert_BillTransaction, whose callers give empty numeric
                   ' columns their default by a double type; the year schema's decimal columns are made
                   ' double here.
                   Dim alter As New List(Of String)
                   ' Collects one ALTER per decimal column of the three tables from
                   ' information_schema and then runs them as a single batch; the backticks quote
                   ' the names as read.
                   Using c As New MySqlConnection(ServerText & "database=" & ScratchDb)
                       c.Open()
                       Using cmd As New MySqlCommand("SELECT table_name, column_name FROM information_schema.columns WHERE table_schema=@d AND data_type='decimal' AND table_name IN ('btrans','billmaster','takas')", c)
                           cmd.Parameters.AddWithValue("@d", ScratchDb)
                           Using rd As MySqlDataReader = cmd.ExecuteReader()
                               While rd.Read()
                                   alter.Add("ALTER TABLE `" & rd.GetString(0) & "` MODIFY `" & rd.GetString(1) & "` DOUBLE NOT NULL DEFAULT 0;")
                               End While
                           End Using
                       End Using
                   End Using
                   Exec(String.Join("", alter), ScratchDb)
                   Dim f As New millin.millinfrm(Nothing, ScratchDb, 1, "2026-2027", 1, 1)
                   Try
                       ' Builds the entry pad for menu type 4101 and account 9 from the template
                       ' seeded above; the grid columns named below exist only after this call.
                       f.ShowMeNow("MILL INWARD", 9, 4101, "MILL INWARD A/C", 0, 0, 0)
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       ' The mill is passed through the Tag, not the text; 5 is the mill account
                       ' seeded in SeedTemplate.
                       CType(Member(f, "txt_Account"), TextBox).Tag = 5
                       CType(Member(f, "txt_Bill"), TextBox).Text = "MI-7"
                       ' Row 0 is the grid header, so row 1 is the first line of the bill.
                       g(1, "LOTNO") = "L1" : g(1, "DESC1") = "GREY" : g(1, "ItemCode") = 4 : g(1, "PCS") = 2 : g(1, "QTY") = 100 : g(1, "RATE") = 3
                       g(1, "CONQTY") = 104
                       ' Recalculating row 1 applies the AMOUNT formula QTY;*;RATE, giving 100 x 3
                       ' = 300; the net amount is then rebuilt from it, and that is the 300
                       ' checked after saving.
                       Run(f, "EvaluatateFormulaAndTotals", 1, g)
                       Run(f, "CalculateNETAmount", False)
                       ' The click handler is called directly with a Nothing sender, as the form
                       ' is never shown.
                       Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                       ' One bill of the mill in this menu, its amount 100 x 3, the consumed quantity on it,
                       ' and its line under the bill.
                       Assert.Equal("1|4101|5|300|104", Scalar("SELECT CONCAT(COUNT(*),'|',MAX(menutype),'|',MAX(actrnasid),'|',MAX(ROUND(netamount)),'|',MAX(ROUND(conqty))) FROM billmaster").ToString)
                       Assert.Equal("L1|100", Scalar("SELECT CONCAT(b.lotno,'|',ROUND(b.qty)) FROM btrans b JOIN billmaster m ON (m.trnasid=b.billtransid)").ToString)
                       ' Without roll-wise entry the line itself is kept as the received piece of the lot.
                       Assert.Equal("GINW|L1|104|100", Scalar("SELECT CONCAT(trtype,'|',lotno,'|',ROUND(cqty),'|',ROUND(qty)) FROM takas").ToString)
                       ' The form is ready for the next bill.
                       Assert.Equal("2", CType(Member(f, "txt_VucherNo"), TextBox).Text)
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ''' <summary>A bill whose first grid row is left empty saves the line of its second row.</summary>
    <Fact>
    Public Sub MillInward_Save_TakesALineBelowAnEmptyFirstRow()
        InYear(Sub()
                   SeedTemplate()
                   Dim alter As New List(Of String)
                   Using c As New MySqlConnection(ServerText & "database=" & ScratchDb)
                       c.Open()
                       Using cmd As New MySqlCommand("SELECT table_name, column_name FROM information_schema.columns WHERE table_schema=@d AND data_type='decimal' AND table_name IN ('btrans','billmaster','takas')", c)
                           cmd.Parameters.AddWithValue("@d", ScratchDb)
                           Using rd As MySqlDataReader = cmd.ExecuteReader()
                               While rd.Read()
                                   alter.Add("ALTER TABLE `" & rd.GetString(0) & "` MODIFY `" & rd.GetString(1) & "` DOUBLE NOT NULL DEFAULT 0;")
                               End While
                           End Using
                       End Using
                   End Using
                   Exec(String.Join("", alter), ScratchDb)
                   Dim f As New millin.millinfrm(Nothing, ScratchDb, 1, "2026-2027", 1, 1)
                   Try
                       f.ShowMeNow("MILL INWARD", 9, 4101, "MILL INWARD A/C", 0, 0, 0)
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       CType(Member(f, "txt_Account"), TextBox).Tag = 5
                       CType(Member(f, "txt_Bill"), TextBox).Text = "MI-8"
                       ' Row 1 stays empty, and row 2 is added if the pad holds fewer rows.
                       If g.Rows.Count < 3 Then g.Rows.Count = 3
                       g(2, "TAKA") = 2 : g(2, "LOTNO") = "L2" : g(2, "DESC1") = "GREY" : g(2, "ItemCode") = 4 : g(2, "PCS") = 1 : g(2, "QTY") = 50 : g(2, "RATE") = 3
                       Run(f, "EvaluatateFormulaAndTotals", 2, g)
                       Run(f, "CalculateNETAmount", False)
                       Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                       ' Only the row-2 line, lot L2 with 50, reaches btrans.
                       Assert.Equal("L2|50", Scalar("SELECT CONCAT(b.lotno,'|',ROUND(b.qty)) FROM btrans b JOIN billmaster m ON (m.trnasid=b.billtransid)").ToString)
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub TakaInward_LotDetails_GiveTheChallanItsLot()
        InYear(Sub()
                   SeedLot()
                   ' Challan 10 gets a line carrying lot L1, so a lot change has a line to rewrite
                   ' besides the bill and its pieces.
                   Exec("INSERT INTO btrans (TRNASID, BILLTRANSID, LOTNO, COMPANYID, MENU_TYPE) VALUES ('000000000010.001', 10, 'L1', 1, 3201);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, ScratchDb, 1, "2026-2027", 1, 0)
                   Try
                       CType(Member(f, "txt_Account"), TextBox).Tag = 5
                       Dim challan As TextBox = CType(Member(f, "txt_lotd_challn"), TextBox)
                       Dim lot As TextBox = CType(Member(f, "txt_lotd_lot"), TextBox)
                       ' The challan's Tag names bill 10 and the lot's Tag holds its current lot,
                       ' L1, which the typed text is compared against.
                       challan.Tag = 10
                       lot.Tag = "L1"
                       ' The lot it already has (any case) is taken as it is.
                       lot.Text = "l1"
                       Assert.True(CBool(Run(f, "UpdateLOT")))
                       ' The seeded bill row has no lot, so an empty result shows that matching
                       ' text wrote nothing.
                       Assert.Equal("", Scalar("SELECT lotno FROM billmaster WHERE TrnasID=10").ToString)
                       lot.Text = "L7"
                       Assert.True(CBool(Run(f, "UpdateLOT")))
                       ' The new lot goes on the challan, its lines and its pieces.
                       Assert.Equal("L7", Scalar("SELECT lotno FROM billmaster WHERE TrnasID=10").ToString)
                       Assert.Equal("L7", Scalar("SELECT lotno FROM btrans WHERE BILLTRANSID=10").ToString)
                       ' Both outward pieces of bill 10 now carry L7.
                       Assert.Equal(2L, CLng(Scalar("SELECT COUNT(*) FROM takas WHERE billid='10' AND lotno='L7'")))
                       ' The inward pieces of other bills keep the lot they were received under.
                       Assert.Equal(3L, CLng(Scalar("SELECT COUNT(*) FROM takas WHERE trtype='GINW' AND lotno='L1'")))
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub TakaInward_LotOnALineOfAnEditedBill_TakesTheConvertedPiecesAndQty()
        InYear(Sub()
                   SeedTemplate()
                   ' The pad also shows the converted pieces and qty; roll R1 (2 pcs, 100 m) of lot L1
                   ' went to mill 5, and inward bill 20 took it in as 1 pc, 60 m.
                   Exec("INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                        " (9,1,'9','con pcs','CONPCS','int','0','1','0','','1','60',60,'0'), (10,1,'10','con qty','CONQTY','double','2','1','0','','1','80',80,'0');" &
                        "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill) VALUES (10, '1', 1, 3201, 5, 'C1');" &
                        "INSERT INTO btrans (TRNASID, BILLTRANSID, SRNO) VALUES ('000000000010.001', 10, 1);" &
                        "INSERT INTO takas (trnasid, trtype, takarow, contakarow, billid, lotno, dpcs, dqty, cpcs, cqty, taka) VALUES " &
                        "(1, 'GPUR', 'R1', '', '10', 'L1', 2, 100, 0, 0, 1), (2, 'GINW', 'I1', 'R1', '20', 'L1', 0, 0, 1, 60, 1);", ScratchDb)
                   Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, ScratchDb, 1, "2026-2027", 1, 1)
                   Try
                       ' This form's ShowMeNow takes six arguments, not the seven of the mill
                       ' inward form.
                       f.ShowMeNow("MILL INWARD", 9, 4101, "MILL INWARD A/C", 0, 0)
                       CType(Member(f, "txt_Account"), TextBox).Tag = 5
                       ' Bill 20 is the inward being edited, whose own receipt of R1 appears on
                       ' the line.
                       CType(Member(f, "txt_Bill"), TextBox).Tag = 20
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       ' GetTAKAs is given row 1, and the current row is set to match.
                       g.Row = 1
                       Run(f, "GetTAKAs", 1, "L1", "GREY", False)
                       ' Val reads the displayed text as a number, so a formatted 60.00 compares
                       ' as 60, giving 1|60.
                       Assert.Equal("1|60", Val(g.GetDataDisplay(1, "CONPCS")) & "|" & Val(g.GetDataDisplay(1, "CONQTY")))
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub TakaInward_StaticAddLessConfirmed_KeepsTheFilledLineAndAddsItsOwn()
        ' The options of company 1 (year 2093-2094 here) name FREIGHT as the static add/less line;
        ' the bill already has a PACKING line and the user answers Yes.
        Exec("DELETE FROM sasopt WHERE co_id=1 AND ac_year='2093-2094'; INSERT INTO sasopt (id, co_id, ac_year, tr_min_def_al_desc) VALUES (90931, 1, '2093-2094', 'FREIGHT');", "defaultsas")
        Try
            InYear(Sub()
                       SeedTemplate()
                       ' Both add/less lines are percentage lines on the amount; PACKING is shown
                       ' first and FREIGHT second.
                       Exec("INSERT INTO addless_master (trnasid, aldescptn, albehavior, alformula, alsourceval, showorder) VALUES (1, 'PACKING', 'ADD', 'onamount;*;rateamount;/;100', 'ON AMOUNT', '1'), (2, 'FREIGHT', 'ADD', 'onamount;*;rateamount;/;100', 'ON AMOUNT', '2');", ScratchDb)
                       Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, ScratchDb, 1, "2093-2094", 1, 1)
                       Try
                           f.ShowMeNow("MILL INWARD", 9, 4101, "MILL INWARD A/C", 0, 0)
                           Run(f, "LoadAddLessDescriptionsToGrd")
                           Dim al As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_AddLess"), C1.Win.C1FlexGrid.C1FlexGrid)
                           ' The Description column index is read from flxALCols by reflection
                           ' rather than fixed in the test.
                           Dim cols As Object = Member(f, "flxALCols")
                           Dim desc As Integer = CInt(cols.GetType.GetField("Description").GetValue(cols))
                           ' A line of 1000 gives the bill its gross amount.
                           Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                           g(1, "QTY") = 100 : g(1, "RATE") = 10 : g(1, "AMOUNT") = 1000
                           ' Row 0 of the totals grid holds the gross amount of 1000 that the
                           ' add/less lines work on.
                           CType(Member(f, "flx_ETotals"), C1.Win.C1FlexGrid.C1FlexGrid)(0, "AMOUNT") = 1000
                           ' Puts PACKING into row 1 of the add/less grid, so the bill already has
                           ' a filled line before the static line is loaded.
                           Run(f, "SearchAddLessDescription", "PACKING", 1, False)
                           al.Row = 1
                           ' yes is declared first so the lambda can queue itself. BeginInvoke
                           ' runs it only when a message loop pumps, which happens once
                           ' LoadStaticAL shows its question. If no modal Yes button exists yet,
                           ' it queues itself again; otherwise it clicks Yes.
                           Dim yes As Action = Nothing
                           yes = Sub()
                                     Dim b As Button = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).SelectMany(Function(x) x.Controls.OfType(Of Button)).FirstOrDefault(Function(x) x.Text.Replace("&", "") = "Yes")
                                     If b Is Nothing Then f.BeginInvoke(yes) Else b.PerformClick()
                                 End Sub
                           f.BeginInvoke(yes)
                           Run(f, "LoadStaticAL")
                           ' Rows start at 1 to skip the header, so the filled PACKING line is
                           ' kept and FREIGHT is added after it.
                           Assert.Equal({"PACKING", "FREIGHT"}, Enumerable.Range(1, al.Rows.Count - 1).Select(Function(r) al.GetDataDisplay(r, desc)).ToArray)
                       Finally
                           f.Close()
                           f.Dispose()
                       End Try
                   End Sub)
        Finally
            Exec("DELETE FROM sasopt WHERE co_id=1 AND ac_year='2093-2094';", "defaultsas")
        End Try
    End Sub

    <Fact>
    Public Sub TakaInward_ShowMeNow_BuildsTheEntryPadFromTheMenuTemplate()
        InYear(Sub()
                   SeedTemplate()
                   Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, ScratchDb, 1, "2026-2027", 1, 1)
                   Try
                       f.ShowMeNow("MILL INWARD", 9, 4101, "MILL INWARD A/C", 1, 0)
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       ' Sr.No, the template's columns in order, then the hidden columns a line carries.
                       Assert.Equal({"SrNo", "LOTNO", "DESC1", "PCS", "QTY", "RATE", "AMOUNT", "SHORT", "SHRT_PER", "ItemCode"}, Enumerable.Range(0, 10).Select(Function(c) g.Cols(c).Name).ToArray)
                       ' The header shows the template text 'lot no' as Lot No.
                       Assert.Equal("Lot No", g(0, 1).ToString)
                       ' decimals '2' on the template's qty column gives the 0.00 format.
                       Assert.Equal("0.00", g.Cols("QTY").Format)
                       Assert.False(g.Cols("ItemCode").Visible)
                       Assert.True(g.Cols.IndexOf("TAKA") > 0 AndAlso g.Cols.IndexOf("PUR_BILL_ID") > 0)
                       ' The non-editable template column is shaded; a new bill has one row, taka 1.
                       Assert.Equal(Drawing.Color.Wheat, g.Cols("AMOUNT").StyleNew.BackColor)
                       Assert.Equal(2, g.Rows.Count)
                       Assert.Equal("1", g.GetDataDisplay(1, "TAKA"))
                       ' rndoff_net '1' on template 1 turns net amount rounding on.
                       Assert.True(CBool(Member(f, "ROUNDOFF_NET_AMT")))
                       Assert.Equal("1", CType(Member(f, "txt_VucherNo"), TextBox).Text)
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub PackingSlip_Clearance_FollowsWhatIsLeftOfTheReferredInward()
        InYear(Sub()
                   ' Inward bill 50 brought in qty 10; slip 60 sends all 10 of it on.
                   Exec("INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, Bill, takacleared) VALUES (50, '1', 1, 7101, 'IN1', '0');" &
                        "INSERT INTO ctrans (trnasid, billtransid, qty, companyid) VALUES ('000000000050.001', 50, 10, 1);" &
                        "INSERT INTO ctrans (trnasid, billtransid, qty, pur_bill_id, companyid) VALUES ('000000000060.001', 60, 10, 50, 1);", ScratchDb)
                   Dim f As New packingslip.packingslipfrm(Nothing, ScratchDb, 1, "2026-2027", 1, 0, 9)
                   Try
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       ' The grid is built by hand with just the columns the clearance check
                       ' reads, instead of through ShowMeNow.
                       g.Cols.Count = 3
                       g.Cols(0).Name = "SrNo" : g.Cols(1).Name = "DESC1" : g.Cols(2).Name = "PUR_BILL_ID"
                       g.Rows.Count = 3
                       g(1, "DESC1") = "SHIRT" : g(1, "PUR_BILL_ID") = 50
                       ' A row without a description refers to nothing.
                       g(2, "PUR_BILL_ID") = 77
                       Run(f, "CheckClrearance")
                       Assert.Equal("1", Scalar("SELECT takacleared FROM billmaster WHERE TrnasID=50").ToString)
                       ' With 4 sent on, 6 are left: the inward is open again.
                       Exec("UPDATE ctrans SET qty=4 WHERE billtransid=60;", ScratchDb)
                       Run(f, "CheckClrearance")
                       ' 10-4 = 6 remain, so takacleared goes back to 0.
                       Assert.Equal("0", Scalar("SELECT takacleared FROM billmaster WHERE TrnasID=50").ToString)
                       ' Without a reference account the slip settles nothing.
                       Exec("UPDATE ctrans SET qty=10 WHERE billtransid=60;", ScratchDb)
                       ' The reference account is the field the slip's clearance depends on; with
                       ' 0, even a full 10 sent on leaves the inward open.
                       SetMember(f, "REFERENCE_ACCOUNT", 0)
                       Run(f, "CheckClrearance")
                       Assert.Equal("0", Scalar("SELECT takacleared FROM billmaster WHERE TrnasID=50").ToString)
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ''' <summary>A packing slip whose first grid row is left empty saves the line of its second row.</summary>
    <Fact>
    Public Sub PackingSlip_SaveLines_TakesALineBelowAnEmptyFirstRow()
        InYear(Sub()
                   ' qty becomes a double, as in the mill inward saves.
                   Exec("ALTER TABLE ctrans MODIFY qty DOUBLE NOT NULL DEFAULT 0;", ScratchDb)
                   Dim f As New packingslip.packingslipfrm(Nothing, ScratchDb, 1, "2026-2027", 1, 0, 9)
                   Try
                       Dim svc As Object = Member(f, "Services")
                       ' SchemaDataTable is filled from the form's Services object with the schema
                       ' of ctrans; the call is late-bound because svc is typed Object.
                       SetMember(f, "SchemaDataTable", CType(svc.GetSchema("ctrans", ScratchDb, Member(f, "conn")), DataSet).Tables(0))
                       ' Under en-GB this date is 1 May.
                       CType(Member(f, "txtmsk_Date"), MaskedTextBox).Text = "01/05/2026"
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       g.Cols.Count = 4
                       g.Cols(0).Name = "SrNo" : g.Cols(1).Name = "ItemCode" : g.Cols(2).Name = "DESC1" : g.Cols(3).Name = "QTY"
                       g.Rows.Count = 3
                       g(2, "SrNo") = 2 : g(2, "ItemCode") = 4 : g(2, "DESC1") = "SHIRT" : g(2, "QTY") = 10
                       ' Bill 60 is the id the lines are written under; row 1 is left empty and
                       ' row 2 holds the line.
                       Assert.True(CBool(Run(f, "SaveBillTransactions", 60)))
                       Assert.Equal("SHIRT|10", Scalar("SELECT CONCAT(desc1,'|',ROUND(qty)) FROM ctrans WHERE billtransid=60").ToString)
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub PreviousYearImport_GenerateMenus_AddsEachImportMenuOnce()
        InYear(Sub()
                   Dim f As New GARRETRA.Win.winimpform(ScratchDb)
                   Try
                       ' The menu of type 4100 exists before the import menus are generated.
                       Exec("INSERT INTO menumaster (TrnasID, MenuDesc, MenuType) VALUES (90, 'OWN MENU', 4100);", ScratchDb)
                       Run(f, "GenerateMenus")
                       ' Calling twice tests that generation adds nothing when it runs again. Nine
                       ' distinct types and nine rows mean no duplicates, and 4100 counts once
                       ' with its own description.
                       Run(f, "GenerateMenus")
                       ' Nine import menus, each once; the menu 4100 that was there is kept as it was.
                       Assert.Equal(9L, CLng(Scalar("SELECT COUNT(DISTINCT MenuType) FROM menumaster WHERE MenuType IN (100,200,300,400,700,1100,3200,4100,5200)")))
                       Assert.Equal(9L, CLng(Scalar("SELECT COUNT(*) FROM menumaster WHERE MenuType IN (100,200,300,400,700,1100,3200,4100,5200)")))
                       Assert.Equal("OWN MENU", Scalar("SELECT MenuDesc FROM menumaster WHERE MenuType=4100").ToString)
                       Assert.Equal("PREVIOUS YEAR MILL OUTWARD", Scalar("SELECT MenuDesc FROM menumaster WHERE MenuType=3200").ToString)
                   Finally
                       ' The import form is released through its own CloseMeNow rather than Close
                       ' and Dispose.
                       Run(f, "CloseMeNow")
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Pending takas of a previous-year mill outward: lot A1 (100) came back in two inwards of 60 and
    ''' 40, so only lot A2 (100, 30 back) is carried into the new bill.
    ''' </summary>
    <Fact>
    Public Sub PreviousYearImport_PendingTakas_LeavesOutALotReceivedInTwoInwards()
        InYear(Sub()
                   Dim f As New GARRETRA.Win.winimpform(ScratchDb)
                   ' A second connection to the same scratch database serves as the previous-year
                   ' connection, so pending pieces are read from and written to one database.
                   Dim pre As New MySqlConnection(ServerText & "database=" & ScratchDb)
                   Try
                       ' A1 sent 100 and got 60+40 = 100 back, so nothing is pending; A2 sent 100
                       ' and got 30 back, so 70 is pending.
                       Exec("INSERT INTO takas (trnasid, billid, trtype, takarow, contakarow, lotno, dqty, cqty) VALUES " &
                            "(1,'7','GOUT','A1','','L1',100,0),(2,'7','GOUT','A2','','L2',100,0)," &
                            "(3,'8','GIN','B1','A1','L1',0,60),(4,'8','GIN','B2','A1','L1',0,40),(5,'8','GIN','B3','A2','L2',0,30);", ScratchDb)
                       Run(f, "InitialUpdate")
                       pre.Open()
                       ' The previous-year connection is put in place after InitialUpdate and
                       ' before the pending lookup runs.
                       SetMember(f, "CONN_PREYR", pre)
                       ' Outward bill 7 is read and its pending pieces are written under new bill
                       ' 50.
                       Run(f, "GetPendingTakas", 7, 50, 1)
                       ' A single result, OL2, shows that only the L2 piece was carried over, and
                       ' it fixes the lot text stored on the new bill.
                       Assert.Equal("OL2", CStr(Scalar("SELECT GROUP_CONCAT(lotno) FROM takas WHERE billid='50'")))
                   Finally
                       ' The extra connection is disposed here because the form does not own it.
                       pre.Dispose()
                       Run(f, "CloseMeNow")
                   End Try
               End Sub)
    End Sub
End Class
