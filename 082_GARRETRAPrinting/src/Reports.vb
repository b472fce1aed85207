Imports DevExpress.XtraReports.UI

' The report classes that frmPreview and the report forms of this part bind their data to. Their
' designer files did not come down with the part: each report takes its layout from the .repx file
' that its caller loads from the model's Reports folder, and prints its DataSource with it. The
' controls that the callers set by name (caption, amount in words, barcode, add/less subreports)
' are declared here in the bands where the layouts place them; a loaded layout takes them over by
' name. The account master list, the bank reconciliation, the brokerage list, the item analysis, the
' mill pending list and the barcode labels of Generate Barcode are laid out over their rows by their
' windows when no layout is chosen (GARRETRA.Printer.ReportBands), the bills and vouchers by
' frmPreview (ReportBands.AddVoucherBands, keeping the named controls) and the add/less
' subreports by themselves.

''' <summary>Sale invoice (Reports\Invoices, Reports\GREYPRETURN); add/less lines in XrSubreport1.</summary>
Public Class Invoice
    Inherits XtraReport
    Friend WithEvents ReportHeader As New ReportHeaderBand()
    Friend WithEvents Detail As New DetailBand()
    Friend WithEvents ReportFooter As New ReportFooterBand()
    Friend WithEvents XrSubreport1 As New XRSubreport() With {.Name = "XrSubreport1"}
    Public Sub New()
        ReportFooter.Controls.Add(XrSubreport1)
        Bands.AddRange(New Band() {ReportHeader, Detail, ReportFooter})
    End Sub
End Class

''' <summary>Sale/purchase challan and order (Reports\Salechln, Orders, POrders).</summary>
Public Class Salechaln
    Inherits XtraReport
    Friend WithEvents ReportHeader As New ReportHeaderBand()
    Friend WithEvents Detail As New DetailBand()
    Friend WithEvents ReportFooter As New ReportFooterBand()
    Friend WithEvents xInvType As New XRLabel() With {.Name = "xInvType", .Text = "CHALLAN"}
    Friend WithEvents xBarCode As New XRBarCode() With {.Name = "xBarCode"}
    Friend WithEvents xRupees As New XRLabel() With {.Name = "xRupees"}
    Friend WithEvents XrSubreport1 As New XRSubreport() With {.Name = "XrSubreport1"}
    Public Sub New()
        ReportHeader.Controls.AddRange(New XRControl() {xBarCode, xInvType})
        ReportFooter.Controls.AddRange(New XRControl() {xRupees, XrSubreport1})
        Bands.AddRange(New Band() {ReportHeader, Detail, ReportFooter})
    End Sub
End Class

''' <summary>Packing slip (Reports\PSlip).</summary>
Public Class PackingSlip
    Inherits XtraReport
    Friend WithEvents ReportHeader As New ReportHeaderBand()
    Friend WithEvents Detail As New DetailBand()
    Friend WithEvents ReportFooter As New ReportFooterBand()
    Friend WithEvents xInvType As New XRLabel() With {.Name = "xInvType", .Text = "PACKING SLIP"}
    Friend WithEvents xBarCode As New XRBarCode() With {.Name = "xBarCode"}
    Friend WithEvents xRupees As New XRLabel() With {.Name = "xRupees"}
    Friend WithEvents XrSubreport1 As New XRSubreport() With {.Name = "XrSubreport1"}
    Public Sub New()
        ReportHeader.Controls.AddRange(New XRControl() {xBarCode, xInvType})
        ReportFooter.Controls.AddRange(New XRControl() {xRupees, XrSubreport1})
        Bands.AddRange(New Band() {ReportHeader, Detail, ReportFooter})
    End Sub
End Class

''' <summary>Job work challan (Reports\JobChalan).</summary>
Public Class JobChallan
    Inherits XtraReport
    Friend WithEvents ReportHeader As New ReportHeaderBand()
    Friend WithEvents Detail As New DetailBand()
    Friend WithEvents ReportFooter As New ReportFooterBand()
    Friend WithEvents xInvType As New XRLabel() With {.Name = "xInvType", .Text = "JOB CHALLAN"}
    Friend WithEvents xRupees As New XRLabel() With {.Name = "xRupees"}
    Public Sub New()
        ReportHeader.Controls.Add(xInvType)
        ReportFooter.Controls.Add(xRupees)
        Bands.AddRange(New Band() {ReportHeader, Detail, ReportFooter})
    End Sub
