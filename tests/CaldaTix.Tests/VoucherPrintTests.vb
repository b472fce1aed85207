Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Voucher prints run from the Reports menus on a year with the default rows of tabledata.sql:
''' Voucher to Voucher Print (091) of a sales return, Voucher to Voucher Print (DOS) (046
''' frmPrintCall) with the print settings Tools > Preference writes, and the envelope (046) with
''' the print design the default rows ship. No printer is installed here, so a page sent to the
''' printer ends in the print's own "No printers are installed." box.
''' </summary>
Public Class VoucherPrintTests

    Private Const Db As String = "entries_vprint_test"

    Private Shared Sub PerformClick(ByVal frm As Object, ByVal button As String)
        CType(MiscDb.Member(frm, button), Object).PerformClick()
    End Sub

    ''' <summary>
    ''' Sales return voucher 1 of ALPHA FABRICS: the print of the sales return is made from the
    ''' voucher's rows (SRetrun.xml) and sent to the printer; the window reports the run finished.
    ''' </summary>
    <Fact>
    Public Sub VoucherToVoucher_SalesReturn_IsPrintedWithItsSalesReturnLayout()
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, companyid) VALUES (20,'ALPHA FABRICS','AF1',1);" &
                                         "INSERT INTO itemmaster (trnasid, itemname) VALUES (11,'COTTON SAREE');" &
                                         "INSERT INTO billmaster (trnasid, coid, menutype, voucherno, bill, billdate, actrnasid, mnuactransid, netamount) VALUES (5,1,701,'1','SR-1',CURDATE(),20,6,200);" &
                                         "INSERT INTO btrans (trnasid, billtransid, itemcode, desc1, qty, rate, amount, companyid, menu_type) VALUES ('000000000005.001',5,11,'COTTON SAREE',2,100,200,1,701);")
                             Dim xml As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports", "SRetrun", "SRetrun.xml")
                             If IO.File.Exists(xml) Then IO.File.Delete(xml)
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim w As New GARRETRA.Printing.xtrav2vPrint(Db)
                                 w.xShow(parent, 1, "TRADERS", Year)
                                 Dim menu As Object = MiscDb.Member(w, "CMB_MENU")
                                 Dim items As IList = CType(menu.Properties.Items, IList)
                                 menu.SelectedIndex = Enumerable.Range(0, items.Count).First(Function(i) items(i).ToString.StartsWith("SALES RETURN ["))
                                 CType(MiscDb.Member(w, "TXT_VH_FROM"), Control).Text = "1"
                                 CType(MiscDb.Member(w, "TXT_VH_TO"), Control).Text = "1"
                                 PerformClick(w, "BTN_PRINT")
                                 Assert.True(IO.File.Exists(xml), "no sales return print: " & String.Join(" | ", shown))
                                 Dim text As String = IO.File.ReadAllText(xml)
                                 Assert.Contains("SR-1", text)
                                 Assert.Contains("ALPHA FABRICS", text)
                                 Assert.True(shown.Any(Function(s) s.Contains("Voucher to Voucher Print finished")), String.Join(" | ", shown))
                                 Assert.True(shown.All(Function(s) s.Contains("finished") OrElse s.Contains("No printers")), String.Join(" | ", shown))
                                 w.Close()
                             End Using
                         End Sub)
    End Sub

    ''' <summary>
    ''' Voucher to Voucher Print (DOS) of the SALES module, whose print settings name the DOS design
    ''' SALES SLIP as Tools > Preference writes them (format and type side by side): the design is
    ''' printed, not refused with "Template not set".
    ''' </summary>
    <Fact>
    Public Sub VoucherToVoucherDos_PrintsTheDesignThePreferenceSettingsName()
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO settings (Trnasid, menu_descr, Print, Type, CompanyId) VALUES (1,'SALES','SALES SLIP','DOS','1');" &
                                         "INSERT INTO printmaster (trnasid, print, printname, size, richtext, pageeject) VALUES (2,'Sales','SALES SLIP','12'," &
                                         "CONCAT('ôHeader:\""SALES SLIP\""\n','ôDetails:\nôDetMaster:\nôFooter:\nôTermsCond:\nôSubItemHeader:\nôSubItemDet:\nôSubItemFooter:\nôAddLess:\nôItemTotal:\nôDistinctDet:\n'),'-1');")
                             Dim prn As String = IO.Path.Combine(MIVOTOR.Class1.AppPath, "DosPrint.prn")
                             If IO.File.Exists(prn) Then IO.File.Delete(prn)
                             ' The print dialog is answered Print (one copy, the first format).
                             Answers(GetType(PrintDialog.dialogfrm)) = DialogResult.OK
                             Try
                                 Using parent As New Form With {.IsMdiContainer = True}
                                     parent.Show()
                                     Dim f As New ReportDesignerIxvezo.frmPrintCall("1", Db)
                                     f.MdiParent = parent
                                     f.Show()
                                     CType(MiscDb.Member(f, "cmbType"), ComboBox).Text = "Sales"
                                     Assert.Equal("SALES", CType(MiscDb.Member(f, "cmbModule"), ComboBox).Text)
                                     CType(MiscDb.Member(f, "txtFrom"), Control).Text = "1"
                                     CType(MiscDb.Member(f, "txtTo"), Control).Text = "1"
                                     PerformClick(f, "btnPrint")
                                     Assert.False(shown.Any(Function(s) s.Contains("Template not set")), String.Join(" | ", shown))
                                     Assert.True(IO.File.Exists(prn), "nothing printed: " & String.Join(" | ", shown))
                                     Assert.StartsWith("SALES SLIP", IO.File.ReadAllText(prn))
                                     f.Close()
                                 End Using
                             Finally
                                 If IO.File.Exists(prn) Then IO.File.Delete(prn)
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' Reports > Envelope with ALPHA FABRICS ticked prints the shipped design Account Print: the
    ''' party's name and address, sent to the printer.
    ''' </summary>
    <Fact>
    Public Sub Envelope_PrintsTheShippedAccountPrintDesign()
        InYear(Db, True, Sub(shown)
                             MiscDb.Exec(Db, "INSERT INTO accountmaster (trnasid, acname, accode, acflatno, acstreetrd, acothers, cityname, companyid) VALUES " &
                                         "(20,'ALPHA FABRICS','AF1','12 CLOTH MARKET','RING ROAD','','SURAT',1);")
                             Using parent As New Form With {.IsMdiContainer = True}
                                 parent.Show()
                                 Dim f As New ReportDesignerIxvezo.frmEnvelopPrinting(Db)
                                 f.MdiParent = parent
                                 f.Show()
                                 Dim list As Object = MiscDb.Member(f, "grdListAccounts")
                                 Dim rows As DataTable = CType(CType(MiscDb.Member(list, "flx"), C1.Win.C1FlexGrid.C1FlexGrid).DataSource, DataTable)
                                 For Each r As DataRow In rows.Rows
                                     r(0) = (Convert.ToString(r(1)) = "20")
                                 Next
                                 PerformClick(f, "btnOk")
                                 Assert.True(shown.Count > 0 AndAlso shown.All(Function(s) s.Contains("No printers")), String.Join(" | ", shown))
                                 f.Close()
                             End Using
                             ' The page it sends: the name in bold, then the address lines.
                             Using p As New PrintSample.PrintSamples(Db)
                                 p.nTransid = 20
                                 MiscDb.Run(p, "LoadPrint", "Account Print")
                                 MiscDb.Run(p, "DatabaseRuntime")
                                 Dim oPrint As New MIVOTOR.SLPrint
                                 MiscDb.Run(p, "WindowsBasedHeader", oPrint)
                                 Dim texts As New List(Of String)
                                 For i As Integer = 0 To oPrint.aPrint.Count - 1 Step 7
                                     If oPrint.aPrint(i).ToString.Trim <> "" Then texts.Add(oPrint.aPrint(i).ToString.Trim)
                                 Next
                                 Assert.Equal({"ALPHA FABRICS", "12 CLOTH MARKET", "RING ROAD", "SURAT"}, texts.ToArray)
                             End Using
                         End Sub)
    End Sub

End Class
