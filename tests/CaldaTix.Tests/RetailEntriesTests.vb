' Enters retail sale and sale-return bills through their own windows and checks what Save stores.
' Each test runs inside InYear, whose shown list the assertions treat as the texts of the dialogs
' raised. The test seeds a customer, two items and two menus, hosts the bill window in an MDI
' parent, sets the party, keys the lines with KeyLines and clicks Save. The assertions then query
' the bill, the ledger postings and the stock lines. The profit and product-stock reports run over
' the bills saved earlier in the same test, so they depend on those entries.
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' Retail bills (099 Salesfrm, 097 sretrnfrm) typed on the default sales pad of tabledata.sql and
''' saved with the window's Save: what they post and what they do to the stock. Items COTTON SAREE
''' (purchase rate 80) and SILK DUPATTA (200), customer ALPHA FABRICS.
''' </summary>
Public Class RetailEntriesTests

    Private Const Db As String = "entries_retail_test"

    Private Shared Sub Seed()
        ' The ids fixed here are the ones the tests key in: 20 is the party, and 11 and 12 are the
        ' item codes. The purchase rates 80 and 200 are what the profit report costs the sold
        ' items at.
        MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (20,'ALPHA FABRICS','AF1',1,'SALE');" &
                    "INSERT INTO itemmaster (trnasid, itemname, itemrate, itemsalerate, stock) VALUES (11,'COTTON SAREE',80,100,1),(12,'SILK DUPATTA',200,250,1);" &
                    "INSERT INTO menumaster (trnasid,menudesc,menutype,menu_for,parantmenu,actrnasid,templateid,shortentry) VALUES " &
                    "(40,'SALE RETAIL',202,'T','Sales',3,2,'3'),(41,'SRET RETAIL',702,'T','Sale Returns',6,2,'3');")
    End Sub

    ''' <summary>Types COTTON and SILK lines on the bill's entry grid and works out their amounts.</summary>
    Private Shared Sub KeyLines(ByVal frm As Object, ByVal cotton As Integer, ByVal silk As Integer, ByVal evaluate As Action(Of Integer))
        Dim g As C1FlexGrid = Grid(frm, "flx_Entry")
        While g.Rows.Count < 3
            g.Rows.Add()
        End While
        g(1, "ITEMCODE") = 11 : g(1, "DESC1") = "COTTON SAREE" : g(1, "QTY") = cotton : g(1, "RATE") = 100
        g(2, "ITEMCODE") = 12 : g(2, "DESC1") = "SILK DUPATTA" : g(2, "QTY") = silk : g(2, "RATE") = 250
        ' The caller's evaluate step recomputes each keyed line and the bill totals after the
        ' cells have been written directly.
        evaluate(1) : evaluate(2)
    End Sub

    ''' <summary>ALPHA buys COTTON 10 @ 100 and SILK 4 @ 250: the customer is debited 2000, the sales book credited.</summary>
    <Fact>
    Public Sub RetailSale_DebitsTheCustomerAndCreditsTheSalesBook()
        InYear(Db, True, Sub(shown)
                             Seed()
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim frm As New GARRETRA.Retail.Salesfrm(Db, 1, Year, 2, 2)
                                 frm.XShow(parent, "SALE RETAIL", 3, 202, "SALES")
                                 CType(MiscDb.Member(frm, "lueParty"), Object).EditValue = 20
                                 KeyLines(frm, 10, 4, Sub(r) MiscDb.Run(frm, "EvaluatateFormulaAndTotals", r))
                                 ' PerformClick runs the same Save path that a user's click would.
                                 CType(MiscDb.Member(frm, "btnSave"), Object).PerformClick()
                                 ' The bill's print dialog, and no printer here.
                                 Assert.True(shown.All(Function(s) s.StartsWith("Print:") OrElse s.Contains("No printers")), String.Join(" | ", shown))
                                 ' 10 × 100 + 4 × 250 = 1000 + 1000 = 2000 net.
                                 Assert.Equal("2000", Value(Db, "SELECT ROUND(netamount) FROM billmaster WHERE menutype=202"))
                                 ' Ordering by account name puts the customer's debit row before
                                 ' the sales book's credit row.
                                 Assert.Equal({"ALPHA FABRICS|2000|0", "SALES A/C|0|2000"},
                                              Values(Db, "SELECT CONCAT(a.acname,'|',ROUND(g.dramount),'|',ROUND(g.cramount)) FROM garretra g JOIN accountmaster a ON (a.trnasid=g.actrnasid) WHERE g.menutype=202 ORDER BY a.acname"))
                                 frm.Close()
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' The retailers' profit report of that sale: each item costs its purchase rate (COTTON 10 x 80,
    ''' SILK 4 x 200), so each line of 1000 has cost 800 and profit 200.
    ''' </summary>
    <Fact>
    Public Sub RetailProfit_CostsTheSoldItemsAtTheirPurchaseRate()
        InYear(Db, True, Sub(shown)
                             Seed()
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim frm As New GARRETRA.Retail.Salesfrm(Db, 1, Year, 2, 2)
                                 frm.XShow(parent, "SALE RETAIL", 3, 202, "SALES")
                                 CType(MiscDb.Member(frm, "lueParty"), Object).EditValue = 20
                                 KeyLines(frm, 10, 4, Sub(r) MiscDb.Run(frm, "EvaluatateFormulaAndTotals", r))
                                 CType(MiscDb.Member(frm, "btnSave"), Object).PerformClick()
                                 frm.Close()
                             End Using
                             ' Runs over the bill saved above, limited to company 1.
                             Using w As New GARRETRA.Printing.retl_profit(Db)
                                 CType(MiscDb.Member(w, "TXT_DT_FROM"), Object).EditValue = New Date(2026, 4, 1)
                                 CType(MiscDb.Member(w, "TXT_DT_TO"), Object).EditValue = New Date(2027, 3, 31)
                                 CType(MiscDb.Member(w, "CMB_COMPANY"), Object).SetEditValue("1")
                                 ' SALEAMT per item is quantity times the keyed rate: COTTON 10 ×
                                 ' 100 and SILK 4 × 250, each 1000.
                                 Dim t As DataTable = w.GetReportData()
                                 Assert.Equal({"COTTON SAREE|1000|800|200", "SILK DUPATTA|1000|800|200"},
                                              t.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("ITEM"), CDec(r("SALEAMT")).ToString("0"), CDec(r("COST")).ToString("0"), CDec(r("PROFIT")).ToString("0"))).ToArray())
                             End Using
                         End Sub)
    End Sub

    ''' <summary>ALPHA returns COTTON 2 and SILK 1: the goods come back into stock.</summary>
    <Fact>
    Public Sub RetailSalesReturn_BringsTheGoodsBackIntoStock()
        InYear(Db, True, Sub(shown)
                             Seed()
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim frm As New GARRETRA.Retail.sretrnfrm(Db, 1, Year, 2, 2)
                                 frm.XShow(parent, "SRET RETAIL", 6, 702, "SALES RETURN")
                                 CType(MiscDb.Member(frm, "lueParty"), Object).EditValue = 20
                                 ' Taken from pretrnfrm because the method is declared there.
                                 ' Invoking it on an sretrnfrm works only because the return
                                 ' window is a pretrnfrm.
                                 Dim evaluate As Reflection.MethodInfo = GetType(GARRETRA.Retail.pretrnfrm).GetMethod("EvaluatateFormulaAndTotals", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                 KeyLines(frm, 2, 1, Sub(r) evaluate.Invoke(frm, {r}))
                                 CType(MiscDb.Member(frm, "btnSave"), Object).PerformClick()
                                 ' Every dialog raised by this save must be an out-of-stock
                                 ' message; any other text fails the test and is listed in the
                                 ' failure message.
                                 Assert.True(shown.All(Function(s) s.Contains("Out of Stock")), String.Join(" | ", shown))
                                 ' Return lines are stored as inward quantity (pqty 2 and 1, sqty
                                 ' 0), which is what puts the goods back into stock.
                                 Assert.Equal({"11|2|0", "12|1|0"}, Values(Db, "SELECT CONCAT(itemcode,'|',ROUND(pqty),'|',ROUND(sqty)) FROM btrans WHERE menu_type=702 ORDER BY itemcode"))
                                 ' 2 × 100 + 1 × 250 = 450, credited to the customer and debited
                                 ' to the sales return book.
                                 Assert.Equal({"ALPHA FABRICS|0|450", "SALES RETURN A/C|450|0"},
                                              Values(Db, "SELECT CONCAT(a.acname,'|',ROUND(g.dramount),'|',ROUND(g.cramount)) FROM garretra g JOIN accountmaster a ON (a.trnasid=g.actrnasid) WHERE g.menutype=702 ORDER BY a.acname"))
                                 frm.Close()
                                 ' Inventory Reports > Product Stock reads the returned lines (their TAKA a whole number).
                                 IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "PROSTOK"))
                                 Dim stock As New GARRETRA.Printing.xtraProStock(Db)
                                 stock.xShow(parent, 1, -17, IO.Path.GetTempPath(), "", 2)
                                 CType(ReportYearDb.Member(stock, "rbStkOn"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 1
                                 ' Preview builds the report; PageText then reads the rendered
                                 ' text of the report held in the window's private field.
                                 ReportLayoutsTests.Btn(stock, "btnPreview").PerformClick()
                                 Dim page As List(Of String) = ReportLayoutsTests.PageText(CType(ReportYearDb.Member(stock, "_xtraStokrep"), DevExpress.XtraReports.UI.XtraReport))
                                 stock.Close()
                                 ' Only the COTTON SAREE row is checked, and its two returned
                                 ' pieces appear as 2.00.
                                 ReportLayoutsTests.AssertRow(page, "COTTON SAREE", "", "0.00", "2.00", "0.00", "2.00")
                             End Using
                         End Sub)
    End Sub

End Class
