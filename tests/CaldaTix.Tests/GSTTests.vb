Imports System.Net
Imports System.Reflection
Imports Newtonsoft.Json.Linq
Imports NPOI.SS.UserModel
Imports Xunit

''' <summary>
''' The GST returns and e-way bills (065 GARRETRA.GST): the GSTR-9 workbook filled from the year
''' database into its template, the offline e-way JSON built from a saved sales bill, and the online
''' e-way generation when the portal cannot be reached. Against a scratch year database loaded from
''' table.sql (MariaDB 127.0.0.1:3310, db.sh); message boxes are closed by a timer. No test reaches an
''' outside host: web requests go to a proxy on a closed port of this machine.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class GSTTests

    Private Const Db As String = "garretra_gst065"
    Private Const CompanyGSTIN As String = "24AAACC1206D1ZM"

    ''' <summary>A company and a party in Gujarat, and one saved sales bill (201) of 1000 + 2.5% CGST and SGST with its e-way details.</summary>
    Private Shared Sub SeedSalesBill()
        Masters074Tests.NewYearDatabase(Db)
        Masters074Tests.Exec("USE " & Db & ";" &
            "INSERT INTO companymaster (trnasid,coname,coexciseno,costate,cityname,copin,coshopno,costreetrd,fromdt,todate) VALUES (1,'ACME TEXTILES','" & CompanyGSTIN & "','GUJARAT','SURAT',395002,'12','RING ROAD','2024-04-01','2025-03-31');" &
            "INSERT INTO accountmaster (trnasid,acname,acexiseno,acstate,cityname,acpin,acflatno,acstreetrd) VALUES (7,'RAJ FABRICS','24AAAPR1234F1Z5','GUJARAT','AHMEDABAD','380001','5','MG ROAD');" &
            "INSERT INTO billmaster (trnasid,menutype,bill,voucherno,billdate,actrnasid,coid,taxble_amt,cgst_amt,sgst_amt,igst_amt,netamount,lrnumber,lrdate,eway_gen) VALUES (10,201,'101','1','2024-04-10',7,1,1000,25,25,0,1050,'LR9','2024-04-10','0');" &
            "INSERT INTO btrans (trnasid,billtransid,srno,item,hsncode,qty,per,acc_value,cgst_rate,sgst_rate,igst_rate) VALUES ('1',10,1,'SAREE','5407',10,'mtr',1000,2.5,2.5,0);" &
            "INSERT INTO eway (billid,sup_type,sub_type,doc_type,transtype,eway_mode,distance,vhecltyp,vheclno) VALUES (10,'Outward','Supply','Tax Invoice','Regular','Road','120','Regular','GJ05AB1234');")
    End Sub

    Private Shared Sub DropScratch()
        Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db & ";")
    End Sub

    <Fact>
    Public Sub Gstr9FillsTheTemplatesHomeSheetWithTheCompanyGstinAndYear()
        SeedSalesBill()
        Dim template As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "reports", "gstr1_tmplte", "gstr9_tmplte.xlsm")
        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "gstr9_test.xlsx")
        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(template))
            Using wb As New NPOI.XSSF.UserModel.XSSFWorkbook()
                wb.CreateSheet("Read me").CreateRow(0).CreateCell(0).SetCellValue("GSTR-9")
                wb.CreateSheet("Home").CreateRow(6).CreateCell(0).SetCellValue("GSTIN")
                Using fs As New IO.FileStream(template, IO.FileMode.Create)
                    wb.Write(fs)
                End Using
            End Using
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraGSTR9(Db)
                f.XShow(Nothing, 1, "2024-2025")
                Masters074Tests.Run(f, "GenerateGSTR9")
                Dim ctl = CType(Masters074Tests.Member(f, "SpreadSheetCtrl"), DevExpress.XtraSpreadsheet.SpreadsheetControl)
                ctl.SaveDocument(saved)
                f.Close()
            End Using
            Using fs As New IO.FileStream(saved, IO.FileMode.Open, IO.FileAccess.Read)
                Dim home As ISheet = WorkbookFactory.Create(fs).GetSheet("Home")
                Assert.Equal(CompanyGSTIN, home.GetRow(6).GetCell(1).StringCellValue)
                Assert.Equal("2024-25", home.GetRow(6).GetCell(3).StringCellValue)
                Assert.Equal("GSTIN", home.GetRow(6).GetCell(0).StringCellValue)
            End Using
        Finally
            IO.File.Delete(template)
            IO.File.Delete(saved)
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub OfflineEWayJsonIsBuiltFromASavedSalesBill()
        SeedSalesBill()
        Dim json As String = IO.Path.Combine(IO.Path.GetTempPath(), "ewb_test.json")
        Dim cwd As String = Environment.CurrentDirectory
        Try
            ' The form keeps its export under c:\ewayjson, which Mono makes relative to the current folder.
            Environment.CurrentDirectory = IO.Path.GetTempPath()
            IO.File.Delete(json)
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New GARRETRA.GST.xtraE_Way_Offline(Db)
                f.xShow(Nothing, 1, "2024-2025", 1)
                CType(Masters074Tests.Member(f, "CMB_MENUS"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "201"
                CType(Masters074Tests.Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 1)
                CType(Masters074Tests.Member(f, "TXT_DT_TO"), C1.Win.C1Input.C1DateEdit).Value = New Date(2024, 4, 30)
                Assert.True(CBool(Masters074Tests.Run(f, "LoadBills")))
                Dim flx = CType(Masters074Tests.Member(f, "FLX"), C1.Win.C1FlexGrid.C1FlexGrid)
                Assert.Equal(2, flx.Rows.Count)
                f.GetType.GetField("_jSon_File", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, json)
                Assert.True(CBool(Masters074Tests.Run(f, "GenerateBulkJsonData")))
                f.Close()
            End Using
            Dim bill As JObject = CType(JObject.Parse(IO.File.ReadAllText(json))("billLists")(0), JObject)
            Assert.Equal(CompanyGSTIN, CStr(bill("userGstin")))
            Assert.Equal("O", CStr(bill("supplyType")))
            Assert.Equal(1, CInt(bill("subSupplyType")))
            Assert.Equal("INV", CStr(bill("docType")))
            Assert.Equal("101", CStr(bill("docNo")))
            Assert.Equal("24AAAPR1234F1Z5", CStr(bill("toGstin")))
            Assert.Equal(24, CInt(bill("toStateCode")))
            Assert.Equal(1, CInt(bill("transMode")))
            Assert.Equal(120, CInt(bill("transDistance")))
            Assert.Equal("R", CStr(bill("vehicleType")))
            Assert.Equal(1050.0, CDbl(bill("totInvValue")))
            Dim item As JToken = bill("itemList")(0)
            Assert.Equal(5407, CInt(item("hsnCode")))
            Assert.Equal("MTR", CStr(item("qtyUnit")))
            Assert.Equal(1000.0, CDbl(item("taxableAmount")))
            Assert.Equal(2.5, CDbl(item("cgstRate")))
        Finally
            Environment.CurrentDirectory = cwd
            IO.File.Delete(json)
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub StateCodeToolGivesEveryAccountOfACityTheChosenStateAndMergedName()
        Masters074Tests.NewYearDatabase(Db)
        Try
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
                Masters074Tests.Run(f, "SetStateCodes", 1)
                Assert.Equal("24", flx.GetDataDisplay(1, 3).Trim)
                flx(1, 4) = "surat city"
                Masters074Tests.Run(f, "SaveData")
                f.Close()
            End Using
            Dim acs As DataTable = Masters074Tests.Table("select trnasid, cityname, acstate from accountmaster order by trnasid;", Db)
            Assert.Equal({"SURAT CITY", "SURAT CITY", "VAPI"}, acs.Rows.Cast(Of DataRow).Select(Function(r) r("cityname").ToString).ToArray)
            Assert.Equal({"24", "24", ""}, acs.Rows.Cast(Of DataRow).Select(Function(r) r("acstate").ToString).ToArray)
        Finally
            DropScratch()
        End Try
    End Sub

    <Fact>
    Public Sub OnlineEWayMarksNothingGeneratedWhenThePortalCannotBeReached()
        SeedSalesBill()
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
                Dim cols As Object = Masters074Tests.Member(f, "_fcol")
                Dim sel As Integer = CInt(cols.GetType.GetField("sel").GetValue(cols))
                Dim ewayno As Integer = CInt(cols.GetType.GetField("ewayno").GetValue(cols))
                flx.SetCellCheck(1, sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                Masters074Tests.Run(f, "BackgrdWorker_DoWork", Nothing, Nothing)
                Assert.Equal("", flx.GetDataDisplay(1, ewayno).Trim)
                f.Close()
            End Using
            Dim bill As DataTable = Masters074Tests.Table("select billmaster.eway_gen, eway.eway_no from billmaster left join eway on (eway.billid=billmaster.trnasid) where (billmaster.trnasid=10);", Db)
            Assert.Equal("0", bill.Rows(0)("eway_gen").ToString)
            Assert.Equal("", bill.Rows(0)("eway_no").ToString)
        Finally
            WebRequest.DefaultWebProxy = proxy
            DropScratch()
        End Try
    End Sub

End Class
