Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The year of ReportLayoutsDb (SIGMA TRADERS) with what the voucher prints read besides: sales
''' bill 1 of ALPHA FABRICS (GSTIN 24AAAAA1111A1Z1) carries CGST and SGST of 50 each (net 2100); a
''' sales return SR-1 of ALPHA (2 mtr COTTON at 100, less 10 discount), a purchase return PR-1 to
''' BETA MILLS (1 mtr SILK at 250), a job work outward JC-1 to BETA (5 pcs 50 mtr COTTON), a sale
''' challan CH-1 to ALPHA (3 pcs 30 mtr COTTON at 100) with its barcode CH1-0001, and an agency payment 7 of GAMMA SILKS for
''' bill AG-1 (1180) by cheque 000456; a mill outward MO-1 to BETA MILLS of two takas (101: 12 mtr, 102:
''' 10 mtr of COTTON, lot L-9).
''' </summary>
Public NotInheritable Class VoucherLayoutsDb
    Implements IDisposable

    Friend ReadOnly Db As New P88YearDb("vl_vouchers_test")

    Public Sub New()
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db.Name) With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(ReportYearDb.DatabaseFile("tabledata.sql")))
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        Db.Exec(ReportLayoutsDb.Scenario &
            "UPDATE accountmaster SET acgsttin='24AAAAA1111A1Z1' WHERE trnasid=7;" &
            "UPDATE billmaster SET netamount=2100 WHERE trnasid=1;" &
            "INSERT INTO bill_add_less_trans (trnasid,billtransid,srno,altransid,description,behavior,rateamount,onamount,amount,outputamount,ttype) VALUES " &
            "(1,1,1,1,'CGST','CGST',2.5,2000,50,2050,'BILL'),(2,1,2,2,'SGST','SGST',2.5,2000,50,2100,'BILL'),(3,6,1,3,'DISCOUNT','LESS',0,200,10,190,'BILL');" &
            "INSERT INTO billmaster (trnasid,coid,companyid,menutype,mnuactransid,billdate,voucherno,bill,actrnasid,netamount,upd) VALUES " &
            "(6,1,1,701,6,'2026-07-20',1,'SR-1',7,190,'0'),(7,1,1,601,5,'2026-07-22',1,'PR-1',8,250,'0'),(8,1,1,5201,3,'2026-07-25',1,'JC-1',8,0,'0'),(9,1,1,2201,3,'2026-07-28',1,'CH-1',7,3000,'0');" &
            "INSERT INTO btrans (trnasid,billtransid,srno,itemcode,desc1,companyid,menu_type,party_id,pcs,qty,rate,amount) VALUES " &
            "(6,6,1,1,'COTTON',1,701,7,0,2,100,200),(7,7,1,2,'SILK',1,601,8,0,1,250,250),(8,8,1,1,'COTTON',1,5201,8,5,50,0,0),(9,9,1,1,'COTTON',1,2201,7,3,30,100,3000);" &
            "INSERT INTO accountmaster (trnasid,acname) VALUES (10,'GAMMA SILKS');" &
            "INSERT INTO recdtrn_ag (trnasid,voucherno,actransid,mnuactransid,companyid,transdate,amount) VALUES (7,'7',10,7,1,'2026-08-10',1180);" &
            "INSERT INTO recdtrn_trans_ag (trnasid,slipid,srno,billid,billorchqdate,billorcheqno,typeitem,dramount,cramount,broker) VALUES " &
            "(1,7,1,1,'2026-07-11','AG-1','SELECT BILL',1180,0,'1'),(2,7,2,0,'2026-08-10','000456','CHEQUE',0,1180,'1');" &
            "INSERT INTO barcodes (trnasid,barcode,billtransid,bilno,itemid,desc1,srate,companyid) VALUES (1,'CH1-0001',9,'CH-1',1,'COTTON',120,1);" &
            "INSERT INTO billmaster (trnasid,coid,companyid,menutype,mnuactransid,billdate,voucherno,bill,actrnasid,lotno,upd) VALUES (10,1,1,3201,3,'2026-08-20',1,'MO-1',8,'L-9','0');" &
            "INSERT INTO btrans (trnasid,billtransid,srno,itemcode,desc1,companyid,menu_type,party_id,pcs,qty,rate,amount) VALUES (10,10,1,1,'COTTON',1,3201,8,2,22,10,220);" &
            "INSERT INTO takas (trnasid,billid,bsrno,itemcode,takarow,takano,lotno,pcs,qty,weight) VALUES " &
            "(11,'10',1,'1','0000000000000010001',101,'L-9',1,12,6),(12,'10',1,'1','0000000000000010002',102,'L-9',1,10,5);")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MySqlConnection.ClearAllPools()
        Db.Dispose()
    End Sub
End Class

''' <summary>
''' The voucher prints of frmPreview (082) with no layout file chosen, as the entry pads call them:
''' each page shows the company, the voucher's caption, number, date and party, a row per line with
''' its totals, the add/less lines and the amount in words (ReportBands.AddVoucherBands).
''' </summary>
<Collection("ReportLayouts")>
Public Class VoucherLayoutsTests
    Implements IClassFixture(Of VoucherLayoutsDb)

    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _Name As String

    Public Sub New(ByVal fixture As VoucherLayoutsDb)
        _Name = fixture.Db.Name
    End Sub

    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(o, value)
    End Sub

    Private Shared Function PageOf(ByVal preview As frmPreview) As List(Of String)
        Dim ctrl = DirectCast(Masters074Tests.Member(preview, "pCtrl"), DevExpress.XtraPrinting.Control.PrintControl)
        Return ctrl.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
    End Function

    ''' <summary>The page frmPreview shows for a print model, with its properties set as the pads set them.</summary>
    Private Function Preview(ByVal model As PRINTMODEL, ByVal opt As PRINTOPTION, ByVal id As Integer, ByVal netAmount As Double, ByVal caption As String,
                             Optional ByVal billId As Integer = 0, Optional ByVal vhId As Integer = 0) As List(Of String)
        Using conn As New MySqlConnection(ServerText & "database=" & _Name), parent As New Form() With {.IsMdiContainer = True}, boxes As System.Windows.Forms.Timer = Masters074Tests.CloseDialogsSoon()
            conn.Open()
            parent.Show()
            Dim p As New frmPreview("")
            p.CompanyID = 1
            p.PrintPreview = True
            p.TransactionID = id
            p.NetAmount = netAmount
            p.ReportLayout = ""
            p.Copies = 1
            If caption IsNot Nothing Then p.InvoiceCaption = caption
            p.PrinterName = ""
            p.ChallanNumbers = ""
            p.BarCodeValue = ""
            Assert.True(p.Print(parent, model, opt, conn, Nothing, "", 0, billId, vhId, False, "btrans", False))
            Dim page As List(Of String) = PageOf(p)
            p.Close()
            Return page
        End Using
    End Function

    Private Shared Sub InYear(ByVal check As Action)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            For Each d As String In {"Invoices", "SRetrun", "PRetrun", "Salechln", "JobChalan", "Receipts", "Payment", "AGPAYVH", "Barcodes", "MilChlan"}
                IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", d))
            Next
            check()
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    ''' <summary>
    ''' Sales bill 1 printed from its pad (050 salesfrm, Print): in the print dialog no layout is
    ''' chosen and Preview pressed; the page shows the caption the pad sets for a party with a
    ''' GSTIN, the bill's lines with their totals, its CGST/SGST lines, the net amount and its words.
    ''' </summary>
    <Fact>
    Public Sub SalesBill_PrintedFromItsPad_PreviewsItsLinesTotalsAndTaxLines()
        InYear(Sub()
                   Dim boxes As New List(Of String)
                   Using f As New sales.salesfrm(Nothing, _Name, 1, "2026-2027", 1, 0, 0, "TRADING", False)
                       SetField(f, "PRINTMODE", "WINDOWS")
                       SetField(f, "_mnuType", 201)
                       SetField(f, "NET_AMOUNT", 2100.0)
                       CType(Masters074Tests.Member(f, "txt_Bill"), Control).Tag = 1
                       CType(Masters074Tests.Member(f, "txt_Account"), Control).Tag = 7
                       Using t As New System.Windows.Forms.Timer With {.Interval = 300}
                           AddHandler t.Tick, Sub()
                                                  For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                      If TypeOf d Is printddialogfrm Then
                                                          CType(Masters074Tests.Member(d, "cmbLayout"), DevExpress.XtraEditors.ComboBoxEdit).Text = ""
                                                          CType(Masters074Tests.Member(d, "btnPreview"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                                      ElseIf d.Modal Then
                                                          boxes.Add(d.Text)
                                                          d.Close()
                                                      End If
                                                  Next
                                              End Sub
                           t.Start()
                           Masters074Tests.Run(f, "btn_Print_Click", f, EventArgs.Empty)
                       End Using
                       Dim pv As frmPreview = Application.OpenForms.OfType(Of frmPreview)().SingleOrDefault()
                       Assert.True(pv IsNot Nothing, "no preview: " & String.Join(" | ", boxes))
                       Dim page As List(Of String) = PageOf(pv)
                       pv.Close()
                       Assert.Equal("SIGMA TRADERS", page(0))
                       ReportLayoutsTests.AssertRow(page, "TAX INVOICE", "BILL NO. 1", "DATE 02/05/2026", "M/S. ALPHA FABRICS", "SURAT")
                       ReportLayoutsTests.AssertRow(page, "SRNO", "DESC1", "HSNCODE", "PCS", "QTY", "RATE", "AMOUNT")
                       ReportLayoutsTests.AssertRow(page, "1", "COTTON", "", "2.00", "20.00", "100.00", "2000.00")
                       ReportLayoutsTests.AssertRow(page, "TOTAL", "", "", "2.00", "20.00", "", "2000.00")
                       ReportLayoutsTests.AssertRow(page, "CGST", "2.50", "2000.00", "50.00", "SGST", "2.50", "2000.00", "50.00")
                       ReportLayoutsTests.AssertRow(page, "NET AMOUNT 2100.00", "Rupees Two Thousand One Hundred Only")
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' The purchase bill (092 purchasefrm's model Bill), the sales return with its discount line and
    ''' the purchase return (as Voucher to Voucher Print calls them) preview their lines and totals.
    ''' </summary>
    <Fact>
    Public Sub PurchaseBillAndReturns_PreviewTheirLinesAddLessAndNetAmount()
        InYear(Sub()
                   Dim page As List(Of String) = Preview(PRINTMODEL.Bill, PRINTOPTION.NONE, 3, 6000, "")
                   ReportLayoutsTests.AssertRow(page, "BILL NO. BM-101", "DATE 20/05/2026", "M/S. BETA MILLS", "MUMBAI")
                   ReportLayoutsTests.AssertRow(page, "1", "COTTON", "", "4.00", "40.00", "150.00", "6000.00", "TOTAL", "", "", "4.00", "40.00", "", "6000.00")
                   ReportLayoutsTests.AssertRow(page, "NET AMOUNT 6000.00", "Rupees Six Thousand Only")
                   page = Preview(PRINTMODEL.SALESRETURN, PRINTOPTION.NONE, 6, 190, Nothing)
                   ReportLayoutsTests.AssertRow(page, "SALES RETURN", "BILL NO. SR-1", "DATE 20/07/2026", "M/S. ALPHA FABRICS")
                   ReportLayoutsTests.AssertRow(page, "TOTAL", "", "", "0.00", "2.00", "", "200.00", "DISCOUNT", "0.00", "200.00", "10.00", "NET AMOUNT 190.00", "Rupees One Hundred Ninety Only")
                   page = Preview(PRINTMODEL.PURCHASERETURN, PRINTOPTION.NONE, 7, 250, Nothing)
                   ReportLayoutsTests.AssertRow(page, "PURCHASE RETURN", "BILL NO. PR-1", "DATE 22/07/2026", "M/S. BETA MILLS")
                   ReportLayoutsTests.AssertRow(page, "1", "SILK", "", "0.00", "1.00", "250.00", "250.00")
               End Sub)
    End Sub

    ''' <summary>
    ''' The challans: the job work outward challan as the handwork outward pad (067) calls it, with
    ''' the caption it sets, a sale challan, the mill outward challan as the mill outward window (040)
    ''' prints it, and the barcode labels the sale challan pad (047) prints.
    ''' </summary>
    <Fact>
    Public Sub Challans_PreviewTheirCaptionLinesAndTotals()
        InYear(Sub()
                   Dim page As List(Of String) = Preview(PRINTMODEL.BILLLAYOUTSII, PRINTOPTION.All, 8, 0, "JOBWORK OUTWARD CHALLAN")
                   Assert.Equal({"JOBWORK OUTWARD CHALLAN", "SIGMA TRADERS"}, page.Take(2).ToArray())
                   ReportLayoutsTests.AssertRow(page, "BILL NO. JC-1", "DATE 25/07/2026", "M/S. BETA MILLS")
                   ReportLayoutsTests.AssertRow(page, "1", "COTTON", "", "5.00", "50.00", "0.00", "0.00", "TOTAL", "", "", "5.00", "50.00", "", "0.00")
                   page = Preview(PRINTMODEL.REGULAR_CHALLAN, PRINTOPTION.NONE, 9, 3000, Nothing)
                   ReportLayoutsTests.AssertRow(page, "CHALLAN", "SIGMA TRADERS")
                   ReportLayoutsTests.AssertRow(page, "BILL NO. CH-1", "DATE 28/07/2026", "M/S. ALPHA FABRICS")
                   ReportLayoutsTests.AssertRow(page, "TOTAL", "", "", "3.00", "30.00", "", "3000.00", "NET AMOUNT 3000.00", "Rupees Three Thousand Only")
                   page = Preview(PRINTMODEL.MILLCHALLAN, CType(-1, PRINTOPTION), 10, 0, Nothing)
                   ReportLayoutsTests.AssertRow(page, "MILL OUTWARD CHALLAN", "CHALLAN NO. MO-1", "DATE 20/08/2026", "M/S. BETA MILLS", "QUALITY COTTON")
                   ReportLayoutsTests.AssertRow(page, "20/08/2026", "MO-1", "COTTON", "L-9", "1", "101", "1", "12.00", "6.00")
                   ReportLayoutsTests.AssertRow(page, "TOTAL", "", "", "", "", "", "2", "22.00", "11.00")
                   page = Preview(PRINTMODEL.BARCODE, PRINTOPTION.NONE, 9, 3000, Nothing, 9)
                   ReportLayoutsTests.AssertRow(page, "CH1-0001", "CH-1", "COTTON", "", "", "", "", "120.00")
               End Sub)
    End Sub

    ''' <summary>
    ''' The cash receipt of 1500 as the receipt pad (102) prints it as a voucher, also with its part
    ''' payments, and the agency payment voucher as its pad (055) prints it: its bill and cheque side by
    ''' side, or one below the other.
    ''' </summary>
    <Fact>
    Public Sub ReceiptAndAgencyPaymentVouchers_PreviewTheirPartyAmountsAndWords()
        InYear(Sub()
                   For Each model As PRINTMODEL In {PRINTMODEL.RECEIPTPRNT, PRINTMODEL.RECEIPTPRNT_WITHPART}
                       Dim page As List(Of String) = Preview(model, PRINTOPTION.VOUCHER, 1, 1500, Nothing)
                       ReportLayoutsTests.AssertRow(page, "VOUCHER NO. 1", "DATE 01/07/2026", "M/S. ALPHA FABRICS")
                       ReportLayoutsTests.AssertRow(page, "1500.00", "0.00", "TOTAL")
                       ReportLayoutsTests.AssertRow(page, "AMOUNT 1500.00", "Rupees One Thousand Five Hundred Only")
                   Next
                   ' The agency payment pad (055 xtraagpay) prints PAY_TAG, or AGPAY_VIEW (single side) by its setting.
                   Dim ag As List(Of String) = Preview(PRINTMODEL.PAY_TAG, PRINTOPTION.ReportView, 1, 0, "PAYMENT VOUCHER", 1, 7)
                   ReportLayoutsTests.AssertRow(ag, "SIGMA TRADERS", "PAYMENT VOUCHER", "VOUCHER NO. 7", "DATE 10/08/2026", "SUPPLIER GAMMA SILKS", "CUSTOMER ALPHA FABRICS")
                   ReportLayoutsTests.AssertRow(ag, "11/07/2026", "AG-1", "BILL", "30", "1180.00", "10/08/2026", "000456", "CHEQUE", "1180.00")
                   ReportLayoutsTests.AssertRow(ag, "TOTAL", "", "", "", "1180.00", "", "", "", "1180.00", "AMOUNT 1180.00")
                   ag = Preview(PRINTMODEL.AGPAY_VIEW, PRINTOPTION.ReportView, 1, 0, "PAYMENT VOUCHER", 1, 7)
                   ReportLayoutsTests.AssertRow(ag, "SIGMA TRADERS", "PAYMENT VOUCHER", "VOUCHER NO. 7")
                   ReportLayoutsTests.AssertRow(ag, "AG-1", "SELECT BILL", "", "1180.00", "0.00")
                   ReportLayoutsTests.AssertRow(ag, "000456", "CHEQUE", "", "0.00", "1180.00", "TOTAL", "", "", "", "1180.00", "1180.00")
               End Sub)
    End Sub

    ''' <summary>
    ''' Reports > Payment with Invoice Details (090 xtraPaymentDetail), receipts, Preview: the cash
    ''' receipt of 1500 from ALPHA FABRICS, which settles no bill, is on the page with its amount.
    ''' </summary>
    <Fact>
    Public Sub PaymentWithInvoiceDetails_ListsTheCashReceiptOnAccount()
        ReportLayoutsTests.InYear(
            Sub(parent)
                IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "PAYBILLDETAIL"))
                Dim w As New GARRETRA.Printing.xtraPaymentDetail(_Name)
                w.xShow(parent, 1, 1, -7, "", "")
                ReportLayoutsTests.Btn(w, "BTN_PREVIEW").PerformClick()
                Dim rep As XtraReport = CType(ReportYearDb.Member(ReportYearDb.Member(w, "SASPREVIEW"), "_XtraReport"), XtraReport)
                w.Close()
                Dim page As List(Of String) = ReportLayoutsTests.PageText(rep)
                ReportLayoutsTests.AssertRow(page, "01/07/2026", "401", "CASH", "ALPHA FABRICS", "SURAT")
                ReportLayoutsTests.AssertRow(page, "0.00", "1500.00", "0.00")
            End Sub)
    End Sub

    ''' <summary>
    ''' The document the messaging windows (077) send for sales bill 1 (frmPreview
    ''' GenerateExportableReportDocument) holds the same page: its lines, tax lines and net amount.
    ''' </summary>
    <Fact>
    Public Sub SalesBill_DocumentForMessaging_HoldsItsLinesAndTaxLines()
        InYear(Sub()
                   Using conn As New MySqlConnection(ServerText & "database=" & _Name), boxes As System.Windows.Forms.Timer = Masters074Tests.CloseDialogsSoon()
                       conn.Open()
                       Dim p As New frmPreview("")
                       p.TransactionID = 1
                       p.NetAmount = 2100
                       p.InvoiceCaption = "TAX INVOICE"
                       p.ReportLayout = ""
                       p.PrinterName = ""
                       Dim rep As XtraReport = p.GenerateExportableReportDocument(PRINTMODEL.INVOICE, conn)
                       Dim page As List(Of String) = ReportLayoutsTests.PageText(rep)
                       p.Dispose()
                       ReportLayoutsTests.AssertRow(page, "TAX INVOICE", "BILL NO. 1", "DATE 02/05/2026", "M/S. ALPHA FABRICS")
                       ReportLayoutsTests.AssertRow(page, "TOTAL", "", "", "2.00", "20.00", "", "2000.00", "CGST", "2.50", "2000.00", "50.00", "SGST")
                       ReportLayoutsTests.AssertRow(page, "NET AMOUNT 2100.00", "Rupees Two Thousand One Hundred Only")
                   End Using
               End Sub)
    End Sub

End Class
