' Rebuilds a scratch MariaDB year database for each test, seeds an entry layout, a weaver, a grey
' quality and one grey purchase voucher of two takas, then opens a purchase-return form inside an
' MDI parent and drives it through its handlers by reflection. InYear owns setup and teardown: it
' sets en-GB, starts a timer that records and closes any modal box, runs the check, fails if a box
' appeared, and drops the database. The checks compare grid cells with the seed, 100 m at 50 =
' 5000, and query the saved bill, lines, takas and postings with Scalar.
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The purchase returns (045): the taka-wise return (pReturnTaka), whose lines take the pending
''' takas of a grey purchase voucher and send them back, and the plain return / debit note
''' (purchreturnfrm). Against a scratch year database loaded from table.sql; needs MariaDB on
''' 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class PurchaseReturnTests

    ''' <summary>
    ''' Shared by both tests; xUnit runs a class's tests one after another, and InYear drops and
    ''' recreates it on each use.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_purchreturntest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Reads a field or property by name from the runtime type up through its bases, field first at
    ''' each level, and casts it to T; DeclaredOnly lets private members of base classes be found.
    ''' </summary>
    Private Shared Function Member(Of T)(ByVal o As Object, ByVal name As String) As T
        Dim tp As Type = o.GetType
        While tp IsNot Nothing
            Dim f As FieldInfo = tp.GetField(name, Flags Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return CType(f.GetValue(o), T)
            Dim pr As PropertyInfo = tp.GetProperty(name, Flags Or BindingFlags.DeclaredOnly)
            If pr IsNot Nothing Then Return CType(pr.GetValue(o), T)
            tp = tp.BaseType
        End While
        Throw New MissingFieldException(name)
    End Function

    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' The method is always looked up on pReturnTaka's type, whatever o is, and then invoked on
        ' o.
        Return GetType(purchreturn.pReturnTaka).GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = ScratchDb)
        ' An empty db leaves the database out of the connection text, needed for DROP and CREATE
        ' while the scratch database may not exist.
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Scalar(ByVal sql As String) As Object
        Using c As New MySqlConnection(ServerText & "database=" & ScratchDb)
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                ' Returns the first column of the first row, or Nothing when the query returns no
                ' row.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A year database with an entry pad (purchase voucher, quality, pcs, metres, rate, amount =
    ''' metres x rate), the grey purchase menu's account 55, weaver 7 and quality 5, and grey
    ''' purchase voucher 3 (bill 10) of two takas, 100 m and 80 m at 50. Check runs in en-GB with
    ''' an MDI window; a message box shown fails it.
    ''' </summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form))
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' en-GB makes the forms read dd/MM dates; the old culture is put back in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Dim shown As New List(Of String)
        ' A Windows Forms timer ticks while a modal box runs its own message loop, so a box shown
        ' during check is caught within about 200 ms.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        ' Before closing a box the timer joins all its string
                                        ' fields into shown, so the box's text survives for the
                                        ' failure report.
                                        If f.Modal Then shown.Add(String.Join(" ", f.GetType.GetFields(Flags).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))))) : f.Close()
                                    Next
                                End Sub
        closer.Start()
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", "")
        Try
            Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            ' Walks up from the test binaries until the schema script is found.
            While Not IO.File.Exists(IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", "table.sql"))
                dir = dir.Parent
            End While
            Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb) With {.UseShellExecute = False, .RedirectStandardInput = True}
            Using p As Process = Process.Start(psi)
                p.StandardInput.Write(IO.File.ReadAllText(IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", "table.sql")))
                p.StandardInput.Close()
                ' Closing input ends the script so the client can exit, and WaitForExit keeps the
                ' seed from running before the schema is complete.
                p.WaitForExit()
            End Using
            ' ac_post is added only when missing, so this works whether or not the script defines
            ' it. The amount column's formula QTY;*;RATE gives 100 m at 50 = 5000. Takas 1 and 2
            ' belong to bill 10, 100 m and 80 m at 50, together the 180 m of its item line.
            Exec("ALTER TABLE inputdesign_master ADD COLUMN IF NOT EXISTS ac_post VARCHAR(20) NOT NULL DEFAULT '1';" &
                 "INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net, rep_party_ac) VALUES (1,'0','0','0');" &
                 "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                 " (1,1,'1','pur voucher','PUR_VOUCHER','varchar','0','1','0','','1','60',60,'0'), (2,1,'2','quality','DESC1','varchar','0','1','0','','1','150',150,'0')," &
                 " (3,1,'3','pcs','PCS','int','0','1','1','','1','50',50,'0'), (4,1,'4','mtrs','QTY','double','2','1','1','','1','80',80,'0')," &
                 " (5,1,'5','rate','RATE','double','2','1','0','','1','80',80,'0'), (6,1,'6','amount','AMOUNT','double','2','0','1','QTY;*;RATE','1','90',90,'0');" &
                 "INSERT INTO companymaster (trnasid, coname, fromdt, todate, decimals) VALUES (1,'CO','2026-04-01','2027-03-31','2');" &
                 "INSERT INTO accountmaster (trnasid, acname, accode) VALUES (7,'WEAVER','W1'),(55,'GREY PURCHASE A/C','GP'),(60,'PURCHASE RETURN A/C','PR');" &
                 "INSERT INTO itemmaster (trnasid, itemname) VALUES (5,'GREY');" &
                 "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate, takacleared) VALUES (10,'3',1,101,7,55,'GP-3','2026-05-01','0');" &
                 "INSERT INTO btrans (trnasid, billtransid, billid, desc1, itemcode, qty) VALUES ('000000000010.001',10,10,'GREY',5,180);" &
                 "INSERT INTO takas (trnasid, trtype, takarow, uid, billid, ubillid, itemcode, pcs, qty, rate, taka) VALUES " &
                 "(1,'GPUR','000000000000010.001','000000000000010.001','10',10,'5',1,100,50,1),(2,'GPUR','000000000000010.002','000000000000010.002','10',10,'5',1,80,50,1);")
            ' Passed to each form as its parent; it is shown first and disposed once check ends.
            Using parent As New Form With {.IsMdiContainer = True}
                parent.Show()
                Try
                    check(parent)
                Catch ex As Exception When shown.Count > 0
                    Throw New Exception(String.Join(" | ", shown), ex)
                End Try
            End Using
            ' A box closed by the timer fails the test even when check itself passed.
            Assert.True(shown.Count = 0, String.Join(" | ", shown))
        Finally
            ' The timer is stopped first so it cannot close forms during teardown; the culture and
            ' the DROP are restored whatever happened above.
            closer.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & ScratchDb, "")
        End Try
    End Sub

    ''' <summary>
    ''' A taka-wise return: purchase voucher 3 typed on the line lists its pending takas; the one
    ''' ticked becomes the line (100 m at 50) and is saved as a GOUT taka pointing at the purchased
    ''' one, the weaver debited. The voucher stays open while 80 m are left; the return opened
    ''' again shows its taka ticked and the purchase's other taka still pending.
    ''' </summary>
    <Fact>
    Public Sub TakaWiseReturn_SendsBackTheTickedTakaOfThePurchaseVoucher_AndLoadsBack()
        InYear(Sub(parent)
                   Dim f As New purchreturn.pReturnTaka(parent, ScratchDb, 1, "2026-2027", 1, 1)
                   Try
                       f.ShowMeNow("GREY RETURN", 60, 601, "PURCHASE RETURN A/C", 1, 55, 0)
                       Assert.Equal("New Purchase Return of GREY RETURN [ Voucher 1 ]", f.Text)
                       ' The party's account id sits in the box's Tag; 7 is the weaver, the party
                       ' of purchase bill 10.
                       Member(Of TextBox)(f, "txt_Account").Tag = 7
                       Dim entry As C1FlexGrid = Member(Of C1FlexGrid)(f, "flx_Entry")
                       entry(1, "PUR_VOUCHER") = "3"
                       Run(f, "ShowTakaEntry", True, "3", 1, "")
                       Dim vouchers As C1FlexGrid = Member(Of C1FlexGrid)(f, "flx_p_vhers")
                       ' A header row plus voucher 3.
                       Assert.Equal(2, vouchers.Rows.Count)
                       vouchers.SetCellCheck(1, 1, CheckEnum.Checked)
                       ' Setting the check in code does not raise AfterEdit, so the handler is
                       ' called by hand for row 1, column 1.
                       Run(f, "flx_p_vhers_AfterEdit", vouchers, New RowColEventArgs(1, 1))
                       Dim takas As C1FlexGrid = Member(Of C1FlexGrid)(f, "flx_taka_Entry")
                       ' A header row plus the two takas of bill 10, 100 m and 80 m.
                       Assert.Equal(3, takas.Rows.Count)
                       ' FindRow searches the uid column from row 1 for an exact match, giving the
                       ' row of the 100 m taka whatever order the takas arrived in.
                       Dim first As Integer = takas.FindRow("000000000000010.001", 1, takas.Cols("uid").Index, False, True, False)
                       takas.SetCellCheck(first, takas.Cols("SEL").Index, CheckEnum.Checked)
                       Run(f, "btn_o_ok_Click", Nothing, EventArgs.Empty)
                       Assert.Equal(100.0, Val(entry.GetDataDisplay(1, "QTY")))
                       Assert.Equal(5000.0, Val(entry.GetDataDisplay(1, "AMOUNT")))

                       Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                       ' The saved return is the only bill of menu 601 in the fresh database.
                       Dim billID As Integer = CInt(Scalar("SELECT trnasid FROM billmaster WHERE menutype=601"))
                       Assert.Equal(5000D, CDec(Scalar("SELECT netamount FROM billmaster WHERE trnasid=" & billID)))
                       ' The goods go back out of stock, as the return's takas do.
                       Assert.Equal("100 0", Scalar("SELECT CONCAT(ROUND(sqty), ' ', ROUND(pqty)) FROM btrans WHERE qty=100 AND billtransid=" & billID).ToString)
                       ' contakarow ties the GOUT taka to the purchased taka it sends back.
                       Assert.Equal("000000000000010.001", Scalar("SELECT contakarow FROM takas WHERE trtype='GOUT' AND billid='" & billID & "'").ToString)
                       Assert.Equal(10, CInt(Scalar("SELECT ubillid FROM takas WHERE trtype='GOUT'")))
                       ' takacleared stays 0 while the 80 m taka of bill 10 is still pending.
                       Assert.Equal("0", Scalar("SELECT takacleared FROM billmaster WHERE trnasid=10").ToString)
                       ' The weaver (7) carries the whole 5000 as debit.
                       Assert.Equal(5000D, CDec(Scalar("SELECT SUM(dramount) FROM garretra WHERE billid=" & billID & " AND actrnasid=7")))

                       ' Voucher 1 is the number shown in the title when the return was first
                       ' opened.
                       Member(Of TextBox)(f, "txt_VucherNo").Text = "1"
                       Assert.True(CBool(Run(f, "PrepareToLoadExistedBill")))
                       Assert.Equal(1, Member(Of DataTable)(f, "TAKA_TABLE").Rows.Count)
                       Assert.Equal(100.0, Val(entry.GetDataDisplay(1, "QTY")))
                       Run(f, "GetTakaRows", 1, 3, True, "")
                       Assert.Equal(3, takas.Rows.Count)
                       Dim other As Integer = takas.FindRow("000000000000010.002", 1, takas.Cols("uid").Index, False, True, False)
                       ' With the takas in rows 1 and 2, 3 - other is the row of the returned 100
                       ' m taka: if other is 2, row 1 must be ticked, and the reverse.
                       Assert.Equal(CheckEnum.Checked, takas.GetCellCheck(3 - other, takas.Cols("SEL").Index))
                       Assert.Equal(CheckEnum.Unchecked, takas.GetCellCheck(other, takas.Cols("SEL").Index))
                   Finally
                       ' Closing in Finally keeps a failed check from leaving the form open inside
                       ' the parent.
                       f.Close()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' A debit note (menu 801) opened as the menus open it: no takas picked, its line naming
    ''' purchase bill 10 is saved with a GOUT taka of that bill; the weaver is debited.
    ''' </summary>
    <Fact>
    Public Sub DebitNote_SavesItsLineAndTheTakaOfThePurchaseBillItNames()
        InYear(Sub(parent)
                   ' Unlike pReturnTaka, this form takes 55, the grey purchase account, as an
                   ' extra constructor argument.
                   Dim f As New purchreturn.purchreturnfrm(parent, ScratchDb, 1, "2026-2027", 1, 1, 55)
                   Try
                       f.ShowMeNow("DEBIT NOTE", 60, 801, "PURCHASE RETURN A/C")
                       Assert.StartsWith("New Debit Note of DEBIT NOTE", f.Text)
                       ' Not taka-wise, so no takas are picked before saving.
                       Assert.False(Member(Of Boolean)(f, "TAKAWISE_ENTRY"))
                       Member(Of TextBox)(f, "txt_Account").Tag = 7
                       Dim entry As C1FlexGrid = Member(Of C1FlexGrid)(f, "flx_Entry")
                       entry(1, "DESC1") = "GREY" : entry(1, "ITEMCODE") = 5 : entry(1, "PCS") = 1
                       ' PUR_BILL_ID names purchase bill 10, which the saved GOUT taka carries as
                       ' ubillid.
                       entry(1, "QTY") = 40 : entry(1, "RATE") = 50 : entry(1, "PUR_BILL_ID") = 10
                       ' Works out the line amount by formula, 40 x 50 = 2000, and then the net
                       ' amount that the saved bill must show.
                       Run(f, "EvaluatateFormulaAndTotals", 1, entry)
                       Run(f, "CalculateNETAmount", True)
                       Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                       Dim billID As Integer = CInt(Scalar("SELECT trnasid FROM billmaster WHERE menutype=801"))
                       Assert.Equal(2000D, CDec(Scalar("SELECT netamount FROM billmaster WHERE trnasid=" & billID)))
                       ' The line's 40 m reaches the GOUT taka tied to bill 10 and to this debit
                       ' note.
                       Assert.Equal(40D, CDec(Scalar("SELECT qty FROM takas WHERE trtype='GOUT' AND ubillid=10 AND billid='" & billID & "'")))
                       Assert.Equal(2000D, CDec(Scalar("SELECT SUM(dramount) FROM garretra WHERE billid=" & billID & " AND actrnasid=7")))
                   Finally
                       f.Close()
                   End Try
               End Sub)
    End Sub

End Class
