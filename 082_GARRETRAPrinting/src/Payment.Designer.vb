<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Payment
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the XtraReport designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the XtraReport designer
    'It can be modified using the XtraReport designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Code128Generator1 As DevExpress.XtraPrinting.BarCode.Code128Generator = New DevExpress.XtraPrinting.BarCode.Code128Generator()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Payment))
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.xBarCode = New DevExpress.XtraReports.UI.XRBarCode()
        Me.xImgLogo = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.xInvType = New DevExpress.XtraReports.UI.XRLabel()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.xImgSign = New DevExpress.XtraReports.UI.XRPictureBox()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.xRupees = New DevExpress.XtraReports.UI.XRLabel()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.HeightF = 0!
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'TopMargin
        '
        Me.TopMargin.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.TopMargin.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopMargin.HeightF = 13!
        Me.TopMargin.Name = "TopMargin"
        Me.TopMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.TopMargin.StylePriority.UseBorders = False
        Me.TopMargin.StylePriority.UseFont = False
        Me.TopMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xBarCode
        '
        Me.xBarCode.AutoModule = True
        Me.xBarCode.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xBarCode.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.xBarCode.LocationFloat = New DevExpress.Utils.PointFloat(298.4166!, 0!)
        Me.xBarCode.Name = "xBarCode"
        Me.xBarCode.Padding = New DevExpress.XtraPrinting.PaddingInfo(10, 10, 0, 0, 100.0!)
        Me.xBarCode.SizeF = New System.Drawing.SizeF(193.5834!, 38.87501!)
        Me.xBarCode.StylePriority.UseBorders = False
        Me.xBarCode.StylePriority.UseFont = False
        Me.xBarCode.StylePriority.UseTextAlignment = False
        Me.xBarCode.Symbology = Code128Generator1
        Me.xBarCode.Text = "1001-25-225-2-201"
        Me.xBarCode.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        Me.xBarCode.Visible = False
        '
        'xImgLogo
        '
        Me.xImgLogo.Image = CType(resources.GetObject("xImgLogo.Image"), System.Drawing.Image)
        Me.xImgLogo.LocationFloat = New DevExpress.Utils.PointFloat(193.7083!, 10.00001!)
        Me.xImgLogo.Name = "xImgLogo"
        Me.xImgLogo.SizeF = New System.Drawing.SizeF(50.0!, 37.45838!)
        Me.xImgLogo.Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
        Me.xImgLogo.Visible = False
        '
        'xInvType
        '
        Me.xInvType.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.xInvType.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xInvType.LocationFloat = New DevExpress.Utils.PointFloat(298.4166!, 38.87501!)
        Me.xInvType.Name = "xInvType"
        Me.xInvType.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xInvType.SizeF = New System.Drawing.SizeF(193.5834!, 23.0!)
        Me.xInvType.StylePriority.UseBorders = False
        Me.xInvType.StylePriority.UseFont = False
        Me.xInvType.StylePriority.UseTextAlignment = False
        Me.xInvType.Text = "PAYMENT"
        Me.xInvType.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
        Me.xInvType.Visible = False
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 5.0!
        Me.BottomMargin.Name = "BottomMargin"
        Me.BottomMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.BottomMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'xImgSign
        '
        Me.xImgSign.LocationFloat = New DevExpress.Utils.PointFloat(360.8539!, 90.91676!)
        Me.xImgSign.Name = "xImgSign"
        Me.xImgSign.SizeF = New System.Drawing.SizeF(173.0797!, 62.83315!)
        Me.xImgSign.Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
        Me.xImgSign.Visible = False
        '
        'ReportFooter
        '
        Me.ReportFooter.HeightF = 50.99998!
        Me.ReportFooter.Name = "ReportFooter"
        '
        'xRupees
        '
        Me.xRupees.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Italic)
        Me.xRupees.LocationFloat = New DevExpress.Utils.PointFloat(10.00001!, 54.45833!)
        Me.xRupees.Name = "xRupees"
        Me.xRupees.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xRupees.SizeF = New System.Drawing.SizeF(452.5419!, 19.875!)
        Me.xRupees.StylePriority.UseFont = False
        Me.xRupees.StylePriority.UseTextAlignment = False
        Me.xRupees.Text = "Ruppees"
        Me.xRupees.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'ReportHeader
        '
        Me.ReportHeader.Borders = DevExpress.XtraPrinting.BorderSide.None
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xBarCode, Me.xInvType, Me.xImgLogo})
        Me.ReportHeader.HeightF = 61.87501!
        Me.ReportHeader.Name = "ReportHeader"
        Me.ReportHeader.StylePriority.UseBorders = False
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xImgSign})
        Me.PageFooter.HeightF = 193.4583!
        Me.PageFooter.Name = "PageFooter"
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel1, Me.xRupees})
        Me.PageHeader.HeightF = 137.5!
        Me.PageHeader.Name = "PageHeader"
        '
        'XrLabel1
        '
        Me.XrLabel1.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "PAYDATA.PARTY_NAME")})
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(10.00001!, 31.45835!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(100.0!, 23.0!)
        Me.XrLabel1.Text = "XrLabel1"
        '
        'Payment
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.TopMargin, Me.BottomMargin, Me.ReportFooter, Me.PageHeader, Me.ReportHeader, Me.PageFooter})
        Me.Bookmark = "Cheque Print"
        Me.DataMember = "BILDATA"
        Me.DisplayName = "Cheque Print"
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Landscape = True
        Me.Margins = New System.Drawing.Printing.Margins(41, 57, 13, 5)
        Me.PageHeight = 449
        Me.PageWidth = 902
        Me.PaperKind = System.Drawing.Printing.PaperKind.C65Envelope
        Me.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
        Me.Version = "12.1"
        Me.XmlDataPath = "D:\Projects\SoftAccounts 1.2\bin\Debug\Reports\Payment\Payment.xml"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents Detail As DevExpress.XtraReports.UI.DetailBand
    Friend WithEvents TopMargin As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMargin As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents xImgSign As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents xImgLogo As DevExpress.XtraReports.UI.XRPictureBox
    Friend WithEvents xBarCode As DevExpress.XtraReports.UI.XRBarCode
    Friend WithEvents xInvType As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents ReportFooter As DevExpress.XtraReports.UI.ReportFooterBand
    Friend WithEvents ReportHeader As DevExpress.XtraReports.UI.ReportHeaderBand
    Friend WithEvents PageFooter As DevExpress.XtraReports.UI.PageFooterBand
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents xRupees As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
End Class