End Class

''' <summary>Sales return (Reports\SRetrun); its add/less lines (subSRetrn) in XrSubreport1.</summary>
Public Class SReturn
    Inherits XtraReport
    Friend WithEvents Detail As New DetailBand()
    Friend WithEvents ReportFooter As New ReportFooterBand()
    Friend WithEvents XrSubreport1 As New XRSubreport() With {.Name = "XrSubreport1"}
    Public Sub New()
        ReportFooter.Controls.Add(XrSubreport1)
        Bands.AddRange(New Band() {Detail, ReportFooter})
    End Sub
End Class

''' <summary>Purchase return (Reports\PRetrun); its add/less lines (subPRetrn) in XrSubreport1.</summary>
Public Class PReturn
    Inherits XtraReport
    Friend WithEvents Detail As New DetailBand()
    Friend WithEvents ReportFooter As New ReportFooterBand()
    Friend WithEvents XrSubreport1 As New XRSubreport() With {.Name = "XrSubreport1"}
    Public Sub New()
        ReportFooter.Controls.Add(XrSubreport1)
        Bands.AddRange(New Band() {Detail, ReportFooter})
    End Sub
End Class

''' <summary>Job work inward challan (Reports\JobInwChalan).</summary>
Public Class JobInwardChallan
    Inherits XtraReport
End Class

''' <summary>Job work invoice (Reports\JOBINVOICE): takas in XrSubreport1, add/less in XrSubreport2.</summary>
Public Class JobInvoice
    Inherits XtraReport
    Friend WithEvents Detail As New DetailBand()
    Friend WithEvents ReportFooter As New ReportFooterBand()
    Friend WithEvents XrSubreport1 As New XRSubreport() With {.Name = "XrSubreport1"}
    Friend WithEvents XrSubreport2 As New XRSubreport() With {.Name = "XrSubreport2"}
    Public Sub New()
        ReportFooter.Controls.AddRange(New XRControl() {XrSubreport1, XrSubreport2})
        Bands.AddRange(New Band() {Detail, ReportFooter})
    End Sub
End Class

''' <summary>Taka lines of a job work invoice (table TAKAS).</summary>
Public Class JobInvoiceTaka
    Inherits XtraReport
End Class
''' <summary>Add/less lines of a job work invoice (table ALDATA), laid out as subAddLess.</summary>
Public Class JobInvoiceAddLess
    Inherits XtraReport
    Public Sub New()
        GARRETRA.Printer.ReportBands.AddBands(Me, "ALDATA", {}, {"AL_DESC", "AL_RATE|0.00", "AL_ONAMT|0.00", "AL_AMT|0.00"})
    End Sub
End Class
''' <summary>
''' Add/less lines of an invoice, challan or packing slip (table ALDATA): a row per line with its
''' name, rate, the amount it was worked on and its amount (GARRETRA.Printer.ReportBands).
''' </summary>
Public Class subAddLess
    Inherits XtraReport
    Public Sub New()
        GARRETRA.Printer.ReportBands.AddBands(Me, "ALDATA", {}, {"AL_DESC", "AL_RATE|0.00", "AL_ONAMT|0.00", "AL_AMT|0.00"})
    End Sub
End Class
''' <summary>Add/less lines of a sales return (table ALDATA), laid out as subAddLess.</summary>
Public Class subSRetrn
    Inherits XtraReport
    Public Sub New()
        GARRETRA.Printer.ReportBands.AddBands(Me, "ALDATA", {}, {"AL_DESC", "AL_RATE|0.00", "AL_ONAMT|0.00", "AL_AMT|0.00"})
    End Sub
End Class
''' <summary>Add/less lines of a purchase return (table ALDATA), laid out as subAddLess.</summary>
Public Class subPRetrn
    Inherits XtraReport
    Public Sub New()
        GARRETRA.Printer.ReportBands.AddBands(Me, "ALDATA", {}, {"AL_DESC", "AL_RATE|0.00", "AL_ONAMT|0.00", "AL_AMT|0.00"})
    End Sub
