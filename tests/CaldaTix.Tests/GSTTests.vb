' Exercises the GST windows of GARRETRA.GST by opening each on a scratch year database, setting
' its month or date controls, and calling its private fill or load methods through
' Masters074Tests.Member and Run. Results are read back from C1 workbooks, grids, DataTables or
' files the windows write. SeedGstBooks gives most tests one month of three sales, a sales return
' and a purchase, while SeedSalesBill gives the e-way tests one sales bill with e-way details; the
' tests that create the database drop it in Finally. Workbook tests load the templates
' ShippedTemplate finds and fill them through FillSheets.
Imports System.Net
Imports System.Reflection
Imports Newtonsoft.Json.Linq
Imports NPOI.SS.UserModel
Imports Xunit

''' <summary>
''' The GST returns and e-way bills (065 GARRETRA.GST): the GSTR-1, GSTR-2, GSTR-9, ITC-04, Statement 1A and
''' offline e-invoice workbooks filled from the year's bills (most into the templates the program ships), the
''' 3B inter-state table, the GSTR-2B purchase register, the offline e-way JSON built from a saved sales bill,
''' and the online e-way generation when the portal cannot be reached. Against a scratch year database loaded from
''' table.sql (MariaDB 127.0.0.1:3310, db.sh); message boxes are closed by a timer. No test reaches an
''' outside host: web requests go to a proxy on a closed port of this machine.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class GSTTests

    ''' <summary>
    ''' Scratch year database created by the seed methods and removed by DropScratch in each test's
    ''' Finally block.
    ''' </summary>
    Private Const Db As String = "garretra_gstprocs_t"
    ''' <summary>
    ''' The company's GSTIN, state code 24; tests check that it reaches the HOME, Home and statement
    ''' sheets and the e-way JSON as userGstin.
    ''' </summary>
    Private Const CompanyGSTIN As String = "24AAACC1206D1ZM"

    ''' <summary>A company and a party in Gujarat, and one saved sales bill (201) of 1000 + 2.5% CGST and SGST with its e-way details.</summary>
    Private Shared Sub SeedSalesBill()
        ' Here costate and acstate hold state names rather than codes, and the eway row holds road
        ' transport over 120 with a regular vehicle; the JSON test expects these as transMode 1,
        ' transDistance 120 and vehicleType "R".
        Masters074Tests.NewYearDatabase(Db)
        Masters074Tests.Exec("USE " & Db & ";" &
            "INSERT INTO companymaster (trnasid,coname,coexciseno,costate,cityname,copin,coshopno,costreetrd,fromdt,todate) VALUES (1,'ACME TEXTILES','" & CompanyGSTIN & "','GUJARAT','SURAT',395002,'12','RING ROAD','2024-04-01','2025-03-31');" &
            "INSERT INTO accountmaster (trnasid,acname,acexiseno,acstate,cityname,acpin,acflatno,acstreetrd) VALUES (7,'RAJ FABRICS','24AAAPR1234F1Z5','GUJARAT','AHMEDABAD','380001','5','MG ROAD');" &
            "INSERT INTO billmaster (trnasid,menutype,bill,voucherno,billdate,actrnasid,coid,taxble_amt,cgst_amt,sgst_amt,igst_amt,netamount,lrnumber,lrdate,eway_gen) VALUES (10,201,'101','1','2024-04-10',7,1,1000,25,25,0,1050,'LR9','2024-04-10','0');" &
            "INSERT INTO btrans (trnasid,billtransid,srno,desc1,hsncode,qty,per,acc_value,cgst_rate_hsn,sgst_rate_hsn) VALUES ('1',10,1,'SAREE','5407',10,'mtr',1000,2.5,2.5);" &
            "INSERT INTO eway (billid,sup_type,sub_type,doc_type,transtype,eway_mode,distance,vhecltyp,vheclno) VALUES (10,'Outward','Supply','Tax Invoice','Regular','Road','120','Regular','GJ05AB1234');")
    End Sub

    Private Shared Sub DropScratch()
        ' Used in every Finally block of this class, so a failing assertion does not leave the
        ' database for the next test.
        Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db & ";")
    End Sub

    ''' <summary>
    ''' The GST books of April 2025 of a Gujarat company, as the bill screens save them (Insert_Bill_Master,
    ''' btrans lines, the GST add-less lines of Insert_bill_add_less_trans): sale 101 of 1000 + 2.5% CGST and
    ''' SGST to a registered Gujarat party, sale 102 of 300000 + 5% IGST to an unregistered Maharashtra party,
    ''' sale 103 of 2000 + 12% IGST to a registered Maharashtra party, sales return 1 of 200 + 5% (CGST/SGST)
    ''' from the first party and purchase P55 of 5000 + 5% IGST from the Maharashtra dealer.
    ''' </summary>
    Private Shared Sub SeedGstBooks()
        ' The windows read the company's period as the program does, under its en-GB culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        ' Menutype 201 is a sale, 701 a sales return and 101 a purchase. The taxes follow from the
        ' rates: 1000 at 2.5% gives 25 CGST and 25 SGST, 300000 at 5% gives 15000 IGST, 2000 at
        ' 12% gives 240 IGST, 200 at 2.5% gives 5 and 5, and 5000 at 5% gives 250 IGST. The
        ' purchase line's own igst_amt is 0 with the 250 in igst_amt_hsn. The add-less rows repeat
        ' each tax with its behavior.
        Masters074Tests.NewYearDatabase(Db)
        Masters074Tests.Exec("USE " & Db & ";" &
            "INSERT INTO companymaster (trnasid,coname,coexciseno,costate,cityname,copin,fromdt,todate) VALUES (1,'ACME TEXTILES','" & CompanyGSTIN & "','24','SURAT',395002,'2025-04-01','2026-03-31');" &
            "INSERT INTO accountmaster (trnasid,acname,acexiseno,acstate,cityname,acpin) VALUES (7,'RAJ FABRICS','24AAAPR1234F1Z5','24','AHMEDABAD','380001'),(8,'WALK IN MUMBAI','','26','MUMBAI','400001'),(9,'DELTA MILLS','27AAACD1111K1Z2','26','MUMBAI','400002');" &
            "INSERT INTO addless_master (trnasid,aldescptn,albehavior) VALUES (1,'CGST','CGST'),(2,'SGST','SGST'),(3,'IGST','IGST');" &
            "INSERT INTO hsnmst (trnasid,hsn,hsndesc,uqc) VALUES (1,'5407','WOVEN FABRICS','MTR-METERS');" &
            "INSERT INTO billmaster (trnasid,menutype,bill,billno,voucherno,billdate,actrnasid,coid,taxble_amt,cgst_amt,sgst_amt,igst_amt,netamount,inv_type) VALUES " &
            "(10,201,'101',101,'1','2025-04-10',7,1,1000,25,25,0,1050,'Regular'),(11,201,'102',102,'2','2025-04-12',8,1,300000,0,0,15000,315000,'Regular')," &
            "(12,201,'103',103,'3','2025-04-15',9,1,2000,0,0,240,2240,'Regular'),(13,701,'1',1,'1','2025-04-20',7,1,200,5,5,0,210,'Regular')," &
            "(20,101,'P55',55,'1','2025-04-05',9,1,5000,0,0,250,5250,'Regular');" &
            "INSERT INTO btrans (trnasid,billtransid,srno,item,desc1,hsncode,pcs,qty,per,rate,amount,acc_value,cgst_rate,sgst_rate,igst_rate,cgst_amt,sgst_amt,igst_amt,igst_amt_hsn) VALUES " &
            "('1',10,1,'SAREE','SAREE','5407',2,10,'M',100,1000,1000,2.5,2.5,0,25,25,0,0),('2',11,1,'SAREE','SAREE','5407',100,3000,'M',100,300000,300000,0,0,5,0,0,15000,0)," &
            "('3',12,1,'SHIRT','SHIRT','6205',4,4,'P',500,2000,2000,0,0,12,0,0,240,0),('4',13,1,'SAREE','SAREE','5407',0,2,'M',100,200,200,2.5,2.5,0,5,5,0,0)," &
            "('5',20,1,'YARN','YARN','5402',0,500,'K',10,5000,5000,0,0,5,0,0,0,250);" &
            "INSERT INTO bill_add_less_trans (trnasid,billtransid,srno,description,rateamount,onamount,amount,altransid,behavior) VALUES " &
            "(1,10,1,'CGST',2.5,1000,25,1,'CGST'),(2,10,2,'SGST',2.5,1000,25,2,'SGST'),(3,11,1,'IGST',5,300000,15000,3,'IGST'),(4,12,1,'IGST',12,2000,240,3,'IGST')," &
            "(5,13,1,'CGST',2.5,200,5,1,'CGST'),(6,13,2,'SGST',2.5,200,5,2,'SGST'),(7,20,1,'IGST',5,5000,250,3,'IGST');")
    End Sub

    ''' <summary>A GST template shipped with the program (105_CaldaTix/src/reports/gstr1_tmplte).</summary>
    Private Shared Function ShippedTemplate(ByVal name As String) As String
        ' Walks up from the test output folder through each parent until the repository path holds
        ' the named file, so it works wherever the build puts the binaries.
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "reports", "gstr1_tmplte", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        ' Reached only when no ancestor folder holds the file; the message carries just the file
        ' name.
        Throw New IO.FileNotFoundException(name)
    End Function

    ''' <summary>Fills the named sheets of book (added when missing) through the window's own GenerateExcelSheets.</summary>
    Private Shared Function FillSheets(ByVal f As Object, ByVal book As C1.C1Excel.C1XLBook, ParamArray sheets As String()) As C1.C1Excel.C1XLBook
        ' A sheet is added first when the template lacks it, because GenerateExcelSheets writes
        ' into an existing sheet of that name. Each sheet must report success, and the sheet name
        ' is the failure message.
        For Each name As String In sheets
            If book.Sheets(name) Is Nothing Then book.Sheets.Add(name)
            Assert.True(CBool(Masters074Tests.Run(f, "GenerateExcelSheets", book, name)), name)
        Next
        Return book
    End Function

    <Fact>
    Public Sub Gstr1WorkbookSortsTheMonthsBillsIntoItsSheets()
        SeedGstBooks()
        Try
            Dim book As New C1.C1Excel.C1XLBook
            book.Load(ShippedTemplate("gstr1_tmplte.xlsx"))
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR1(Db)
                f.xShow(Nothing, 1, "2025-2026")
                ' The checked-combo value "4" selects April, the month all the seeded bills fall
                ' in.
                CType(Masters074Tests.Member(f, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "4"
                ' These are the sheets whose contents are asserted below; each is filled in turn
                ' through the window's own method.
                FillSheets(f, book, "b2b,sez,de", "b2cl", "cdnr", "hsn(b2b)", "docs")
                f.Close()
            End Using
            ' B2B: the registered parties' invoices, one row per rate; the large unregistered interstate one is B2CL.
            Dim b2b = book.Sheets("b2b,sez,de")
            ' Row index 4 is the first data row under the template headers. Bill 101's rate is 5
            ' because CGST 2.5 and SGST 2.5 are added, with taxable 1000 and place of supply
            ' 24-GUJARAT.
            Assert.Equal({"24AAAPR1234F1Z5", "101", "5", "1000", "24-GUJARAT"}, {CStr(b2b(4, 0).Value), CStr(b2b(4, 2).Value), CStr(b2b(4, 10).Value), CStr(b2b(4, 11).Value), CStr(b2b(4, 5).Value)})
            Assert.Equal({"103", "12", "27-MAHARASHTRA"}, {CStr(b2b(5, 2).Value), CStr(b2b(5, 10).Value), CStr(b2b(5, 5).Value)})
            ' Only two B2B rows: bill 102's buyer has no GSTIN, so it goes to B2CL below with its
            ' 300000.
            Assert.Null(b2b(6, 2).Value)
            Assert.Equal({"102", "300000"}, {CStr(book.Sheets("b2cl")(4, 0).Value), CStr(book.Sheets("b2cl")(4, 6).Value)})
            Dim cdnr = book.Sheets("cdnr")
            ' The sales return appears as credit note 1 of type C for 200.
            Assert.Equal({"1", "C", "200"}, {CStr(cdnr(4, 2).Value), CStr(cdnr(4, 4).Value), CStr(cdnr(4, 11).Value)})
            ' HSN of registered parties: the sales return counts against the sales of its HSN.
            Dim hsn = book.Sheets("hsn(b2b)")
            ' For HSN 5407 the sale of 10 less the return of 2 gives 8, and 1000 less 200 gives
            ' 800. The 300000 sale to the unregistered party is not counted, and 6205 comes next
            ' with bill 103's 2000.
            Assert.Equal({"5407", "MTR-METERS", "8", "800", "6205", "2000"}, {CStr(hsn(4, 0).Value), CStr(hsn(4, 2).Value), CStr(hsn(4, 3).Value), CStr(hsn(4, 6).Value), CStr(hsn(5, 0).Value), CStr(hsn(5, 6).Value)})
            Dim docs = book.Sheets("docs")
            ' Outward invoices numbered 101 to 103, three in all, and one credit note.
            Assert.Equal({"Invoices for outward supply", "101", "103", "3"}, {CStr(docs(4, 0).Value), CStr(docs(4, 1).Value), CStr(docs(4, 2).Value), CStr(docs(4, 3).Value)})
            Assert.Equal({"Credit Note", "1"}, {CStr(docs(5, 0).Value), CStr(docs(5, 3).Value)})
        Finally
            DropScratch()
        End Try
    End Sub

    ''' <summary>The per-HSN net figures of the HSN(B2B) sheet: HSN 5407's sale to the registered party less its sales return.</summary>
    <Fact>
    Public Sub Gstr1HsnNetFiguresTakeTheRegisteredPartysSalesLessItsReturn()
        SeedGstBooks()
        Try
            Dim sheet As C1.C1Excel.XLSheet = New C1.C1Excel.C1XLBook().Sheets.Add("hsn(b2b)")
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR1(Db)
                f.xShow(Nothing, 1, "2025-2026")
                CType(Masters074Tests.Member(f, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "4"
                ' Fills one HSN row directly: the sheet, row 4, the sheet name and HSN 5407.
                Masters074Tests.Run(f, "ArrangeHSNTaxData", sheet, 4, "hsn(b2b)", "5407")
                f.Close()
            End Using
            ' Taxable 1000 − 200 = 800, CGST 25 − 5 = 20, SGST 20, and the total 800 + 20 + 20 =
            ' 840.
            Assert.Equal({"840", "800", "20", "20"}, {CStr(sheet(4, 4).Value), CStr(sheet(4, 6).Value), CStr(sheet(4, 8).Value), CStr(sheet(4, 9).Value)})
        Finally
            DropScratch()
        End Try
    End Sub

    ''' <summary>GSTR-1 Summary [F5] for April previews each sheet's taxable value and taxes in the window's preview tab.</summary>
    <Fact>
    Public Sub Gstr1SummaryPreviewsEachSheetsFiguresOfTheMonth()
        SeedGstBooks()
        ' The summary reads its template from the application's own Reports folder, so the shipped
        ' file is copied there first.
        Dim template As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "gstr1_tmplte", "gstr1_tmplte.xlsx")
        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(template))
            IO.File.Copy(ShippedTemplate("gstr1_tmplte.xlsx"), template, True)
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR1(Db)
                f.xShow(Nothing, 1, "2025-2026")
                CType(Masters074Tests.Member(f, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "4"
                CType(Masters074Tests.Member(f, "BTN_SUMARY"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                Dim rep = CType(Masters074Tests.Member(Masters074Tests.Member(f, "SASPREVIEW"), "_XtraReport"), DevExpress.XtraReports.UI.XtraReport)
                Assert.NotNull(rep)
                Dim page As List(Of String) = ReportLayoutsTests.PageText(rep)
                f.Close()
                ' B2B: bills 101 and 103; B2CL: bill 102; CDNR: the sales return; each under its sheet.
                Dim z As String() = Enumerable.Repeat("0.00", 11).ToArray
                ReportLayoutsTests.AssertRow(page, "ACME TEXTILES", "SURAT GUJARAT", "FOR THE MONTH(S) - APRIL", "GSTR-1 SUMMARY", "TAX TYPE", "APR")
                ' B2B taxable 3000 = 1000 from bill 101 + 2000 from bill 103; its IGST is 240 from
                ' 103, while the CGST and SGST 25 on the next row are from 101.
                ReportLayoutsTests.AssertRow(page, {"01_B2B,SEZ,DE", "AV", "3000.00"}.Concat(z).Concat({"3000.00", "IGST", "240.00"}).ToArray)
                ReportLayoutsTests.AssertRow(page, {"CGST", "25.00"}.Concat(z).Concat({"25.00", "SGST", "25.00"}).ToArray)
                ReportLayoutsTests.AssertRow(page, {"02_B2CL", "AV", "300000.00"}.Concat(z).Concat({"300000.00", "IGST", "15000.00"}).ToArray)
                ' The return is within the state, so its IGST is 0.00.
                ReportLayoutsTests.AssertRow(page, {"04_CDNR", "AV", "200.00"}.Concat(z).Concat({"200.00", "IGST", "0.00"}).ToArray)
                Assert.DoesNotContain("637000.00", page)
            End Using
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub Gstr9FillsTheShippedTemplateFromTheYearsBills()
        SeedGstBooks()
        Dim template As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "gstr1_tmplte", "gstr9_tmplte.xlsm")
        ' The filled spreadsheet is saved to a temp file and read back with NPOI; Finally deletes
        ' it.
        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "gstr9_test.xlsx")
        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(template))
            IO.File.Copy(ShippedTemplate("gstr9_tmplte.xlsm"), template, True)
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR9(Db)
                f.XShow(Nothing, 1, "2025-2026")
                CType(Masters074Tests.Member(f, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "4"
                ' GenerateGSTR9 fills the window's spreadsheet control from the template copied
                ' above.
                Masters074Tests.Run(f, "GenerateGSTR9")
                Dim ctl = CType(Masters074Tests.Member(f, "SpreadSheetCtrl"), DevExpress.XtraSpreadsheet.SpreadsheetControl)
                ctl.SaveDocument(saved)
                f.Close()
            End Using
            Using fs As New IO.FileStream(saved, IO.FileMode.Open, IO.FileAccess.Read)
                Dim wb As IWorkbook = WorkbookFactory.Create(fs)
                ' Gives a cell's text as the sheet displays it. Row and column are zero-based, and
                ' a missing row or cell throws.
                Dim cell = Function(sheet As String, r As Integer, c As Integer) New DataFormatter().FormatCellValue(wb.GetSheet(sheet).GetRow(r).GetCell(c))
                Assert.Equal({CompanyGSTIN, "2025-26"}, {cell("Home", 6, 1), cell("Home", 6, 3)})
                ' 4A unregistered 300000 + 15000 IGST, 4B registered 1000 + 2000 with their taxes, 4I the sales return.
                Assert.Equal({"300000", "15000", "3000", "25", "240", "200"}, {cell("4 Outward", 6, 5), cell("4 Outward", 6, 8), cell("4 Outward", 7, 5), cell("4 Outward", 7, 6), cell("4 Outward", 7, 8), cell("4 Outward", 14, 5)})
                ' ITC availed is purchase P55's IGST of 250.
                Assert.Equal("250", cell("6 ITC Availed", 7, 6))
                ' For HSN 5407 the outward figure is 1000 + 300000 − 200 = 300800, sales to both
                ' kinds of buyer less the return.
                Assert.Equal({"5407", "WOVEN FABRICS", "300800", "6205"}, {cell("17 HSN Outward", 5, 1), cell("17 HSN Outward", 5, 2), cell("17 HSN Outward", 5, 5), cell("17 HSN Outward", 6, 1)})
                ' Inward HSN 5402 with 5000, from the purchase line.
                Assert.Equal({"5402", "5000"}, {cell("18 HSN Inward", 5, 1), cell("18 HSN Inward", 5, 5)})
            End Using
        Finally
            IO.File.Delete(saved)
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub Gstr2WorkbookListsThePurchasesByRateAndHsn()
        SeedGstBooks()
        Try
            Dim book As New C1.C1Excel.C1XLBook
            book.Load(ShippedTemplate("gstr2_tmplte.xlsx"))
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR2(Db)
                f.xShow(Nothing, 1, "2025-2026")
                CType(Masters074Tests.Member(f, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "4"
                ' b2b, b2bur and hsnsum are filled from the April purchases.
                FillSheets(f, book, "b2b", "b2bur", "hsnsum")
                f.Close()
            End Using
            Dim b2b = book.Sheets("b2b")
            ' Purchase P55 from the Maharashtra dealer: rate 5, taxable 5000, IGST 250,
            ' eligibility "Inputs" and ITC 250.
            Assert.Equal({"27AAACD1111K1Z2", "P55", "5", "5000", "250", "Inputs", "250"}, {CStr(b2b(4, 0).Value), CStr(b2b(4, 1).Value), CStr(b2b(4, 7).Value), CStr(b2b(4, 8).Value), CStr(b2b(4, 9).Value), CStr(b2b(4, 13).Value), CStr(b2b(4, 14).Value)})
            ' The only supplier is registered, so the unregistered sheet stays empty.
            Assert.Null(book.Sheets("b2bur")(4, 1).Value)
            ' The purchase line's IGST as its HSN split holds it (the pad leaves the line's own igst_amt 0).
            Assert.Equal({"5402", "5000", "250"}, {CStr(book.Sheets("hsnsum")(4, 0).Value), CStr(book.Sheets("hsnsum")(4, 5).Value), CStr(book.Sheets("hsnsum")(4, 6).Value)})
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub Itc04TableFourListsTheChallansSentToTheJobWorker()
        SeedGstBooks()
        Try
            Dim book As New C1.C1Excel.C1XLBook
            book.Load(ShippedTemplate("itc4_tmplte.xls"))
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraITC04(Db)
                f.xShow(Nothing, 1, "2025-2026", 2)
                CType(Masters074Tests.Member(f, "CMB_MONTHS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "4"
                ' The sales menu 201 is chosen as the outward challans listed in table 4.
                CType(Masters074Tests.Member(f, "CMB_OUTWARD"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                FillSheets(f, book, "HOME", "TABLE 4")
                f.Close()
            End Using
            ' The HOME sheet carries the company's GSTIN.
            Assert.Equal(CompanyGSTIN, CStr(book.Sheets("HOME")(4, 1).Value))
            Dim t4 = book.Sheets("TABLE 4")
            ' Challan 101 within the state (2.5 + 2.5), challan 103 to Maharashtra in pieces (IGST 5).
            Assert.Equal({"24AAAPR1234F1Z5", "101", "METERS", "10", "1000", "2.5"}, {CStr(t4(6, 1).Value), CStr(t4(6, 4).Value), CStr(t4(6, 8).Value), CStr(t4(6, 9).Value), CStr(t4(6, 10).Value), CStr(t4(6, 12).Value)})
            Assert.Equal({"103", "PIECES", "4", "5"}, {CStr(t4(8, 4).Value), CStr(t4(8, 8).Value), CStr(t4(8, 9).Value), CStr(t4(8, 11).Value)})
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub Statement1AListsInwardAndOutwardBillsSideBySide()
        SeedGstBooks()
        Try
            Dim book As New C1.C1Excel.C1XLBook
            book.Load(ShippedTemplate("stment_1a.xlsx"))
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.XtraStatement1A(Db)
                ' The field is set directly because no show method is called on this window.
                MiscDb.SetField(f, "company_id", 1)
                CType(Masters074Tests.Member(f, "TXT_DT_FROM"), DevExpress.XtraEditors.DateEdit).EditValue = New Date(2025, 4, 1)
                CType(Masters074Tests.Member(f, "TXT_DT_TO"), DevExpress.XtraEditors.DateEdit).EditValue = New Date(2025, 4, 30)
                FillSheets(f, book, "rfd_stmt01a")
                f.Close()
            End Using
            Dim s = book.Sheets("rfd_stmt01a")
            ' The company GSTIN sits at row 3 and column 2; the data rows start at row 10.
            Assert.Equal(CompanyGSTIN, CStr(s(3, 2).Value))
            ' Inward side: purchase P55 as an invoice with 5000 taxable and 250 tax.
            Assert.Equal({"27AAACD1111K1Z2", "Invoice", "P55", "5000", "250"}, {CStr(s(10, 2).Value), CStr(s(10, 3).Value), CStr(s(10, 4).Value), CStr(s(10, 7).Value), CStr(s(10, 8).Value)})
            ' Outward: sales 101, 102, 103 and the sales return, in date order.
            Assert.Equal({"101", "102", "103", "1", "Credit Note"}, {CStr(s(10, 13).Value), CStr(s(11, 13).Value), CStr(s(12, 13).Value), CStr(s(13, 13).Value), CStr(s(13, 12).Value)})
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub Gst3BInterStateTableTakesThePostedSalesToUnregisteredBuyers()
        SeedGstBooks()
        Try
            ' The IGST of sales 102 and 103 as the bills post it to the IGST account (ac_tr_type VATA).
            Masters074Tests.Exec("USE " & Db & ";" &
                "INSERT INTO accountmaster (trnasid,acname,ac_tr_type) VALUES (50,'IGST OUTPUT','VATA');" &
                "INSERT INTO garretra (trnasid,actrnasid,acdate,billid,companyid,menutype,cramount) VALUES (1,50,'2025-04-12',11,1,201,15000),(2,50,'2025-04-15',12,1,201,240);")
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGST3B(Db)
                f.xShow(Nothing, 1, "2025-2026", 2)
                CType(Masters074Tests.Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = New Date(2025, 4, 1)
                CType(Masters074Tests.Member(f, "TXT_DT_TO"), C1.Win.C1Input.C1DateEdit).Value = New Date(2025, 4, 30)
                ' The posted ledger balance is loaded before the inter-state table is asked for.
                Masters074Tests.Run(f, "LoadGSTLedgerBalance")
                Dim t = CType(Masters074Tests.Run(f, "Get3BInterStateSupplyData"), DataTable)
                f.Close()
                ' Only the unregistered Maharashtra buyer's bill; the registered one (103) stays out.
                Assert.Equal(1, t.Rows.Count)
                ' The row for bill 102 gives Maharashtra as place of supply, UNREGISTERED, taxable
                ' 300000 and IGST 15000.
                Assert.Equal({"27-MAHARASHTRA", "UNREGISTERED", "300000", "15000"}, {CStr(t.Rows(0)("PLACE_OF_SUPPLY")), CStr(t.Rows(0)("SUPPLY_TYPE")), CStr(t.Rows(0)("TAXABLE_VALUE")), CStr(t.Rows(0)("IGST"))})
            End Using
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub Gstr2BPurchaseRegisterTakesTheRegisteredSuppliersBillsOfThePeriod()
        SeedGstBooks()
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR2B(Db)
                f.Xshow(Nothing, 1)
                ' The dates are typed as dd/MM/yyyy text, which the en-GB culture set by
                ' SeedGstBooks reads.
                CType(Masters074Tests.Member(f, "TxtDataFrom"), DevExpress.XtraEditors.TextEdit).Text = "01/04/2025"
                CType(Masters074Tests.Member(f, "TxtDataTo"), DevExpress.XtraEditors.TextEdit).Text = "30/04/2025"
                ' LoadPurchaseRegister takes the database name and reports success as a Boolean;
                ' its rows land in dtble_PR.
                Assert.True(CBool(Masters074Tests.Run(f, "LoadPurchaseRegister", Db)))
                Dim pr = CType(Masters074Tests.Member(f, "dtble_PR"), DataTable)
                f.Close()
                ' Only the purchase; its month as the imported 2B statement keeps it, so the two can be matched.
                Assert.Equal(1, pr.Rows.Count)
                Assert.Equal({"27AAACD1111K1Z2", "Regular", "P55", "05/04/2025", "250", "202504", "APRIL, 2025"}, {CStr(pr.Rows(0)("gstin")), CStr(pr.Rows(0)("doc_type")), CStr(pr.Rows(0)("doc_no")), CStr(pr.Rows(0)("doc_dt")), CStr(pr.Rows(0)("taxval")), CStr(pr.Rows(0)("mnthno")), CStr(pr.Rows(0)("mnth"))})
            End Using
        Finally
            DropScratch()
        End Try
    End Sub

    ''' <summary>Removing the saved 2B statement of a month removes only the open company's rows of that month.</summary>
    <Fact>
    Public Sub Gstr2BRemovingAMonthsSavedStatementKeepsTheOtherCompanysRows()
        SeedGstBooks()
        Try
            ' Two saved rows for the same month, one of company 1 (the company the window is
            ' opened with) and one of company 2.
            Masters074Tests.Exec("USE " & Db & "; INSERT INTO gstr2b_xl (trnasid,coid,taxperiod,mnthno,gstin,doc_no) VALUES (1,1,'APRIL, 2025','202504','27AAACD1111K1Z2','P55'),(2,2,'APRIL, 2025','202504','27AAACD1111K1Z2','X9');")
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR2B(Db)
                f.Xshow(Nothing, 1)
                ' The month is chosen by the same label that gstr2b_xl stores in taxperiod.
                CType(Masters074Tests.Member(f, "CMB_MONTHS"), DevExpress.XtraEditors.ComboBoxEdit).Text = "APRIL, 2025"
                Masters074Tests.Run(f, "DeleteSavedData")
                f.Close()
            End Using
            Dim left = Masters074Tests.Table("SELECT coid FROM gstr2b_xl ORDER BY trnasid", Db)
            ' Only company 2's row is left after the delete.
            Assert.Equal({"2"}, left.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub OfflineEInvoiceSheetsCarryTheBillAndItsLines()
        SeedGstBooks()
        Try
            Dim book As New C1.C1Excel.C1XLBook
            book.Load(ShippedTemplate("EINV_FormB_V1_1.xlsm"))
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.XtraE_Invoice_Offline(Db)
                ' Both row indexes are seeded to 3, and the written bill and its line are read
                ' back from row 4 of each sheet.
                MiscDb.SetField(f, "invoiceRowIndex", 3)
                MiscDb.SetField(f, "itemRowIndex", 3)
                ' 11 is the trnasid of bill 102, so the sheets carry that bill.
                Assert.True(CBool(Masters074Tests.Run(f, "WriteEInvoice", book, 11)))
                Assert.True(CBool(Masters074Tests.Run(f, "WriteItems", book, 11)))
                f.Close()
            End Using
            Dim inv = book.Sheets("eInvoice")
            ' Bill 102 is B2B invoice 102 to an unregistered buyer (URP), state 27, with 300000
            ' taxable, 15000 IGST and 315000 in total.
            Assert.Equal({"B2B", "INV", "102", "URP", "27", "300000", "15000", "315000"}, {CStr(inv(4, 0).Value), CStr(inv(4, 4).Value), CStr(inv(4, 5).Value), CStr(inv(4, 7).Value), CStr(inv(4, 10).Value), CStr(inv(4, 32).Value), CStr(inv(4, 35).Value), CStr(inv(4, 41).Value)})
            Dim items = book.Sheets("Items")
            ' Its line is HSN 5407 of 3000 MTR at 5%, with the item total 315000.
            Assert.Equal({"5407", "MTR", "3000", "5", "315000"}, {CStr(items(4, 6).Value), CStr(items(4, 10).Value), CStr(items(4, 8).Value), CStr(items(4, 16).Value), CStr(items(4, 27).Value)})
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub OfflineEWayJsonIsBuiltFromASavedSalesBill()
        SeedSalesBill()
        ' A fresh temp folder per run, so an export left by an earlier run cannot satisfy the file
        ' check.
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        ' The form keeps its export under c:/ewayjson, which Mono makes relative to the current folder.
        Dim json As String = IO.Path.Combine(dir, "c:/ewayjson", "EWB" & Now.ToString("ddMM") & ".json")
        Dim cwd As String = Environment.CurrentDirectory
        Try
            ' The relative export path now lands inside the temp folder; Finally puts the working
            ' folder back.
            Environment.CurrentDirectory = dir
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraE_Way_Offline(Db)
                f.xShow(Nothing, 1, "2024-2025", 1)
                CType(Masters074Tests.Member(f, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                CType(Masters074Tests.Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 1)
                CType(Masters074Tests.Member(f, "TXT_DT_TO"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 30)
                Assert.True(CBool(Masters074Tests.Run(f, "LoadBills")))
                Dim flx = CType(Masters074Tests.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' The header row plus the one seeded sales bill.
                Assert.Equal(2, flx.Rows.Count)
                Assert.True(CBool(Masters074Tests.Run(f, "GenerateBulkJsonData")))
                f.Close()
            End Using
            ' The exported file holds a billLists array; the seeded bill is its first entry.
            Dim bill As JObject = CType(JObject.Parse(IO.File.ReadAllText(json))("billLists")(0), JObject)
            Assert.Equal(CompanyGSTIN, CStr(bill("userGstin")))
            ' The outward supply is "O" and subSupplyType 1, from the eway row's Outward and
            ' Supply.
            Assert.Equal("O", CStr(bill("supplyType")))
            Assert.Equal(1, CInt(bill("subSupplyType")))
            Assert.Equal("INV", CStr(bill("docType")))
            Assert.Equal("101", CStr(bill("docNo")))
            Assert.Equal("24AAAPR1234F1Z5", CStr(bill("toGstin")))
            Assert.Equal(24, CInt(bill("toStateCode")))
            ' Road gives transMode 1, and a Regular vehicle gives "R".
            Assert.Equal(1, CInt(bill("transMode")))
            Assert.Equal(120, CInt(bill("transDistance")))
            Assert.Equal("R", CStr(bill("vehicleType")))
            Assert.Equal(1050.0, CDbl(bill("totInvValue")))
            Dim item As JToken = bill("itemList")(0)
            Assert.Equal("SAREE", CStr(item("productName")))
            ' The HSN is written as a number, and the line's unit "mtr" is exported as "MTR".
            Assert.Equal(5407, CInt(item("hsnCode")))
            Assert.Equal("MTR", CStr(item("qtyUnit")))
            Assert.Equal(1000.0, CDbl(item("taxableAmount")))
            Assert.Equal(2.5, CDbl(item("cgstRate")))
            IO.Directory.Delete(dir, True)
        Finally
            Environment.CurrentDirectory = cwd
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub StateCodeToolGivesEveryAccountOfACityTheChosenStateAndMergedName()
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' Two accounts in lowercase "surat" and one in "VAPI", all with an empty state.
            Masters074Tests.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,cityname,acstate) VALUES (7,'RAJ FABRICS','surat',''),(8,'OM TRADERS','surat',''),(9,'SHIV SILK','VAPI','');")
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraSTCode(Db)
                f.xShow(Nothing)
                Dim flx = CType(Masters074Tests.Member(f, "FLX_ST"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' One row per city, in name order: surat, VAPI.
                Assert.Equal(3, flx.Rows.Count)
                Assert.Equal("surat", flx.GetDataDisplay(1, 1))
                flx.Row = 1
                flx(1, 2) = "GUJARAT"
                ' Choosing GUJARAT for row 1 fills its state code, 24, into column 3.
                Masters074Tests.Run(f, "SetStateCodes", 1)
                Assert.Equal("24", flx.GetDataDisplay(1, 3).Trim)
                flx(1, 4) = "surat city"
                ' Saving writes the merged name in capitals and the code to every account of that
                ' city.
                Masters074Tests.Run(f, "SaveData")
                f.Close()
            End Using
            Dim acs As DataTable = Masters074Tests.Table("select trnasid, cityname, acstate from accountmaster order by trnasid;", Db)
            ' Both surat accounts become SURAT CITY with state 24, and VAPI is left as it was.
            Assert.Equal({"SURAT CITY", "SURAT CITY", "VAPI"}, acs.Rows.Cast(Of DataRow).Select(Function(r) r("cityname").ToString).ToArray)
            Assert.Equal({"24", "24", ""}, acs.Rows.Cast(Of DataRow).Select(Function(r) r("acstate").ToString).ToArray)
        Finally
            DropScratch()
        End Try
    End Sub

    ''' <summary>The seeded sales carry no e-way flag, as the pads' Insert_Bill_Master leaves it: all three are listed.</summary>
    <Fact>
    Public Sub OnlineEWayListsTheSalesOfThePeriodWithNoEWayBill()
        SeedGstBooks()
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraE_Way_Online(Db)
                f.xShow(Nothing, 1, "2025-2026", 1)
                CType(Masters074Tests.Member(f, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                CType(Masters074Tests.Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = New Date(2025, 4, 1)
                CType(Masters074Tests.Member(f, "TXT_DT_TO"), C1.Win.C1Input.C1DateEdit).Value = New Date(2025, 4, 30)
                Assert.True(CBool(Masters074Tests.Run(f, "LoadBills")))
                ' The header plus sales 101, 102 and 103; the sales return is of menu 701, which
                ' was not chosen.
                Assert.Equal(4, CType(Masters074Tests.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid).Rows.Count)
                f.Close()
            End Using
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub OnlineEWayMarksNothingGeneratedWhenThePortalCannotBeReached()
        SeedSalesBill()
        ' Kept so Finally can restore the process-wide proxy for later tests.
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        Try
            ' Every web request of the run goes to a closed port of this machine.
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9")
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraE_Way_Online(Db)
                f.xShow(Nothing, 1, "2024-2025", 1)
                CType(Masters074Tests.Member(f, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                CType(Masters074Tests.Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 1)
                CType(Masters074Tests.Member(f, "TXT_DT_TO"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 30)
                Assert.True(CBool(Masters074Tests.Run(f, "LoadBills")))
                Dim flx = CType(Masters074Tests.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Column indexes are read from the _fcol fields by reflection, so the test follows
                ' the window's own layout.
                Dim cols As Object = Masters074Tests.Member(f, "_fcol")
                Dim sel As Integer = CInt(cols.GetType.GetField("sel").GetValue(cols))
                Dim ewayno As Integer = CInt(cols.GetType.GetField("ewayno").GetValue(cols))
                flx.SetCellCheck(1, sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                Masters074Tests.Run(f, "BackgrdWorker_DoWork", Nothing, Nothing)
                ' With the service unreachable, no e-way number is written into the grid.
                Assert.Equal("", flx.GetDataDisplay(1, ewayno).Trim)
                f.Close()
            End Using
            Dim bill As DataTable = Masters074Tests.Table("select billmaster.eway_gen, eway.eway_no from billmaster left join eway on (eway.billid=billmaster.trnasid) where (billmaster.trnasid=10);", Db)
            ' The bill's flag stays '0' and no e-way number is stored.
            Assert.Equal("0", bill.Rows(0)("eway_gen").ToString)
            Assert.Equal("", bill.Rows(0)("eway_no").ToString)
        Finally
            WebRequest.DefaultWebProxy = proxy
            DropScratch()
        End Try
    End Sub

    ''' <summary>
    ''' F3 in the sales pad opens the e-way details of the bill loaded, as its E-Way [F3] button names the
    ''' key: a sale of a menu that makes e-way bills (DefaultRowsTests' company) loaded by Previous.
    ''' </summary>
    <Fact>
    Public Sub SalesPadF3OpensTheEWayDetailsOfTheLoadedBill()
        ' Calls a private shared method of DefaultRowsTests by name with the given arguments.
        Dim helper = Function(name As String, args As Object()) GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
        ' The application's fetch service, connection and culture are saved so CloseCompany can
        ' put them back.
        Dim oldFetch As RaldaDor.Services.Fetch = InitializeApp.service_fetch
        Dim oldConn As MySql.Data.MySqlClient.MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        helper("LoadByTableBat", {})
        ' Menu 201 is set to make e-way bills, and one debtor and one sales bill of that menu are
        ' added.
        MiscDb.Exec("garretra_defrows_20612062", "UPDATE menumaster SET ewaygen='1' WHERE menutype=201;" &
                    "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                    "INSERT INTO billmaster (trnasid, voucherno, bill, billno, coid, menutype, actrnasid, delivery, mnuactransid, billdate, lrdate, netamount) VALUES (1,1,'1',1,1,201,20,20,3,'2061-04-10','2061-04-10',500);")
        Try
            ' The timer closes message boxes and collects their texts in shown.
            Using CType(helper("BoxCloser", {shown}), Timer)
                Dim main As MDI_frm_Main = CType(helper("OpenCompany", {}), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "&Sales").PerformClick()
                ' Single fails unless exactly one sales window is open.
                Dim f As sales.salesfrm = main.MdiChildren.OfType(Of sales.salesfrm).Single()
                ' Previous loads the saved bill into the pad.
                CType(Masters074Tests.Member(f, "btn_Previous"), Button).PerformClick()
                Masters074Tests.Run(f, "OnKeyDown", New KeyEventArgs(Keys.F3))
                ' One of the closed boxes must start with the e-way details title.
                Assert.Contains(shown, Function(b) b.StartsWith("e-Way Bill Details"))
            End Using
        Finally
            helper("CloseCompany", {oldFetch, oldConn, oldCulture})
        End Try
    End Sub

    <Fact>
    Public Sub OfflineEWayJsonCarriesAPartyNameWithQuotes()
        SeedSalesBill()
        ' Inside the VB string "" is one quote character, so the stored name is RAJ "SILK"
        ' FABRICS.
        Masters074Tests.Exec("UPDATE " & Db & ".accountmaster SET acname='RAJ ""SILK"" FABRICS' WHERE trnasid=7;")
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim json As String = IO.Path.Combine(dir, "c:/ewayjson", "EWB" & Now.ToString("ddMM") & ".json")
        Dim cwd As String = Environment.CurrentDirectory
        Try
            Environment.CurrentDirectory = dir
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraE_Way_Offline(Db)
                f.xShow(Nothing, 1, "2024-2025", 1)
                CType(Masters074Tests.Member(f, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                CType(Masters074Tests.Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 1)
                CType(Masters074Tests.Member(f, "TXT_DT_TO"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 30)
                Assert.True(CBool(Masters074Tests.Run(f, "LoadBills")))
                Assert.True(CBool(Masters074Tests.Run(f, "GenerateBulkJsonData")))
                f.Close()
            End Using
            Dim bill As JObject = CType(JObject.Parse(IO.File.ReadAllText(json))("billLists")(0), JObject)
            ' The name survives the JSON export and parse with its quotes intact.
            Assert.Equal("RAJ ""SILK"" FABRICS", CStr(bill("toTrdName")))
            IO.Directory.Delete(dir, True)
        Finally
            Environment.CurrentDirectory = cwd
            DropScratch()
        End Try
    End Sub
End Class
