' Opens stock report parameter windows under an MDI parent, writes a few rows into the test
' database, runs each window's own button handler and reads figures from the report grid that
' handler opened. Each test goes through InYear with the Db database and receives shown, which
' collects the messages the windows displayed; an empty shown means the run raised none. Master
' rows (accounts, items, menus) go in before bills and their lines, and billdate is set with
' CURDATE() so each bill carries the day the test runs. ReportValue and the inline loops find rows
' in the newest SlReport by their Account or bill column.
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The stock registers of Final Reports (046): the stock consumption report and RG23D, opened as
''' the main window opens them (signed in as admin, user 2) and run with their own buttons; the
''' figures are read from the report window they show.
''' </summary>
Public Class StockRegisterTests

    ''' <summary>
    ''' Database every test fills and every parameters window is opened on.
    ''' </summary>
    Private Const Db As String = "entries_registers_test"

    ''' <summary>The report window (SlReport) the parameters window opened, and the value of a column on the row of an account.</summary>
    Private Shared Function ReportValue(ByVal account As String, ByVal column As String) As Object
        ' The last SlReport in Application.OpenForms is taken as the one the button just opened,
        ' since earlier report windows of the run may still be open.
        Dim rpt As ReportDesignerIxvezo.SlReport = Application.OpenForms.OfType(Of ReportDesignerIxvezo.SlReport).Last()
        For Each oRow In rpt.oGrid.DataRows
            ' Convert.ToString turns a null or DBNull cell into an empty string, so blank Account
            ' cells never match; the first matching row wins.
            If Convert.ToString(oRow.Cells("Account").Value) = account Then Return oRow.Cells(column).Value
        Next
        ' No matching row gives Nothing, which CDec in the callers turns into 0.
        Return Nothing
    End Function

    ''' <summary>
    ''' A grey purchase of 100 m lying at the shop, nothing sent to the mill: what came in is still
    ''' in stock, so nothing was consumed.
    ''' </summary>
    <Fact>
    Public Sub StockConsumption_GreyStillAtTheShop_IsNoConsumption()
        InYear(Db, False, Sub(shown)
                              ' Account 2 is the purchase account (mnuactransid) and 5 the party
                              ' (actrnasid); menu type 1101 is the INWARD menu that both bill and
                              ' line point to.
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname) VALUES (2,'GREY PURCHASE'),(5,'SHYAM');" &
                                          "INSERT INTO itemmaster (trnasid, itemname, stock) VALUES (1,'GREY',1);" &
                                          "INSERT INTO menumaster (trnasid, menudesc, menutype, trans_type) VALUES (1,'GREY PURCHASE',1101,'INWARD');" &
                                          "INSERT INTO billmaster (trnasid, coid, menutype, mnuactransid, actrnasid, billdate, netamount) VALUES (1,1,1101,2,5,CURDATE(),5000);" &
                                          "INSERT INTO btrans (trnasid, billtransid, itemcode, ppcs, pqty, companyid, menu_type) VALUES ('000000000001.001',1,1,4,100,1,1101);")
                              Using parent As New Form With {.IsMdiContainer = True}
                                  parent.Show()
                                  Dim f As New ReportDesignerIxvezo.frmStockConsumptionReport(Db)
                                  f.LoadMe(parent, 1, 0, Year, 2)
                                  ' Runs the window's Button1_Click by name with the form as
                                  ' sender, as its own button would.
                                  MiscDb.Run(f, "Button1_Click", f, EventArgs.Empty)
                                  Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                  ' 100 m came in and none left the shop, so closing at shop is
                                  ' 100 and consumption 100 - 100 = 0.
                                  Assert.Equal(100D, CDec(ReportValue("Closing Grey at Shop", "Qty")))
                                  Assert.Equal(0D, CDec(ReportValue("Consumption", "Qty")))
                              End Using
                          End Sub)
    End Sub

    ''' <summary>
    ''' Two grey purchase bills of the same account, 5000 (two lines) and 3000: the account's
    ''' inward amount is the two bills together.
    ''' </summary>
    <Fact>
    Public Sub StockConsumption_TwoBillsOfOneAccount_InwardAmountIsBothBills()
        InYear(Db, False, Sub(shown)
                              ' Bill 1 has two lines of 50 m and bill 2 one line of 30 m.
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname) VALUES (2,'GREY PURCHASE'),(5,'SHYAM');" &
                                          "INSERT INTO itemmaster (trnasid, itemname, stock) VALUES (1,'GREY',1);" &
                                          "INSERT INTO menumaster (trnasid, menudesc, menutype, trans_type) VALUES (1,'GREY PURCHASE',1101,'INWARD');" &
                                          "INSERT INTO billmaster (trnasid, coid, menutype, mnuactransid, actrnasid, billdate, netamount) VALUES (1,1,1101,2,5,CURDATE(),5000),(2,1,1101,2,5,CURDATE(),3000);" &
                                          "INSERT INTO btrans (trnasid, billtransid, itemcode, ppcs, pqty, companyid, menu_type) VALUES ('000000000001.001',1,1,2,50,1,1101),('000000000001.002',1,1,2,50,1,1101),('000000000002.001',2,1,1,30,1,1101);")
                              Using parent As New Form With {.IsMdiContainer = True}
                                  parent.Show()
                                  Dim f As New ReportDesignerIxvezo.frmStockConsumptionReport(Db)
                                  f.LoadMe(parent, 1, 0, Year, 2)
                                  MiscDb.Run(f, "Button1_Click", f, EventArgs.Empty)
                                  Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                  ' Quantity is summed over every line: 50 + 50 + 30 = 130.
                                  Assert.Equal(130D, CDec(ReportValue("GREY PURCHASE", "Qty")))
                                  ' Amount is the bills' net amounts, 5000 + 3000 = 8000; counting
                                  ' bill 1 once per line would give 13000 instead.
                                  Assert.Equal(8000D, CDec(ReportValue("GREY PURCHASE", "Amount")))
                              End Using
                          End Sub)
    End Sub

    ''' <summary>
    ''' The grey stock report of one quality: a purchase bill of 100 m of GREY and 40 m of another
    ''' quality shows 100 m inward for its account.
    ''' </summary>
    <Fact>
    Public Sub StockReports_OfOneQuality_ShowsThatQualitysInward()
        InYear(Db, False, Sub(shown)
                              ' Item 2 is a second quality on the same bill, 40 m, which the
                              ' filter below has to leave out.
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname) VALUES (2,'GREY PURCHASE'),(5,'SHYAM');" &
                                          "INSERT INTO itemmaster (trnasid, itemname, stock) VALUES (1,'GREY',1),(2,'RAYON',1);" &
                                          "INSERT INTO menumaster (trnasid, menudesc, menutype, trans_type) VALUES (1,'GREY PURCHASE',1101,'INWARD');" &
                                          "INSERT INTO billmaster (trnasid, coid, menutype, mnuactransid, actrnasid, billdate, netamount) VALUES (1,1,1101,2,5,CURDATE(),5000);" &
                                          "INSERT INTO btrans (trnasid, billtransid, itemcode, ppcs, pqty, companyid, menu_type) VALUES ('000000000001.001',1,1,4,100,1,1101),('000000000001.002',1,2,2,40,1,1101);")
                              Using parent As New Form With {.IsMdiContainer = True}
                                  parent.Show()
                                  Dim f As New ReportDesignerIxvezo.frmStockReports(Db)
                                  f.LoadMe(parent, 1, 0, Year, 2)
                                  ' Both filters are SQL-style lists: account 2 in strs and item 1
                                  ' in StrQty.
                                  MiscDb.SetField(f, "strs", "( 2 )")
                                  MiscDb.SetField(f, "StrQty", "( 1 )")
                                  MiscDb.Run(f, "Button1_Click", f, EventArgs.Empty)
                                  Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                  ' 100 rather than 140: only item 1's line passes the quality
                                  ' filter.
                                  Assert.Equal(100D, CDec(ReportValue("GREY PURCHASE", "Inward")))
                              End Using
                          End Sub)
    End Sub

    ''' <summary>
    ''' The stock consumption report of one quality: a grey purchase bill of 100 m of GREY and 40 m
    ''' of RAYON shows 100 m inward for its account when GREY alone is chosen.
    ''' </summary>
    <Fact>
    Public Sub StockConsumption_OfOneQuality_ShowsThatQualitysInward()
        InYear(Db, False, Sub(shown)
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname) VALUES (2,'GREY PURCHASE'),(5,'SHYAM');" &
                                          "INSERT INTO itemmaster (trnasid, itemname, stock) VALUES (1,'GREY',1),(2,'RAYON',1);" &
                                          "INSERT INTO menumaster (trnasid, menudesc, menutype, trans_type) VALUES (1,'GREY PURCHASE',1101,'INWARD');" &
                                          "INSERT INTO billmaster (trnasid, coid, menutype, mnuactransid, actrnasid, billdate, netamount) VALUES (1,1,1101,2,5,CURDATE(),5000);" &
                                          "INSERT INTO btrans (trnasid, billtransid, itemcode, ppcs, pqty, companyid, menu_type) VALUES ('000000000001.001',1,1,4,100,1,1101),('000000000001.002',1,2,2,40,1,1101);")
                              Using parent As New Form With {.IsMdiContainer = True}
                                  parent.Show()
                                  Dim f As New ReportDesignerIxvezo.frmStockConsumptionReport(Db)
                                  f.LoadMe(parent, 1, 0, Year, 2)
                                  ' Only the quality is narrowed here; the account list keeps
                                  ' whatever the window loaded.
                                  MiscDb.SetField(f, "StrQty", "( 1 )")
                                  MiscDb.Run(f, "Button1_Click", f, EventArgs.Empty)
                                  Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                  ' GREY's 100 m alone; the 40 m of item 2 is left out, so the
                                  ' total is not 140.
                                  Assert.Equal(100D, CDec(ReportValue("GREY PURCHASE", "Qty")))
                              End Using
                          End Sub)
    End Sub

    ''' <summary>
    ''' The grey stock report from accounts in kg, month-wise: a purchase of 100 kg worth 5000 shows
    ''' 100 kg inward on the account's summary row as on its month's row.
    ''' </summary>
    <Fact>
    Public Sub StockReport_InKg_SummaryRowShowsTheKgInward()
        InYear(Db, False, Sub(shown)
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname) VALUES (2,'GREY PURCHASE'),(5,'SHYAM');" &
                                          "INSERT INTO itemmaster (trnasid, itemname, stock) VALUES (1,'GREY',1);" &
                                          "INSERT INTO menumaster (trnasid, menudesc, menutype, trans_type) VALUES (1,'GREY PURCHASE',1101,'INWARD');" &
                                          "INSERT INTO billmaster (trnasid, coid, menutype, mnuactransid, actrnasid, billdate, netamount) VALUES (1,1,1101,2,5,CURDATE(),5000);" &
                                          "INSERT INTO btrans (trnasid, billtransid, itemcode, ppcs, pqty, acc_value, companyid, menu_type) VALUES ('000000000001.001',1,1,4,100,5000,1,1101);")
                              Using parent As New Form With {.IsMdiContainer = True}
                                  parent.Show()
                                  Dim f As New ReportDesignerIxvezo.frmStockReport(Db)
                                  f.LoadMe(parent, 1, 0, Year, 2)
                                  ' No openings are saved yet, which the window says once.
                                  shown.Clear()
                                  MiscDb.SetField(f, "strs", "( 2 )")
                                  ' Switching the unit to kg before the run makes Inward come out
                                  ' as 100 kg.
                                  CType(MiscDb.Member(f, "rbKG"), RadioButton).Checked = True
                                  MiscDb.Run(f, "Button1_Click", f, EventArgs.Empty)
                                  Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                  Dim rpt As ReportDesignerIxvezo.SlReport = Application.OpenForms.OfType(Of ReportDesignerIxvezo.SlReport).Last()
                                  Dim inward As New List(Of Decimal)
                                  For Each oRow In rpt.oGrid.DataRows
                                      If Convert.ToString(oRow.Cells("Account").Value) = "GREY PURCHASE" Then inward.Add(CDec(oRow.Cells("Inward").Value))
                                  Next
                                  ' The account appears on two rows, its summary and its month,
                                  ' and both must read 100.
                                  Assert.Equal({100D, 100D}, inward.ToArray)
                              End Using
                          End Sub)
    End Sub

    ''' <summary>With Menu "All" (its default) RG23D lists the bills of every menu of the company.</summary>
    <Fact>
    Public Sub RG23D_WithEveryMenu_ListsTheBillsOfThePeriod()
        InYear(Db, False, Sub(shown)
                              ' Bill PB-7 belongs to company 1 and PB-8 to company 2; no
                              ' menumaster rows are added, so the default All does not rest on any
                              ' menu.
                              MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname) VALUES (5,'SHYAM MILLS');" &
                                          "INSERT INTO itemmaster (trnasid, itemname) VALUES (1,'GREY');" &
                                          "INSERT INTO billmaster (trnasid, coid, menutype, actrnasid, voucherno, bill, billdate) VALUES (1,1,101,5,'7','PB-7',CURDATE()),(2,2,101,5,'8','PB-8',CURDATE());" &
                                          "INSERT INTO btrans (trnasid, billtransid, itemcode, qty) VALUES ('000000000001.001',1,1,40);")
                              Using parent As New Form With {.IsMdiContainer = True}
                                  parent.Show()
                                  Dim f As New ReportDesignerIxvezo.frmRG23DRpt(Db)
                                  f.LoadMe(parent, 1, 0, Year, 2)
                                  ' RG23D runs from btnOk_Click rather than Button1_Click.
                                  MiscDb.Run(f, "btnOk_Click", f, EventArgs.Empty)
                                  Assert.True(shown.Count = 0, String.Join(" | ", shown))
                                  Dim rpt As ReportDesignerIxvezo.SlReport = Application.OpenForms.OfType(Of ReportDesignerIxvezo.SlReport).Last()
                                  Dim bills As New List(Of String), qty As Decimal = 0
                                  For Each oRow In rpt.oGrid.DataRows
                                      ' Rows with a blank bill cell are skipped, so bills holds
                                      ' only the bill values shown.
                                      If Convert.ToString(oRow.Cells("Mfg.Inv&Dt.").Value) <> "" Then bills.Add(Convert.ToString(oRow.Cells("Mfg.Inv&Dt.").Value))
                                      ' Quantities of every GREY row are added up; with the single
                                      ' line of 40 the sum is 40.
                                      If oRow.Cells("ProductName").Value IsNot Nothing AndAlso Convert.ToString(oRow.Cells("ProductName").Value) = "GREY" Then qty += CDec(oRow.Cells("Qty").Value)
                                  Next
                                  ' The company's bill only, with its line of 40.
                                  Assert.Contains("PB-7", bills)
                                  ' PB-8 is company 2's bill, and the window was loaded for
                                  ' company 1.
                                  Assert.DoesNotContain("PB-8", bills)
                                  Assert.Equal(40D, qty)
                              End Using
                          End Sub)
    End Sub

End Class