End Class
''' <summary>Patient card (Reports\PCARD).</summary>
Public Class PatientCard
    Inherits XtraReport
End Class
''' <summary>Diagnosis slip (Reports\DIAGNOSIS).</summary>
Public Class DiagnosisSlip
    Inherits XtraReport
End Class
''' <summary>Mill inward challan (Reports\MilInwrd).</summary>
Public Class millinward
    Inherits XtraReport
End Class
''' <summary>Mill outward challan (Reports\MilChlan), TAKANO_nn columns side by side.</summary>
Public Class milloutward
    Inherits XtraReport
End Class
''' <summary>Sale challan taka-wise (Reports\SalechlnTaka).</summary>
Public Class salechalantaka
    Inherits XtraReport
End Class
''' <summary>Receipt voucher (Reports\Receipts, Voucher.xml).</summary>
Public Class recvoucher
    Inherits XtraReport
End Class
''' <summary>Payment voucher (Reports\Payment, Voucher.xml).</summary>
Public Class payvoucher
    Inherits XtraReport
End Class
''' <summary>Payment voucher with part payments (Reports\Payment).</summary>
Public Class PAYVHWITHPART
    Inherits XtraReport
End Class
''' <summary>Receipt voucher with part payments (Reports\Receipts).</summary>
Public Class RECVHWITHPART
    Inherits XtraReport
End Class
''' <summary>Payment bank slip (RBI adapter form, Reports\Payment).</summary>
Public Class repRBIAdapter
    Inherits XtraReport
End Class
''' <summary>Ledger statement (Reports\Ledger).</summary>
Public Class ledger
    Inherits XtraReport
End Class
''' <summary>Retailer barcodes (Reports\Barcodes).</summary>
Public Class barcode_xtra
    Inherits XtraReport
End Class
''' <summary>Item code barcodes (Reports\ItmCdBarCd).</summary>
Public Class barcode_xtra_itmcode
    Inherits XtraReport
End Class
''' <summary>Design barcodes (Reports\DesgBarCd).</summary>
Public Class barcode_xtra_design
    Inherits XtraReport
End Class
''' <summary>Agency payment voucher, debit and credit side by side (Reports\AGPAYVH).</summary>
Public Class ag_payvher
    Inherits XtraReport
End Class
''' <summary>Agency payment voucher, single side (Reports\AGPAYVH).</summary>
Public Class AG_PAY_VH_SNGL_SIDE
    Inherits XtraReport
End Class
''' <summary>Grey purchase bill (Reports\GREYPBIL).</summary>
Public Class repGREYPURCHASEBIL
    Inherits XtraReport
End Class
''' <summary>Multi journal voucher (Reports\MLTIJRNLVH).</summary>
Public Class MLTIJRNLVH
    Inherits XtraReport
End Class
''' <summary>Agency final statement (Reports\AGFINAL).</summary>
Public Class xtraAgFinalrepo
    Inherits XtraReport
End Class
''' <summary>Brokerage list (Reports\Brokerge).</summary>
Public Class xtraBrokeragerepo
    Inherits XtraReport
End Class
''' <summary>Item analysis (Reports\ITMALYSIS).</summary>
Public Class xtraItmAnlysisrepo
    Inherits XtraReport
End Class
''' <summary>Account master list (Reports\acmstlst).</summary>
Public Class xtraMasterListrepo
    Inherits XtraReport
End Class
''' <summary>Mill pending list (Reports\MillPendg).</summary>
Public Class xtraMillPendlstrepo
    Inherits XtraReport
End Class
''' <summary>Bank reconciliation (Reports\bankrecon).</summary>
Public Class xtraReconciliationrepo
    Inherits XtraReport
End Class

''' <summary>The wait form that the agency pending list shows while it reads its data.</summary>
Public Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm
End Class

''' <summary>
''' The windows whose default layout is kept with comfunc.Get/SetDefaultPrintFormat under a
''' window number of its own (negative, apart from the menu numbers; the agency pending list uses
''' -1310).
''' </summary>
Friend Enum PrintWindow
    Item_Monthly_Ananlysis = -1320
End Enum
''' <summary>The barcode generator's two layout kinds, kept like PrintWindow.</summary>
Friend Enum enuPrintFormat
    BARCDITMCODE = -1321
    BARCDDESGN = -1322
End Enum
