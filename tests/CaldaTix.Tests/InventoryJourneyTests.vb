Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Faults met using the Inventories of a TRADERS company end to end, each through the window's own
''' path on a scratch year database (table.sql). Needs MariaDB on 127.0.0.1:3310.
''' </summary>
Public Class InventoryJourneyTests

    Private Const YearDb As String = "garretra_invjourney_t"

    ''' <summary>Runs check on a fresh year database; titles of modal boxes shown meanwhile go to shown.</summary>
    Private Shared Sub InYear(ByVal check As Action(Of List(Of String)))
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Dim shown As New List(Of String)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then
                                            shown.Add(f.Text & ": " & String.Join(" ", f.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f)))))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        NewYearDatabase(YearDb)
        Try
            Exec(YearDb, "INSERT INTO companymaster (trnasid, coname, coayear, decimals, fromdt, todate) VALUES (1,'JOURNEY TEXTILES','2095-2096','2','2095-04-01','2096-03-31');")
            check(shown)
        Finally
            closer.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("", "DROP DATABASE IF EXISTS " & YearDb)
        End Try
    End Sub

    ''' <summary>
    ''' Taka inward: choosing a party whose days field (accountmaster.percentage) is left empty, as the
    ''' default rows and a new account have it, takes 0 days and the account's dhara, with no error box.
    ''' </summary>
    <Fact>
    Public Sub TakaInward_PartyWithoutDays_TakesZeroDaysAndItsDhara()
        InYear(Sub(shown)
                   Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, acdhara) VALUES (12,'SHREE DYEING MILL','SD1',1,'5');")
                   Dim f As New GARRETRA.Inventories.frmTakaInward(Nothing, YearDb, 1, "2095-2096", 1, 0)
                   Try
                       Run(f, "SetAccountMiscInfo", 12)
                       Dim misc As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Misc_Defalt"), C1.Win.C1FlexGrid.C1FlexGrid)
                       Assert.True(shown.Count = 0, String.Join(" | ", shown))
                       Assert.Equal("5", misc.Item(2, 1).ToString)
                       Assert.Equal(0, CInt(Member(f, "_SDays")))
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Mill outward: the taka just ticked in the list (its row still being edited in the grid, as after
    ''' a click) goes on the challan; it is not refused as "nothing selected".
    ''' </summary>
    <Fact>
    Public Sub MillOutward_TheTakaJustTicked_IsSaved()
        InYear(Sub(shown)
                   Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (12,'SHREE DYEING MILL','SD1',1,'purc');" &
                        "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'GREY RAYON');" &
                        "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, bill, billdate) VALUES (1,1,1,1101,12,'101','2095-06-05');" &
                        "INSERT INTO takas (trnasid, trtype, billid, uid, itemcode, qty, rate) VALUES (1,'gpur','1','U1','1',1000,50);")
                   Dim f As New millout.milloutfrm(Nothing, YearDb, 1, "2095-2096", 1, 0)
                   Try
                       f.ShowMeNow("MILL OUTWARD", 0, 3201, "", 1, 12, 0, 0)
                       Dim grid As DataGridView = CType(Member(f, "grd_takas"), DataGridView)
                       grid.CurrentCell = grid.Rows(0).Cells("sel")
                       grid.Rows(0).Cells("sel").Value = True
                       Assert.True(CInt(Run(f, "SaveChallan")) > 0)
                       Assert.True(shown.Count = 0, String.Join(" | ", shown))
                       Assert.Equal(1L, CLng(Rows(YearDb, "SELECT COUNT(*) FROM takas WHERE trtype='GOUT' AND contakarow='U1'").Rows(0)(0)))
                   Finally
                       f.Close()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Mill inward: the window takes the size its layout is made for (900 x 536, scaled to its font), so the bill and
    ''' entry grid are on screen, not a window cut to the default size.
    ''' </summary>
    <Fact>
    Public Sub MillInward_OpensAtTheSizeOfItsLayout()
        InYear(Sub(shown)
                   Dim f As New millin.millinfrm(Nothing, YearDb, 1, "2095-2096", 1, 0)
                   Try
                       Assert.True(f.ClientSize.Width >= 900 AndAlso f.ClientSize.Height >= 536, f.ClientSize.ToString)
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Mill inward: typing the first letter of the mill in the party box picks the mill (a creditor,
    ''' not a broker); the account list is not cut down to brokers.
    ''' </summary>
    <Fact>
    Public Sub MillInward_PartyBox_FindsTheMill()
        InYear(Sub(shown)
                   Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (12,'SHREE DYEING MILL','SD1',1,'purc');")
                   Dim f As New millin.millinfrm(Nothing, YearDb, 1, "2095-2096", 1, 0)
                   Try
                       Dim party As TextBox = CType(Member(f, "txt_Account"), TextBox)
                       party.Text = "S"
                       Run(f, "txt_Account_TextChanged", party, EventArgs.Empty)
                       Assert.Equal(12, CInt(party.Tag))
                       Assert.Equal("SHREE DYEING MILL", party.Text)
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Mill inward on an entry pad without a lot column (the default pad of tabledata.sql): saving
    ''' the line's received piece and updating the mill's lots run without an error box, the piece
    ''' kept with its consumed quantity.
    ''' </summary>
    <Fact>
    Public Sub MillInward_PadWithoutLotColumn_SavesItsPieceWithoutError()
        InYear(Sub(shown)
                   Exec(YearDb, "INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net, rep_party_ac) VALUES (1,'0','1','0');" &
                        "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                        " (1,1,'1','item','DESC1','varchar','0','1','0','','1','150',150,'0'), (2,1,'2','pcs','PCS','int','0','1','1','','1','60',60,'0')," &
                        " (3,1,'3','qty','QTY','double','2','1','1','','1','80',80,'0'), (4,1,'4','con.qty','CONQTY','double','2','1','1','','1','80',80,'0')," &
                        " (5,1,'5','rate','RATE','double','2','1','0','','1','80',80,'0'), (6,1,'6','amount','AMOUNT','double','2','0','1','QTY;*;RATE','1','90',90,'0');")
                   Dim f As New millin.millinfrm(Nothing, YearDb, 1, "2095-2096", 1, 1)
                   Try
                       f.ShowMeNow("MILL INWARD", 0, 4101, "", 0, 0, 0)
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       CType(Member(f, "txt_Account"), TextBox).Tag = 12
                       g(1, "DESC1") = "DYED RAYON" : g(1, "ItemCode") = 2 : g(1, "PCS") = 1 : g(1, "QTY") = 950 : g(1, "CONQTY") = 1000
                       Run(f, "EditUpdate")
                       Run(f, "SaveTakas", False, 3)
                       Assert.True(shown.Count = 0, String.Join(" | ", shown))
                       Assert.Equal("GINW|1000|950", Rows(YearDb, "SELECT CONCAT(trtype,'|',ROUND(cqty),'|',ROUND(qty)) FROM takas WHERE billid='3'").Rows(0)(0).ToString)
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Mill inward: editing bill 3 whose second line's piece fails to save (a line without its taka
    ''' number) shows the error and keeps the piece the bill had, not the first new line.
    ''' </summary>
    <Fact>
    Public Sub MillInward_PieceThatFailsToSave_KeepsTheBillsPieces()
        InYear(Sub(shown)
                   Exec(YearDb, "INSERT INTO inputdesign_master (trnasid, singlepost, rndoff_net, rep_party_ac) VALUES (1,'0','1','0');" &
                        "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                        " (1,1,'1','lot no','LOTNO','varchar','0','1','0','','1','60',60,'0'), (2,1,'2','item','DESC1','varchar','0','1','0','','1','150',150,'0')," &
                        " (3,1,'3','pcs','PCS','int','0','1','1','','1','60',60,'0'), (4,1,'4','qty','QTY','double','2','1','1','','1','80',80,'0')," &
                        " (5,1,'5','rate','RATE','double','2','1','0','','1','80',80,'0'), (6,1,'6','amount','AMOUNT','double','2','0','1','QTY;*;RATE','1','90',90,'0');" &
                        "INSERT INTO takas (trnasid, trtype, billid, lotno, qty) VALUES (1,'GINW','3','OLD',500);")
                   Dim f As New millin.millinfrm(Nothing, YearDb, 1, "2095-2096", 1, 1)
                   Try
                       f.ShowMeNow("MILL INWARD", 0, 4101, "", 0, 0, 0)
                       Dim g As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                       If g.Rows.Count < 3 Then g.Rows.Count = 3
                       g(1, "TAKA") = 1 : g(1, "LOTNO") = "L1" : g(1, "DESC1") = "DYED RAYON" : g(1, "ItemCode") = 2 : g(1, "PCS") = 1 : g(1, "QTY") = 950
                       g(2, "LOTNO") = "L2" : g(2, "DESC1") = "DYED RAYON" : g(2, "ItemCode") = 2 : g(2, "PCS") = 1 : g(2, "QTY") = 40
                       Run(f, "EditUpdate")
                       SetField(f, "EditMode", True)
                       Run(f, "SaveTakas", False, 3)
                       Assert.Equal(1, shown.Count)
                       Assert.Equal("OLD|500", Rows(YearDb, "SELECT GROUP_CONCAT(CONCAT(lotno,'|',ROUND(qty))) FROM takas WHERE billid='3'").Rows(0)(0).ToString)
                   Finally
                       f.Close()
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Sale challan: typing the first letter of the customer in the party box picks the customer
    ''' (the only account starting so), with its TDS rate and days for the new challan.
    ''' </summary>
    <Fact>
    Public Sub SaleChallan_PartyBox_PicksTheCustomer()
        InYear(Sub(shown)
                   Exec(YearDb, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type, actds, acsdays) VALUES (13,'MUMBAI CLOTH HOUSE','MC1',1,'sale','1',30);")
                   Dim f As New salechallan.SaleChallanForm(Nothing, YearDb, 1, "2095-2096", 1, 0, 0)
                   Try
                       Dim party As TextBox = CType(Member(f, "txt_Account"), TextBox)
                       party.Text = "M"
                       Assert.Equal(13, CInt(party.Tag))
                       Assert.Equal("MUMBAI CLOTH HOUSE", party.Text)
                       Assert.Equal(30, CInt(Member(f, "_SDays")))
                       Assert.True(shown.Count = 0, String.Join(" | ", shown))
                   Finally
                       f.Dispose()
                   End Try
               End Sub)
    End Sub

End Class
