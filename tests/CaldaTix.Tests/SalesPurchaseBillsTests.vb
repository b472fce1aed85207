Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' Sales and purchase bills typed into the default pads (050 sales.salesfrm, 092 purchasefrm) of a
''' company opened in the main window (DefaultRowsTests' year database from table.bat): a sale to a
''' party of the company's state with CGST and SGST add/less rows, a purchase from another state
''' with IGST, saved by the pads' Save buttons; then what the stock, GST and e-invoice code reads
''' from them. MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SalesPurchaseBillsTests

    Private Const YearDb As String = "garretra_defrows_20612062"

    Private Declare Function XSetInputFocus Lib "libX11" (ByVal display As IntPtr, ByVal w As IntPtr, ByVal revertTo As Integer, ByVal time As IntPtr) As Integer

    Private Shared Function Helper(ByVal name As String, ParamArray args As Object()) As Object
        Return GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
    End Function

    ''' <summary>
    ''' The company in Gujarat; ALPHA FABRICS of Gujarat, BETA MILLS of Maharashtra (their states kept
    ''' by key, as the company and account dialogs keep them); the tax accounts,
    ''' (the states ship with table.sql) the add/less entries CGST 2.5%, SGST 2.5% and IGST 5% as the add/less master saves them; two
    ''' items with their HSN codes.
    ''' </summary>
    Private Shared Sub Masters()
        Exec(YearDb, "UPDATE companymaster SET costate='24', coexciseno='24AAACC1206D1ZM';" &
             "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid, acstate, acexiseno) VALUES " &
             "(20,'ALPHA FABRICS','AF1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1,'24','24AAAPA1234A1Z5')," &
             "(21,'BETA MILLS','BM1','SUNDRY CREDITORS','BALANCE SHEET',3,10,1,'26','27AAACB1111K1Z2')," &
             "(30,'OUTPUT CGST','CG1','DUTIES & TAXES','BALANCE SHEET',3,11,1,'',''),(31,'OUTPUT SGST','SG1','DUTIES & TAXES','BALANCE SHEET',3,11,1,'','')," &
             "(32,'INPUT IGST','IG1','DUTIES & TAXES','BALANCE SHEET',3,11,1,'','');" &
             "INSERT INTO addless_master (trnasid, aldescptn, rateamount, aloutput, albehavior, actrnasid, alremark, alacposting, alcalwithbillamt, alformula, alsourceval, showorder) VALUES " &
             "(1,'CGST 2.5%',2.5,'PERCENTAGE','CGST',30,'','1','1','onamount;*;rateamount;/;100','ON AMOUNT','1')," &
             "(2,'SGST 2.5%',2.5,'PERCENTAGE','SGST',31,'','1','1','onamount;*;rateamount;/;100','ON AMOUNT','2')," &
             "(3,'IGST 5%',5,'PERCENTAGE','IGST',32,'','1','1','onamount;*;rateamount;/;100','ON AMOUNT','3');" &
             "INSERT INTO itemmaster (trnasid, itemname, itcode, hsncode, companyid, stock) VALUES (40,'COTTON SAREE','CS01','540752',1,1),(41,'SILK DUPATTA','SD01','500720',1,1);")
    End Sub

    ''' <summary>A value typed into a cell of a pad's grid: stored, then the grid's AfterEdit as when its editor closes.</summary>
    Private Shared Sub Type(ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        grid.Select(row, col)
        grid(row, col) = text
        Run(grid, "OnAfterEdit", New RowColEventArgs(row, col))
        Application.DoEvents()
    End Sub

    ''' <summary>An item picked in the item column (its lister, Enter), then its pieces, quantity and rate.</summary>
    Private Shared Sub ItemLine(ByVal f As Form, ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal item As String, ByVal qty As String, ByVal rate As String)
        If grid.Rows.Count <= row Then grid.Rows.Count = row + 1
        grid.Select(row, grid.Cols("DESC1").Index)
        Assert.True(grid.StartEditing(row, grid.Cols("DESC1").Index))
        grid.Editor.Text = item
        Run(f, "txt_GrdEditor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
        grid.FinishEditing()
        Assert.Equal(item, grid.GetDataDisplay(row, "DESC1"))
        Type(grid, row, grid.Cols("PCS").Index, qty)
        Type(grid, row, grid.Cols("QTY").Index, qty)
        Type(grid, row, grid.Cols("RATE").Index, rate)
    End Sub

    ''' <summary>An add/less entry typed into the description column of a row of the pad's add/less grid.</summary>
    Private Shared Sub AddLessLine(ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal description As String)
        If grid.Rows.Count <= row Then grid.Rows.Count = row + 1
        Type(grid, row, grid.Cols("Description").Index, description)
    End Sub

    Private Shared Function Open(Of T As Form)(ByVal main As MDI_frm_Main, ByVal menu As ToolStripMenuItem, ByVal caption As String) As T
        Dim before As List(Of T) = main.MdiChildren.OfType(Of T).ToList()
        menu.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = caption).PerformClick()
        Return main.MdiChildren.OfType(Of T).Single(Function(x) Not before.Contains(x))
    End Function

    Private Shared Function Grid(ByVal f As Form, ByVal name As String) As C1FlexGrid
        Return CType(Member(f, name), C1FlexGrid)
    End Function

    ''' <summary>
    ''' The sale to ALPHA (COTTON SAREE 10 x 100 + SILK DUPATTA 4 x 250, CGST and SGST 2.5 %) saved by
    ''' the sales pad: net 2100 with its two GST add/less lines and their postings; the lines carry the
    ''' sold quantities (sqty/spcs), their HSN codes and taxable values, and the bill its taxable value
    ''' and GST, as the GST returns read them; no box but the print dialog's.
    ''' </summary>
    <Fact>
    Public Sub SaleWithCgstAndSgstSavesItsGstLinesSoldQuantitiesAndTaxableValues()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim f As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                CType(Member(f, "txt_Account"), Control).Text = "A"
                Assert.Equal("ALPHA FABRICS", CType(Member(f, "txt_Account"), Control).Text)
                Dim entry As C1FlexGrid = Grid(f, "flx_Entry")
                ItemLine(f, entry, 1, "COTTON SAREE", "10", "100")
                ItemLine(f, entry, 2, "SILK DUPATTA", "4", "250")
                Dim al As C1FlexGrid = Grid(f, "flx_AddLess")
                AddLessLine(al, 1, "CGST 2.5%")
                AddLessLine(al, 2, "SGST 2.5%")
                Assert.Equal(2100.0, CDbl(Member(f, "NET_AMOUNT")))
                Dim boxes As Integer = shown.Count
                CType(Member(f, "btn_Save"), Button).PerformClick()
                Assert.True(shown.Skip(boxes).All(Function(b) b.StartsWith("Print:") OrElse b.Contains("No printers are installed.") OrElse b.Contains("There is no stock.")), String.Join(" | ", shown))

                Dim bill As DataRow = Rows(YearDb, "SELECT trnasid, netamount, taxble_amt, cgst_amt, sgst_amt, irn FROM billmaster WHERE menutype=201").Rows(0)
                Dim id As Integer = CInt(bill("trnasid"))
                Assert.Equal({2100D, 2000D, 50D, 50D}, {CDec(bill("netamount")), CDec(bill("taxble_amt")), CDec(bill("cgst_amt")), CDec(bill("sgst_amt"))})
                Assert.Equal("", bill("irn").ToString)
                Dim lines As DataTable = Rows(YearDb, "SELECT itemcode, sqty, spcs, pqty, ppcs, hsncode, acc_value FROM btrans WHERE billtransid=" & id & " ORDER BY trnasid")
                Assert.Equal({"40 10 10 0 0 540752 1000", "41 4 4 0 0 500720 1000"},
                             lines.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
                Dim gst As DataTable = Rows(YearDb, "SELECT description, amount, sourcevalue FROM bill_add_less_trans WHERE billtransid=" & id & " ORDER BY srno")
                Assert.Equal({"CGST 2.5% 50.000 ON AMOUNT", "SGST 2.5% 50.000 ON AMOUNT"},
                             gst.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
                Dim posted As DataTable = Rows(YearDb, "SELECT actrnasid, sum(dramount)-sum(cramount) AS bal FROM garretra WHERE billid=" & id & " AND menutype=201 GROUP BY actrnasid ORDER BY actrnasid")
                Assert.Equal({"20 2100.000", "3 -2000.000", "30 -50.000", "31 -50.000"},
                             posted.Rows.Cast(Of DataRow).Select(Function(r) r("actrnasid").ToString & " " & Convert.ToString(r("bal"), CultureInfo.InvariantCulture)).OrderBy(Function(s) s).ToArray)
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>Today's bills are dated 15 December of the company's year (2061-2062).</summary>
    Private Shared Sub BillHeader(ByVal f As Form, ByVal party As String, ByVal expected As String, ByVal bill As String)
        CType(Member(f, "txtmsk_Date"), Control).Text = "15/12/2061"
        CType(Member(f, "txt_Account"), Control).Text = party
        Assert.Equal(expected, CType(Member(f, "txt_Account"), Control).Text)
        If bill.Length > 0 Then CType(Member(f, "txt_Bill"), Control).Text = bill
    End Sub

    ''' <summary>
    ''' The bills of the issue typed into the pads: purchase BM-101 from BETA (COTTON 50 x 80 + SILK
    ''' 10 x 200 with IGST 5 %, while btrans already holds lines '1' and '2' as the short purchase
    ''' numbers them), sale to ALPHA (10 x 100 + 4 x 250 with CGST and SGST) and sale to BETA (20 x 100
    ''' + 2 x 250 with IGST 5 %). The purchase saves 6300 with its IGST line and postings and its lines
    ''' under the savers' keys, dated 2061/12/15 as the year's queries compare them, so Product Stock
    ''' shows it as inward; the sale to BETA 2625 with its IGST posted; Item Trial Balance leaves
    ''' COTTON SAREE at 20 and SILK DUPATTA at 4; the stock report from accounts values the month's
    ''' inward at 6000 and outward at 4500; GSTR-1 for December lists the B2B invoices and the HSN
    ''' sheet with rate and taxes, as GSTR-9's tables 17 and 18 do; e-Invoice PENDING lists the sales.
    ''' </summary>
    <Fact>
    Public Sub PurchaseWithIgstAndTwoSalesLeaveTheStockAndGstReturnsTheyRead()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                Exec(YearDb, "INSERT INTO btrans (trnasid, billtransid) VALUES ('1',900),('2',900);")
                main.AddMenuMaster_Transaction_MenuDropDown()

                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                BillHeader(p, "B", "BETA MILLS", "BM-101")
                Dim entry As C1FlexGrid = Grid(p, "flx_Entry")
                ItemLine(p, entry, 1, "COTTON SAREE", "50", "80")
                ItemLine(p, entry, 2, "SILK DUPATTA", "10", "200")
                AddLessLine(Grid(p, "flx_AddLess"), 1, "IGST 5%")
                Assert.Equal(6300.0, CDbl(Member(p, "NET_AMOUNT")))
                CType(Member(p, "btn_Save"), Button).PerformClick()
                Dim pid As Integer = CInt(Rows(YearDb, "SELECT trnasid FROM billmaster WHERE menutype=101").Rows(0)(0))
                Dim pbill As DataRow = Rows(YearDb, "SELECT bill, netamount, taxble_amt, igst_amt FROM billmaster WHERE trnasid=" & pid).Rows(0)
                Assert.Equal({"BM-101", "6300.000", "6000.000", "300.000"}, pbill.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)).ToArray)
                Assert.Equal({pid.ToString("000000000000") & ".001 50 0", pid.ToString("000000000000") & ".002 10 0"},
                             Rows(YearDb, "SELECT trnasid, pqty, sqty FROM btrans WHERE billtransid=" & pid & " ORDER BY trnasid").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray)
                Assert.Equal("IGST 5% 300.000", String.Join(" ", Rows(YearDb, "SELECT description, amount FROM bill_add_less_trans WHERE billtransid=" & pid).Rows(0).ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture))))
                Assert.Equal({"2 6000.000", "21 -6300.000", "32 300.000"},
                             Rows(YearDb, "SELECT actrnasid, sum(dramount)-sum(cramount) FROM garretra WHERE billid=" & pid & " AND menutype=101 GROUP BY actrnasid ORDER BY actrnasid").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
                p.Close()

                Dim s As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                BillHeader(s, "A", "ALPHA FABRICS", "")
                entry = Grid(s, "flx_Entry")
                ItemLine(s, entry, 1, "COTTON SAREE", "10", "100")
                ItemLine(s, entry, 2, "SILK DUPATTA", "4", "250")
                AddLessLine(Grid(s, "flx_AddLess"), 1, "CGST 2.5%")
                AddLessLine(Grid(s, "flx_AddLess"), 2, "SGST 2.5%")
                CType(Member(s, "btn_Save"), Button).PerformClick()
                BillHeader(s, "B", "BETA MILLS", "")
                ItemLine(s, entry, 1, "COTTON SAREE", "20", "100")
                ItemLine(s, entry, 2, "SILK DUPATTA", "2", "250")
                AddLessLine(Grid(s, "flx_AddLess"), 1, "IGST 5%")
                CType(Member(s, "btn_Save"), Button).PerformClick()
                Assert.Equal({"2100.000", "2625.000"}, Rows(YearDb, "SELECT netamount FROM billmaster WHERE menutype=201 ORDER BY trnasid").Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(0), CultureInfo.InvariantCulture)).ToArray)
                Dim sid As Integer = CInt(Rows(YearDb, "SELECT max(trnasid) FROM billmaster WHERE menutype=201").Rows(0)(0))
                Assert.Equal({"3 -2500.000", "21 2625.000", "32 -125.000"},
                             Rows(YearDb, "SELECT actrnasid, sum(dramount)-sum(cramount) FROM garretra WHERE billid=" & sid & " AND menutype=201 GROUP BY actrnasid ORDER BY actrnasid").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
                s.Close()
                Assert.True(shown.All(Function(b) b.StartsWith("Print:") OrElse b.Contains("No printers are installed.")), String.Join(" | ", shown))

                ' The purchase lines are dated as the year's queries compare them; Inventory Reports >
                ' Product Stock shows the purchase as inward.
                Assert.Equal({"2061/12/15", "2061/12/15"}, Rows(YearDb, "SELECT billdt FROM btrans WHERE billtransid=" & pid & " ORDER BY trnasid").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "PROSTOK"))
                Dim stock As New GARRETRA.Printing.xtraProStock(YearDb)
                stock.xShow(main, 1, -17, IO.Path.GetTempPath(), "", 2)
                ReportLayoutsTests.Btn(stock, "btnPreview").PerformClick()
                Dim page As List(Of String) = ReportLayoutsTests.PageText(CType(ReportYearDb.Member(stock, "_xtraStokrep"), DevExpress.XtraReports.UI.XtraReport))
                stock.Close()
                ReportLayoutsTests.AssertRow(page, "COTTON SAREE", "", "0.00", "50.00", "30.00", "20.00")
                ReportLayoutsTests.AssertRow(page, "SILK DUPATTA", "", "0.00", "10.00", "6.00", "4.00")

                ' Final Reports > Item Trial Balance for the year.
                Using t As New GARRETRA.Reports.Products.itmtrbalform(1, "2061-2062", YearDb, 2)
                    Run(t, "InitializeTable")
                    Run(t, "InitializeGrd")
                    CType(Member(t, "txtmak_FromDate"), MaskedTextBox).Text = "01/04/2061"
                    CType(Member(t, "txtmak_toDate"), MaskedTextBox).Text = "31/03/2062"
                    CType(Member(t, "cmb_types"), ComboBox).SelectedIndex = 2
                    Assert.True(CBool(Run(t, "GetBalances")))
                    Assert.True(CBool(Run(t, "UpdateTotals")))
                    Run(t, "LoadTrialBal")
                    Dim g As C1FlexGrid = CType(Member(t, "flxtrbal"), C1FlexGrid)
                    Dim c As Integer = g.FindRow("COTTON SAREE", 0, 2, False, True, False)
                    Assert.Equal({50.0, 30.0, 20.0}, {Val(g.GetDataDisplay(c, 4)), Val(g.GetDataDisplay(c, 5)), Val(g.GetDataDisplay(c, 6))})
                    Assert.Equal(4.0, Val(g.GetDataDisplay(g.FindRow("SILK DUPATTA", 0, 2, False, True, False), 6)))
                End Using

                ' Final Reports > Stock Report from Accounts (DOS): finish stock of PURCHASE A/C and SALES A/C
                ' (as their selection list leaves it), in pieces, date-wise for December.
                CType(Member(main, "StockFromAccountsToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                Dim sr As ReportDesignerIxvezo.frmStockReport = main.MdiChildren.OfType(Of ReportDesignerIxvezo.frmStockReport).Single()
                SetField(sr, "strings", "(2,3)")
                CType(Member(sr, "rbFinishStock"), RadioButton).Checked = True
                CType(Member(sr, "rbPcs"), RadioButton).Checked = True
                CType(Member(sr, "rbDatewise"), RadioButton).Checked = True
                CType(Member(sr, "txtFrom"), Control).Text = "01-12-2061"
                CType(Member(sr, "txtTo"), Control).Text = "31-12-2061"
                CType(Member(sr, "Button1"), Button).PerformClick()
                Dim rep As ReportDesignerIxvezo.SlReport = main.MdiChildren.OfType(Of ReportDesignerIxvezo.SlReport).Single()
                Dim day As Xceed.Grid.DataRow = CType(Member(rep, "oGrid"), Xceed.Grid.GridControl).DataRows(0)
                Assert.Equal({60D, 6000D, 36D, 4500D}, {CDec(day.Cells("INWARD").Value), CDec(day.Cells("INWARDAMT").Value), CDec(day.Cells("OUTWARD").Value), CDec(day.Cells("OUTWARDAMT").Value)})
                rep.Close()
                sr.Close()

                ' GST > GSTR-1 for December into the shipped template: the B2B invoices of ALPHA and BETA, the HSN sheet
                ' with each code's rate and its IGST, CGST and SGST.
                Dim book As New C1.C1Excel.C1XLBook
                book.Load(CType(GetType(GSTTests).GetMethod("ShippedTemplate", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, New Object() {"gstr1_tmplte.xlsx"}), String))
                Using r As New GARRETRA.GST.xtraGSTR1(YearDb)
                    r.xShow(Nothing, 1, "2061-2062")
                    CType(Member(r, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "12"
                    For Each sheet As String In {"b2b,sez,de", "hsn(b2b)"}
                        Assert.True(CBool(Run(r, "GenerateExcelSheets", book, sheet)), sheet)
                    Next
                End Using
                Dim b2b = book.Sheets("b2b,sez,de")
                Assert.Equal({"24AAAPA1234A1Z5", "5", "2000"}, {CStr(b2b(4, 0).Value), CStr(b2b(4, 10).Value), CStr(b2b(4, 11).Value)})
                Assert.Equal({"27AAACB1111K1Z2", "5", "2500"}, {CStr(b2b(5, 0).Value), CStr(b2b(5, 10).Value), CStr(b2b(5, 11).Value)})
                Dim hsn = book.Sheets("hsn(b2b)")
                Dim hsnRows = Enumerable.Range(4, 4).Where(Function(i) hsn(i, 0).Value IsNot Nothing).Select(Function(i) String.Join(" ", {0, 3, 5, 6, 7, 8, 9}.Select(Function(c) CStr(hsn(i, c).Value)))).ToArray
                Assert.Contains("540752 30 5 3000 100 25 25", hsnRows)
                Assert.Contains("500720 6 5 1500 25 25 25", hsnRows)

                ' GST > GSTR-9 for December: table 17 (HSN of outward supplies) the same.
                Dim template As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "gstr1_tmplte", "gstr9_tmplte.xlsm")
                Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "gstr9_bills_test.xlsx")
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(template))
                IO.File.Copy(CType(GetType(GSTTests).GetMethod("ShippedTemplate", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, New Object() {"gstr9_tmplte.xlsm"}), String), template, True)
                Using g As New GARRETRA.GST.xtraGSTR9(YearDb)
                    g.XShow(Nothing, 1, "2061-2062")
                    CType(Member(g, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "12"
                    Run(g, "GenerateGSTR9")
                    CType(Member(g, "SpreadSheetCtrl"), DevExpress.XtraSpreadsheet.SpreadsheetControl).SaveDocument(saved)
                End Using
                Using fs As New IO.FileStream(saved, IO.FileMode.Open, IO.FileAccess.Read)
                    Dim t17 = NPOI.SS.UserModel.WorkbookFactory.Create(fs).GetSheet("17 HSN Outward")
                    Assert.Equal({"500720 1500 5 25 25 25", "540752 3000 5 100 25 25"},
                                 {5, 6}.Select(Function(r) String.Join(" ", {1, 5, 7, 8, 9, 10}.Select(Function(c) New NPOI.SS.UserModel.DataFormatter().FormatCellValue(t17.GetRow(r).GetCell(c))))).ToArray)
                    ' Table 18 (HSN of inward supplies): the purchase's lines with their share of its IGST.
                    Dim t18 = t17.Workbook.GetSheet("18 HSN Inward")
                    Assert.Equal({"500720 2000 5 100", "540752 4000 5 200"},
                                 {5, 6}.Select(Function(r) String.Join(" ", {1, 5, 7, 8}.Select(Function(c) New NPOI.SS.UserModel.DataFormatter().FormatCellValue(t18.GetRow(r).GetCell(c))))).ToArray)
                End Using
                IO.File.Delete(saved)

                ' GST > e-Invoice online, PENDING: the new sales bills of the registered parties, no IRN yet.
                Using ei As New GARRETRA.GST.XtraE_Invoice_Online(YearDb)
                    ei.xShow(Nothing, 1, "2061-2062", 2)
                    CType(Member(ei, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                    CType(Member(ei, "TXT_DT_FROM"), Control).Text = "01/12/2061"
                    CType(Member(ei, "TXT_DT_TO"), Control).Text = "31/12/2061"
                    CType(Member(ei, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                    Assert.True(CBool(Run(ei, "LoadBills")))
                    Assert.Equal(3, CType(Member(ei, "FLX"), C1FlexGrid).Rows.Count)
                End Using
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' The same masters with the add/less entries' "Calculate output value with gross amount" box
    ''' unticked (alcalwithbillamt '0', as the add/less master saves it by default): purchase BM-102
    ''' from BETA (COTTON SAREE 50 x 80 + SILK DUPATTA 10 x 200, IGST 5 %) and a sale to ALPHA
    ''' (10 x 100 + 4 x 250, CGST and SGST 2.5 %). Both pads take the tax into the bill's net, and
    ''' the party is posted that net, the tax accounts their tax.
    ''' </summary>
    <Fact>
    Public Sub BillsWithGstNotCalculatedWithTheBillPostTheirNetToTheParty()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                Exec(YearDb, "UPDATE addless_master SET alcalwithbillamt='0';")
                main.AddMenuMaster_Transaction_MenuDropDown()

                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                BillHeader(p, "B", "BETA MILLS", "BM-102")
                ItemLine(p, Grid(p, "flx_Entry"), 1, "COTTON SAREE", "50", "80")
                ItemLine(p, Grid(p, "flx_Entry"), 2, "SILK DUPATTA", "10", "200")
                AddLessLine(Grid(p, "flx_AddLess"), 1, "IGST 5%")
                Assert.Equal(6300.0, CDbl(Member(p, "NET_AMOUNT")))
                CType(Member(p, "btn_Save"), Button).PerformClick()
                p.Close()

                Dim s As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                BillHeader(s, "A", "ALPHA FABRICS", "")
                ItemLine(s, Grid(s, "flx_Entry"), 1, "COTTON SAREE", "10", "100")
                ItemLine(s, Grid(s, "flx_Entry"), 2, "SILK DUPATTA", "4", "250")
                AddLessLine(Grid(s, "flx_AddLess"), 1, "CGST 2.5%")
                AddLessLine(Grid(s, "flx_AddLess"), 2, "SGST 2.5%")
                Assert.Equal(2100.0, CDbl(Member(s, "NET_AMOUNT")))
                CType(Member(s, "btn_Save"), Button).PerformClick()
                s.Close()

                Dim bills As DataTable = Rows(YearDb, "SELECT trnasid, menutype, netamount FROM billmaster ORDER BY trnasid")
                Assert.Equal(2, bills.Rows.Count)
                For Each bill As DataRow In bills.Rows
                    Dim posted As String() = Rows(YearDb, "SELECT actrnasid, sum(dramount)-sum(cramount) FROM garretra WHERE billid=" & bill("trnasid").ToString & " AND menutype=" & bill("menutype").ToString & " GROUP BY actrnasid ORDER BY actrnasid").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray
                    If CInt(bill("menutype")) = 101 Then
                        Assert.Equal(6300D, CDec(bill("netamount")))
                        Assert.Equal({"2 6000.000", "21 -6300.000", "32 300.000"}, posted)
                    Else
                        Assert.Equal(2100D, CDec(bill("netamount")))
                        Assert.Equal({"3 -2000.000", "20 2100.000", "30 -50.000", "31 -50.000"}, posted)
                    End If
                Next
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' The purchase pad with a DESIGN column before the item: a design typed on the line, then part
    ''' of a name typed in the item column and its second match picked (Down, Enter): the line takes
    ''' that item with its code and purchase rate and keeps its design.
    ''' </summary>
    <Fact>
    Public Sub PurchasePadTakesTheSecondMatchOfATypedNameKeepingTheLinesDesign()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                Exec(YearDb, "INSERT INTO itemmaster (trnasid, itemname, itcode, itemrate, companyid, stock) VALUES (42,'COTTON SHIRTING','CS02',90,1,1);" &
                     "INSERT INTO inputdesign_child (trnasid,mastertransid,colorder,coltext,coldbfield,coldatatype,decimals,editable,skip,showsum,colformula,showingformula,showinbill,colwidth_800,colwidth_other,colcombo,coltype) VALUES " &
                     "(90,1,'0','DESIGN','DESG','varchar','0','1','0','0','','','1','100',110,'0','');")
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                BillHeader(p, "B", "BETA MILLS", "BM-103")
                Dim entry As C1FlexGrid = Grid(p, "flx_Entry")
                Type(entry, 1, entry.Cols("DESG").Index, "D101")
                entry.Select(1, entry.Cols("DESC1").Index)
                Assert.True(entry.StartEditing(1, entry.Cols("DESC1").Index))
                entry.Editor.Text = "COTTON"
                Run(p, "txt_GrdEditor_KeyDown", entry.Editor, New KeyEventArgs(Keys.Down))
                Run(p, "txt_GrdEditor_KeyDown", entry.Editor, New KeyEventArgs(Keys.Enter))
                entry.FinishEditing()
                Assert.Equal({"COTTON SHIRTING", "42", "90.00", "D101"}, {"DESC1", "ITEMCODE", "RATE", "DESG"}.Select(Function(c) entry.GetDataDisplay(1, c)).ToArray)
                Assert.False(shown.Any(Function(b) b.Contains("[")), String.Join(" | ", shown))
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' A purchase line's item picked again: COTTON SAREE typed at 100, then SILK DUPATTA (purchase
    ''' rate 250) picked over it in the item column: the line takes SILK DUPATTA's code and its rate.
    ''' </summary>
    <Fact>
    Public Sub PurchaseLineTakesTheRateOfTheItemPickedOverItsItem()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                Exec(YearDb, "UPDATE itemmaster SET itemrate=250 WHERE trnasid=41;")
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                BillHeader(p, "B", "BETA MILLS", "BM-104")
                Dim entry As C1FlexGrid = Grid(p, "flx_Entry")
                ItemLine(p, entry, 1, "COTTON SAREE", "5", "100")
                entry.Select(1, entry.Cols("DESC1").Index)
                Assert.True(entry.StartEditing(1, entry.Cols("DESC1").Index))
                entry.Editor.Text = "SILK DUPATTA"
                Run(p, "txt_GrdEditor_KeyDown", entry.Editor, New KeyEventArgs(Keys.Enter))
                entry.FinishEditing()
                Assert.Equal({"SILK DUPATTA", "41", "250.00"}, {"DESC1", "ITEMCODE", "RATE"}.Select(Function(c) entry.GetDataDisplay(1, c)).ToArray)
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' The sales pad's stock of an item picked into a line, read as Product Stock reads it: a
    ''' purchase of COTTON SAREE 50 less a sale of 10 (kept in spcs/sqty, as the sales pad saves its
    ''' lines) shows 40 in the stock alert, and no "There is no stock." box.
    ''' </summary>
    <Fact>
    Public Sub SalesPadShowsTheStockThatPurchasesAndSalesLeave()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                Exec(YearDb, "INSERT INTO btrans (trnasid, billtransid, itemcode, companyid, menu_type, billdt, ppcs, pqty, spcs, sqty) VALUES " &
                     "('1',900,40,1,101,'2061/12/15',50,50,0,0),('2',901,40,1,201,'2061/12/15',0,0,10,10);")
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim s As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                BillHeader(s, "A", "ALPHA FABRICS", "")
                ItemLine(s, Grid(s, "flx_Entry"), 1, "COTTON SAREE", "5", "100")
                Assert.Equal("Pcs:40 | Qty:40.00", Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Stock: COTTON SAREE").Controls(0).Text)
                Assert.False(shown.Any(Function(b) b.Contains("There is no stock.")), String.Join(" | ", shown))
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Sales bills typed one window after another: each window takes the next number (1, then 2),
    ''' as the number the first window reserved for its next bill is given back when it closes.
    ''' </summary>
    <Fact>
    Public Sub EachNewSalesWindowTakesTheNumberAfterTheLastBill()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                main.AddMenuMaster_Transaction_MenuDropDown()
                For Each number As String In {"1", "2"}
                    Dim s As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                    Assert.Equal(number, CType(Member(s, "txt_VucherNo"), Control).Text)
                    BillHeader(s, "A", "ALPHA FABRICS", "")
                    ItemLine(s, Grid(s, "flx_Entry"), 1, "COTTON SAREE", "1", "100")
                    CType(Member(s, "btn_Save"), Button).PerformClick()
                    s.Close()
                Next
                Assert.Equal({"1 1", "2 2"}, Rows(YearDb, "SELECT voucherno, bill FROM billmaster WHERE menutype=201 ORDER BY trnasid").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray)
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' A purchase line ended with Enter leaves the cursor on the next line's item cell; Enter there
    ''' opens the cell's editor (the grid starts editing on an Enter its KeyActionEnter leaves to it),
    ''' which takes the Enter the pad sends itself from the item column (purchasefrm KeyPress) instead
    ''' of the grid for ever; the next item is typed there and the bill saves with both lines.
    ''' </summary>
    <Fact>
    Public Sub EnterOnTheNextPurchaseLineOpensItsItemCellAndTheBillSaves()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                BillHeader(p, "B", "BETA MILLS", "BM-7")
                Dim entry As C1FlexGrid = Grid(p, "flx_Entry")
                ItemLine(p, entry, 1, "SILK DUPATTA", "10", "200")
                Assert.Equal({2, entry.Cols("DESC1").Index}, {entry.Row, entry.Col})
                entry.Focus()
                Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
                For Each msg As Integer In {&H100, &H102} ' WM_KEYDOWN and WM_CHAR of Enter, as the grid receives them
                    wndProc.Invoke(entry, New Object() {Message.Create(entry.Handle, msg, New IntPtr(13), IntPtr.Zero)})
                Next
                Assert.NotNull(entry.Editor)
                ItemLine(p, entry, 2, "COTTON SAREE", "5", "80")
                CType(Member(p, "btn_Save"), Button).PerformClick()
                Assert.Equal({"40 5", "41 10"}, Rows(YearDb, "SELECT itemcode, pqty FROM btrans ORDER BY itemcode").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & Convert.ToString(r(1), CultureInfo.InvariantCulture)).ToArray)
                p.Close()
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' A purchase saved with the dhara cell left empty (BETA MILLS has no dhara; billmaster.dhara '')
    ''' is loaded again by Previous with its line and party, with no error box: the dhara box takes
    ''' the empty text as no value (EmptyAsNull), as it shows its NullText "0".
    ''' </summary>
    <Fact>
    Public Sub PurchaseSavedWithAnEmptyDharaIsLoadedAgainByPrevious()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                BillHeader(p, "B", "BETA MILLS", "BM-9")
                Dim entry As C1FlexGrid = Grid(p, "flx_Entry")
                ItemLine(p, entry, 1, "SILK DUPATTA", "10", "200")
                CType(Member(p, "btn_Save"), Button).PerformClick()
                Assert.Equal("", Rows(YearDb, "SELECT dhara FROM billmaster WHERE menutype=101").Rows(0)(0).ToString)
                CType(Member(p, "btn_Previous"), Button).PerformClick()
                Assert.Equal({"BM-9", "BETA MILLS", "SILK DUPATTA", "10.00"}, {CType(Member(p, "txt_Bill"), Control).Text, CType(Member(p, "txt_Account"), Control).Text, entry.GetDataDisplay(1, "DESC1"), entry.GetDataDisplay(1, "QTY")})
                Assert.False(shown.Any(Function(b) b.Contains("[")), String.Join(" | ", shown))
                p.Close()
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Goods Inward (092 greypfrm) opened from its menu as the only window lists its items on the
    ''' first letter typed in the item cell: it fills its item list when it is entered, which the main
    ''' window raises for the MDI window it activates, as Windows does.
    ''' </summary>
    <Fact>
    Public Sub GoodsInwardOpenedFirstListsItsItemsOnTheFirstLetter()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                main.AddMenuMaster_Inventories_MenuDropDown()
                Dim g As GARRETRA.Purchases.greypfrm = Open(Of GARRETRA.Purchases.greypfrm)(main, main.tsm_inv_Purchase, "&Goods Inward")
                Try
                    Dim entry As C1FlexGrid = Grid(g, "flx_Entry")
                    Assert.True(entry.StartEditing(1, entry.Cols("DESC1").Index, "S"c))
                    Application.DoEvents()
                    Assert.Equal("S", entry.Editor.Text)
                    Dim list As C1FlexGrid = Grid(g, "flx_ItemList")
                    Assert.Equal("SILK DUPATTA", list.GetDataDisplay(list.Row, "ItemName"))
                Finally
                    g.Close() ' while boxes are closed: closing it checks its order box, which shows one
                End Try
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' A saved purchase loaded by Previous, its quantity changed and updated (the focus back in the
    ''' voucher number), then closed with F9: no box, and the update is kept.
    ''' </summary>
    <Fact>
    Public Sub PurchaseClosedByF9AfterAnUpdateShowsNoBox()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                BillHeader(p, "B", "BETA MILLS", "BM-41")
                Dim entry As C1FlexGrid = Grid(p, "flx_Entry")
                ItemLine(p, entry, 1, "SILK DUPATTA", "10", "200")
                CType(Member(p, "btn_Save"), Button).PerformClick()
                CType(Member(p, "btn_Previous"), Button).PerformClick()
                Type(entry, 1, entry.Cols("QTY").Index, "12")
                CType(Member(p, "btn_Save"), Button).PerformClick()
                Assert.Same(Member(p, "txt_VucherNo"), p.ActiveControl)
                shown.Clear()
                Run(p, "purchasefrm_KeyDown", p, New KeyEventArgs(Keys.F9))
                Application.DoEvents()
                Assert.True(shown.Count = 0, String.Join(" | ", shown))
                Assert.Equal("12", Convert.ToString(Rows(YearDb, "SELECT pqty FROM btrans").Rows(0)(0), CultureInfo.InvariantCulture))
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' The focused control, found from the main window down as the keyboard's keys go, once it is
    ''' seen to be a box of the window in front (ActiveMdiChild) whose tab the strip highlights.
    ''' </summary>
    Private Shared Function InFront(ByVal main As MDI_frm_Main) As Control
        Application.DoEvents()
        Dim c As Control = main
        While c IsNot Nothing AndAlso Not c.Focused
            c = c.Controls.Cast(Of Control).FirstOrDefault(Function(x) x.ContainsFocus)
        End While
        Assert.Equal(main.ActiveMdiChild.Text, main.Controls.OfType(Of TabControl).Single.SelectedTab.Text)
        Assert.True(c IsNot Nothing AndAlso c IsNot main.ActiveMdiChild AndAlso main.ActiveMdiChild.Contains(c), "the focus is on " & If(c Is Nothing, "nothing", c.GetType.Name & " " & c.Name))
        Return c
    End Function

    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        Run(c, "WndProc", Message.Create(c.Handle, &H100, New IntPtr(k), IntPtr.Zero))
        Application.DoEvents()
    End Sub

    ''' <summary>A click (WM_LBUTTONDOWN, WM_LBUTTONUP) on the strip's tab that bears the text.</summary>
    Private Shared Sub ClickTab(ByVal main As MDI_frm_Main, ByVal text As String)
        Dim strip As TabControl = main.Controls.OfType(Of TabControl).Single
        Dim r As Drawing.Rectangle = strip.GetTabRect(strip.TabPages.IndexOf(strip.TabPages.Cast(Of TabPage).First(Function(t) t.Text = text)))
        For Each m As Integer In {&H201, &H202}
            Run(strip, "WndProc", Message.Create(strip.Handle, m, New IntPtr(1), New IntPtr((r.Y + 5) << 16 Or (r.X + 5))))
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The purchase pad opened from the menu takes the keys at once (the tabbed-MDI manager's strip,
    ''' which Mono's TabControl focuses when its tab changes, does not keep them): the keyboard's F9
    ''' goes to the focused control, the pad closes and gives back its voucher reservation.
    ''' </summary>
    <Fact>
    Public Sub PurchasePadOpenedFromTheMenuTakesF9AtOnce()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                ' The keyboard is the main window's, as a window manager gives it.
                XSetInputFocus(CType(GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("DisplayHandle", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), IntPtr), main.Handle, 1, IntPtr.Zero)
                Application.DoEvents()
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                Application.DoEvents()
                Assert.Equal(1L, CLng(Rows(YearDb, "SELECT COUNT(*) FROM getvourcherno").Rows(0)(0)))
                CType(Member(p, "txtmsk_Date"), Control).Text = "15/12/2061" ' today, in the company's year
                Key(InFront(main), Keys.F9)
                Assert.True(p.IsDisposed)
                Assert.Equal(0L, CLng(Rows(YearDb, "SELECT COUNT(*) FROM getvourcherno").Rows(0)(0)))
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' A pad closed by F9 gives the tab and the keys to the window now in front (Mono activates it
    ''' without MdiChildActivate): the purchase pad under a sales pad; Home, clicked after the sales
    ''' pad and before the purchase pad; then the sales pad, its tab clicked, closes by F9 too and
    ''' the voucher reservations are all given back; so does the handwork outward, which disposes itself.
    ''' </summary>
    <Fact>
    Public Sub ClosedPadLeavesTheTabAndTheKeysToTheWindowInFront()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Using CType(Helper("BoxCloser", shown), Timer) ' also while the pads close with the company
            Try
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                XSetInputFocus(CType(GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("DisplayHandle", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), IntPtr), main.Handle, 1, IntPtr.Zero)
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                Dim s As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                Key(InFront(main), Keys.F9)
                Assert.Same(p, InFront(main).FindForm)
                s = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                ClickTab(main, "Home")
                ClickTab(main, p.Text)
                Key(InFront(main), Keys.F9)
                Assert.IsType(Of InfoPanel)(InFront(main).FindForm)
                ClickTab(main, s.Text)
                Key(InFront(main), Keys.F9)
                Assert.True(p.IsDisposed AndAlso s.IsDisposed)
                main.AddMenuMaster_Inventories_MenuDropDown()
                main.inv_handwork_out_TS.DropDownItems(0).PerformClick()
                Key(InFront(main), Keys.F9) ' the handwork outward closes by Dispose, without FormClosed
                Assert.IsType(Of InfoPanel)(InFront(main).FindForm)
                Assert.Equal(0L, CLng(Rows(YearDb, "SELECT COUNT(*) FROM getvourcherno").Rows(0)(0)))
            Finally
                Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            End Try
        End Using
    End Sub

    ''' <summary>A click on the tab already highlighted leaves the keys in its pad: F9 closes it.</summary>
    <Fact>
    Public Sub ClickOnTheHighlightedTabLeavesTheKeysInItsPad()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Using CType(Helper("BoxCloser", shown), Timer) ' also while the pads close with the company
            Try
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                XSetInputFocus(CType(GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("DisplayHandle", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), IntPtr), main.Handle, 1, IntPtr.Zero)
                Dim p As GARRETRA.Purchases.purchasefrm = Open(Of GARRETRA.Purchases.purchasefrm)(main, main.Purchase_Trns, "&Purchase")
                ClickTab(main, p.Text)
                Key(InFront(main), Keys.F9)
                Assert.True(p.IsDisposed)
                Assert.Equal(0L, CLng(Rows(YearDb, "SELECT COUNT(*) FROM getvourcherno").Rows(0)(0)))
            Finally
                Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Final Reports > Stock Report from Accounts (DOS) saves the stock openings before each run:
    ''' finish stock with 7 opening pieces is saved, then a run with 9 pieces and the job amount box
    ''' left empty stops at its message and leaves the 7 pieces saved.
    ''' </summary>
    <Fact>
    Public Sub StockReportRunWithAnEmptyOpeningBoxKeepsTheSavedOpenings()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                CType(Member(main, "StockFromAccountsToolStripMenuItem"), ToolStripMenuItem).PerformClick()
                Dim sr As ReportDesignerIxvezo.frmStockReport = main.MdiChildren.OfType(Of ReportDesignerIxvezo.frmStockReport).Single()
                SetField(sr, "strings", "(2,3)")
                CType(Member(sr, "rbFinishStock"), RadioButton).Checked = True
                CType(Member(sr, "txtOpgFinPcs"), Control).Text = "7"
                CType(Member(sr, "Button1"), Button).PerformClick()
                CType(Member(sr, "txtOpgFinPcs"), Control).Text = "9"
                CType(Member(sr, "txtOpgJobAmt"), Control).Text = ""
                CType(Member(sr, "Button1"), Button).PerformClick()
                Assert.Equal({"Finish 7.000", "Grey 0.000", "Job 0.000", "Mill 0.000"},
                             Rows(YearDb, "SELECT opening, oppcs FROM openingmst WHERE companyid=1 ORDER BY opening").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
                sr.Close()
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

End Class
