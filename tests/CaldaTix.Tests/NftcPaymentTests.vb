Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The NFTC payment slip (101 paymentnftc), the payment window the main window opens when NFTC is
''' on, on the default CASH PAYMENT menu of tabledata.sql: a cash payment keyed without an
''' instrument date.
''' </summary>
Public Class NftcPaymentTests

    Private Const Db As String = "entries_nftc_test"

    ''' <summary>
    ''' BETA MILLS is paid 500 in cash, the Inst. Date left as the new row has it: the slip, its line
    ''' and the postings are saved (BETA Dr / CASH Cr 500), and the slip opens again with its row.
    ''' </summary>
    <Fact>
    Public Sub CashPayment_WithoutAnInstrumentDate_SavesAndReopens()
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (21,'BETA MILLS','BM1',1,'PURC');")
                             Dim cash As String = Value(Db, "SELECT actrnasid FROM menumaster WHERE menutype=301")
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim f As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 f.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 Dim slip As String = CType(MiscDb.Member(f, "txt_Slip"), Control).Text
                                 Dim g As C1FlexGrid = Grid(f, "flx_main")
                                 g(1, g.Cols("Party").Index) = "BETA MILLS"
                                 g(1, g.Cols("partyid").Index) = 21
                                 g(1, g.Cols("amt").Index) = 500
                                 g(1, g.Cols("adjbill").Index) = "0"
                                 g.Row = 1
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 Assert.Equal("500|" & Date.Today.ToString("yyyy/MM/dd"), Value(Db, "SELECT CONCAT(ROUND(amount),'|',instdate) FROM recdtrn WHERE mnutype=301"))
                                 Assert.Equal("1", Value(Db, "SELECT COUNT(*) FROM recdtrn_trans"))
                                 Assert.Equal({"BETA MILLS|500|0", "CASH|0|500"},
                                              Values(Db, "SELECT CONCAT(a.acname,'|',ROUND(g.dramount),'|',ROUND(g.cramount)) FROM garretra g JOIN accountmaster a ON (a.trnasid=g.actrnasid) WHERE g.menutype=301 ORDER BY a.acname"))
                                 f.Close()

                                 Dim again As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 again.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 CType(MiscDb.Member(again, "txt_Slip"), Control).Text = slip
                                 MiscDb.Run(again, "LoadSlipData", False)
                                 Dim g2 As C1FlexGrid = Grid(again, "flx_main")
                                 Assert.Equal("BETA MILLS|500|" & Today(), g2.GetDataDisplay(1, g2.Cols("Party").Index) & "|" & Val(g2.GetDataDisplay(1, g2.Cols("amt").Index)) & "|" & g2.GetDataDisplay(1, g2.Cols("instdate").Index))
                                 ' The slip box asks before it loads a slip typed into it (answered here by the call above).
                                 Assert.True(shown.All(Function(s) s.Contains("Slip already exist")), String.Join(" | ", shown))
                                 again.Close()
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' The Inst. Date cleared before the save: the row is saved once with the row's date as its
    ''' instrument date, a second save of the row rewrites it, and the slip opens again.
    ''' </summary>
    <Fact>
    Public Sub CashPayment_InstrumentDateCleared_SavedOnceAndReopens()
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (21,'BETA MILLS','BM1',1,'PURC');")
                             Dim cash As String = Value(Db, "SELECT actrnasid FROM menumaster WHERE menutype=301")
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim f As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 f.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 Dim slip As String = CType(MiscDb.Member(f, "txt_Slip"), Control).Text
                                 Dim g As C1FlexGrid = Grid(f, "flx_main")
                                 g(1, g.Cols("Party").Index) = "BETA MILLS"
                                 g(1, g.Cols("partyid").Index) = 21
                                 g(1, g.Cols("amt").Index) = 500
                                 g(1, g.Cols("adjbill").Index) = "0"
                                 g(1, g.Cols("instdate").Index) = ""
                                 g.Row = 1
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 g.Row = 1
                                 CType(MiscDb.Member(f, "btn_Save"), Button).PerformClick()
                                 Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                 Assert.Equal({"500|" & Date.Today.ToString("yyyy/MM/dd")}, Values(Db, "SELECT CONCAT(ROUND(amount),'|',instdate) FROM recdtrn WHERE mnutype=301"))
                                 f.Close()

                                 Dim again As New GARRETRA.Transactions.paymentnftc(parent, Db, 1, Year, 2)
                                 again.ShowForNew(301, CInt(cash), "CASH", "CASH PAYMENT")
                                 CType(MiscDb.Member(again, "txt_Slip"), Control).Text = slip
                                 MiscDb.Run(again, "LoadSlipData", False)
                                 Dim g2 As C1FlexGrid = Grid(again, "flx_main")
                                 Assert.Equal("BETA MILLS|" & Today(), g2.GetDataDisplay(1, g2.Cols("Party").Index) & "|" & g2.GetDataDisplay(1, g2.Cols("instdate").Index))
                                 again.Close()
                             End Using
                         End Sub)
    End Sub

End Class
