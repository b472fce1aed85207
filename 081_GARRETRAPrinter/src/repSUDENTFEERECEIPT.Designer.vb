Partial Class repSUDENTFEERECEIPT
    Inherits DevExpress.XtraReports.UI.XtraReport

    'NOTE: The following procedure is required by the report designer
    'It can be modified using the report designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim XrSummary1 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary2 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Dim XrSummary3 As DevExpress.XtraReports.UI.XRSummary = New DevExpress.XtraReports.UI.XRSummary()
        Me.Detail = New DevExpress.XtraReports.UI.DetailBand()
        Me.XrLabel84 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel83 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel53 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel52 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel22 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel21 = New DevExpress.XtraReports.UI.XRLabel()
        Me.TopMargin = New DevExpress.XtraReports.UI.TopMarginBand()
        Me.BottomMargin = New DevExpress.XtraReports.UI.BottomMarginBand()
        Me.ReportHeader = New DevExpress.XtraReports.UI.ReportHeaderBand()
        Me.XrLabel80 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel79 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel78 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel77 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel76 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel75 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel74 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel73 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel72 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine27 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel71 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel70 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel69 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel68 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel67 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine26 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel66 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine25 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel65 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel64 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel63 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine24 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel45 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel44 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel43 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel42 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel41 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel40 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel39 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel38 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel37 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel36 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine14 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel35 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine13 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel34 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel33 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel32 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel18 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel17 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel16 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel15 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel14 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel13 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel12 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel11 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel10 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel9 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine3 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel8 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel7 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel6 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel4 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel3 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel2 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel1 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine1 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLine2 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel5 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel46 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel47 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel48 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel49 = New DevExpress.XtraReports.UI.XRLabel()
        Me.PageHeader = New DevExpress.XtraReports.UI.PageHeaderBand()
        Me.XrLine29 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel82 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel81 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine28 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel50 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine15 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLine5 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel20 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel19 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine4 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel51 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine16 = New DevExpress.XtraReports.UI.XRLine()
        Me.ReportFooter = New DevExpress.XtraReports.UI.ReportFooterBand()
        Me.PageFooter = New DevExpress.XtraReports.UI.PageFooterBand()
        Me.XrLabel93 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine36 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel92 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine35 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLine34 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel91 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel90 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine33 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel89 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel88 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine32 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel87 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel86 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine31 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel85 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine30 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLine23 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel62 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel61 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine22 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLine21 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel60 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel59 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine20 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel58 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel57 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine19 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel56 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel55 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine18 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel54 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine17 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel31 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine12 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel30 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine11 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLine10 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel29 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel28 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine9 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel27 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel26 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine8 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel25 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLabel24 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrLine7 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLine6 = New DevExpress.XtraReports.UI.XRLine()
        Me.XrLabel23 = New DevExpress.XtraReports.UI.XRLabel()
        Me.XrCrossBandBox1 = New DevExpress.XtraReports.UI.XRCrossBandBox()
        Me.XrCrossBandBox2 = New DevExpress.XtraReports.UI.XRCrossBandBox()
        Me.XrCrossBandBox3 = New DevExpress.XtraReports.UI.XRCrossBandBox()
        Me._NB = New DevExpress.XtraReports.UI.CalculatedField()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel84, Me.XrLabel83, Me.XrLabel53, Me.XrLabel52, Me.XrLabel22, Me.XrLabel21})
        Me.Detail.HeightF = 21.0!
        Me.Detail.Name = "Detail"
        Me.Detail.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.Detail.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrLabel84
        '
        Me.XrLabel84.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ALOUTAMT", "{0:#0.00}")})
        Me.XrLabel84.LocationFloat = New DevExpress.Utils.PointFloat(1018.417!, 0.0!)
        Me.XrLabel84.Name = "XrLabel84"
        Me.XrLabel84.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel84.SizeF = New System.Drawing.SizeF(94.9585!, 21.0!)
        Me.XrLabel84.StylePriority.UseTextAlignment = False
        Me.XrLabel84.Text = "XrLabel21"
        Me.XrLabel84.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel83
        '
        Me.XrLabel83.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ALDESC")})
        Me.XrLabel83.LocationFloat = New DevExpress.Utils.PointFloat(757.0!, 0.0!)
        Me.XrLabel83.Name = "XrLabel83"
        Me.XrLabel83.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel83.SizeF = New System.Drawing.SizeF(257.0833!, 21.0!)
        Me.XrLabel83.StylePriority.UseTextAlignment = False
        Me.XrLabel83.Text = "XrLabel21"
        Me.XrLabel83.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrLabel53
        '
        Me.XrLabel53.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ALOUTAMT", "{0:#0.00}")})
        Me.XrLabel53.LocationFloat = New DevExpress.Utils.PointFloat(639.0834!, 0.0!)
        Me.XrLabel53.Name = "XrLabel53"
        Me.XrLabel53.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel53.SizeF = New System.Drawing.SizeF(99.29169!, 21.0!)
        Me.XrLabel53.StylePriority.UseTextAlignment = False
        Me.XrLabel53.Text = "XrLabel21"
        Me.XrLabel53.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel52
        '
        Me.XrLabel52.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ALDESC")})
        Me.XrLabel52.LocationFloat = New DevExpress.Utils.PointFloat(382.0!, 0.0!)
        Me.XrLabel52.Name = "XrLabel52"
        Me.XrLabel52.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel52.SizeF = New System.Drawing.SizeF(257.0833!, 21.0!)
        Me.XrLabel52.StylePriority.UseTextAlignment = False
        Me.XrLabel52.Text = "XrLabel21"
        Me.XrLabel52.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'XrLabel22
        '
        Me.XrLabel22.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ALOUTAMT", "{0:#0.00}")})
        Me.XrLabel22.LocationFloat = New DevExpress.Utils.PointFloat(264.4167!, 0.0!)
        Me.XrLabel22.Multiline = True
        Me.XrLabel22.Name = "XrLabel22"
        Me.XrLabel22.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel22.SizeF = New System.Drawing.SizeF(99.29169!, 21.0!)
        Me.XrLabel22.StylePriority.UseTextAlignment = False
        Me.XrLabel22.Text = vbCrLf
        Me.XrLabel22.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel21
        '
        Me.XrLabel21.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ALDESC")})
        Me.XrLabel21.LocationFloat = New DevExpress.Utils.PointFloat(7.000001!, 0.0!)
        Me.XrLabel21.Name = "XrLabel21"
        Me.XrLabel21.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel21.SizeF = New System.Drawing.SizeF(257.0833!, 21.0!)
        Me.XrLabel21.StylePriority.UseTextAlignment = False
        Me.XrLabel21.Text = "XrLabel21"
        Me.XrLabel21.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        '
        'TopMargin
        '
        Me.TopMargin.HeightF = 42.0!
        Me.TopMargin.Name = "TopMargin"
        Me.TopMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.TopMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'BottomMargin
        '
        Me.BottomMargin.HeightF = 40.25002!
        Me.BottomMargin.Name = "BottomMargin"
        Me.BottomMargin.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
        Me.BottomMargin.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'ReportHeader
        '
        Me.ReportHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel80, Me.XrLabel79, Me.XrLabel78, Me.XrLabel77, Me.XrLabel76, Me.XrLabel75, Me.XrLabel74, Me.XrLabel73, Me.XrLabel72, Me.XrLine27, Me.XrLabel71, Me.XrLabel70, Me.XrLabel69, Me.XrLabel68, Me.XrLabel67, Me.XrLine26, Me.XrLabel66, Me.XrLine25, Me.XrLabel65, Me.XrLabel64, Me.XrLabel63, Me.XrLine24, Me.XrLabel45, Me.XrLabel44, Me.XrLabel43, Me.XrLabel42, Me.XrLabel41, Me.XrLabel40, Me.XrLabel39, Me.XrLabel38, Me.XrLabel37, Me.XrLabel36, Me.XrLine14, Me.XrLabel35, Me.XrLine13, Me.XrLabel34, Me.XrLabel33, Me.XrLabel32, Me.XrLabel18, Me.XrLabel17, Me.XrLabel16, Me.XrLabel15, Me.XrLabel14, Me.XrLabel13, Me.XrLabel12, Me.XrLabel11, Me.XrLabel10, Me.XrLabel9, Me.XrLine3, Me.XrLabel8, Me.XrLabel7, Me.XrLabel6, Me.XrLabel4, Me.XrLabel3, Me.XrLabel2, Me.XrLabel1, Me.XrLine1, Me.XrLine2, Me.XrLabel5, Me.XrLabel46, Me.XrLabel47, Me.XrLabel48, Me.XrLabel49})
        Me.ReportHeader.HeightF = 161.0417!
        Me.ReportHeader.Name = "ReportHeader"
        '
        'XrLabel80
        '
        Me.XrLabel80.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.DIVISION")})
        Me.XrLabel80.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.XrLabel80.LocationFloat = New DevExpress.Utils.PointFloat(1079.375!, 141.0417!)
        Me.XrLabel80.Name = "XrLabel80"
        Me.XrLabel80.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel80.SizeF = New System.Drawing.SizeF(36.4584!, 20.0!)
        Me.XrLabel80.StylePriority.UseFont = False
        Me.XrLabel80.Text = "XrLabel14"
        '
        'XrLabel79
        '
        Me.XrLabel79.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel79.LocationFloat = New DevExpress.Utils.PointFloat(1031.25!, 141.0417!)
        Me.XrLabel79.Name = "XrLabel79"
        Me.XrLabel79.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel79.SizeF = New System.Drawing.SizeF(48.12506!, 20.0!)
        Me.XrLabel79.StylePriority.UseFont = False
        Me.XrLabel79.Text = "Division:"
        '
        'XrLabel78
        '
        Me.XrLabel78.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.PR_STD")})
        Me.XrLabel78.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.XrLabel78.LocationFloat = New DevExpress.Utils.PointFloat(986.4584!, 141.0417!)
        Me.XrLabel78.Name = "XrLabel78"
        Me.XrLabel78.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel78.SizeF = New System.Drawing.SizeF(44.79164!, 20.0!)
        Me.XrLabel78.StylePriority.UseFont = False
        Me.XrLabel78.Text = "XrLabel14"
        '
        'XrLabel77
        '
        Me.XrLabel77.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel77.LocationFloat = New DevExpress.Utils.PointFloat(929.3334!, 141.0417!)
        Me.XrLabel77.Name = "XrLabel77"
        Me.XrLabel77.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel77.SizeF = New System.Drawing.SizeF(57.12505!, 20.0!)
        Me.XrLabel77.StylePriority.UseFont = False
        Me.XrLabel77.Text = "Standard :"
        '
        'XrLabel76
        '
        Me.XrLabel76.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.CODE")})
        Me.XrLabel76.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel76.LocationFloat = New DevExpress.Utils.PointFloat(841.9584!, 141.0417!)
        Me.XrLabel76.Name = "XrLabel76"
        Me.XrLabel76.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel76.SizeF = New System.Drawing.SizeF(87.37498!, 20.0!)
        Me.XrLabel76.StylePriority.UseFont = False
        Me.XrLabel76.Text = "XrLabel14"
        '
        'XrLabel75
        '
        Me.XrLabel75.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel75.LocationFloat = New DevExpress.Utils.PointFloat(830.0416!, 141.0417!)
        Me.XrLabel75.Name = "XrLabel75"
        Me.XrLabel75.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel75.SizeF = New System.Drawing.SizeF(11.91667!, 20.00002!)
        Me.XrLabel75.StylePriority.UseFont = False
        Me.XrLabel75.Text = ":"
        '
        'XrLabel74
        '
        Me.XrLabel74.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel74.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 141.0417!)
        Me.XrLabel74.Name = "XrLabel74"
        Me.XrLabel74.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel74.SizeF = New System.Drawing.SizeF(79.0!, 20.00001!)
        Me.XrLabel74.StylePriority.UseFont = False
        Me.XrLabel74.Text = "Student ID"
        '
        'XrLabel73
        '
        Me.XrLabel73.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ST_NAME")})
        Me.XrLabel73.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel73.LocationFloat = New DevExpress.Utils.PointFloat(841.9583!, 121.0417!)
        Me.XrLabel73.Name = "XrLabel73"
        Me.XrLabel73.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel73.SizeF = New System.Drawing.SizeF(275.7501!, 19.99999!)
        Me.XrLabel73.StylePriority.UseFont = False
        Me.XrLabel73.Text = "XrLabel7"
        '
        'XrLabel72
        '
        Me.XrLabel72.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel72.LocationFloat = New DevExpress.Utils.PointFloat(830.0416!, 121.0417!)
        Me.XrLabel72.Name = "XrLabel72"
        Me.XrLabel72.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel72.SizeF = New System.Drawing.SizeF(11.91667!, 20.00002!)
        Me.XrLabel72.StylePriority.UseFont = False
        Me.XrLabel72.Text = ":"
        '
        'XrLine27
        '
        Me.XrLine27.LocationFloat = New DevExpress.Utils.PointFloat(751.0416!, 119.0417!)
        Me.XrLine27.Name = "XrLine27"
        Me.XrLine27.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel71
        '
        Me.XrLabel71.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel71.LocationFloat = New DevExpress.Utils.PointFloat(751.0416!, 121.0416!)
        Me.XrLabel71.Name = "XrLabel71"
        Me.XrLabel71.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel71.SizeF = New System.Drawing.SizeF(79.0!, 20.00001!)
        Me.XrLabel71.StylePriority.UseFont = False
        Me.XrLabel71.Text = "Student Name"
        '
        'XrLabel70
        '
        Me.XrLabel70.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.BNK_DETAIL2")})
        Me.XrLabel70.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel70.LocationFloat = New DevExpress.Utils.PointFloat(965.6251!, 96.04168!)
        Me.XrLabel70.Name = "XrLabel70"
        Me.XrLabel70.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel70.SizeF = New System.Drawing.SizeF(147.7504!, 23.0!)
        Me.XrLabel70.StylePriority.UseFont = False
        Me.XrLabel70.StylePriority.UseTextAlignment = False
        Me.XrLabel70.Text = "XrLabel7"
        Me.XrLabel70.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel69
        '
        Me.XrLabel69.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.BNK_DETAIL1")})
        Me.XrLabel69.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel69.LocationFloat = New DevExpress.Utils.PointFloat(756.0833!, 96.04171!)
        Me.XrLabel69.Name = "XrLabel69"
        Me.XrLabel69.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel69.SizeF = New System.Drawing.SizeF(209.5417!, 23.0!)
        Me.XrLabel69.StylePriority.UseFont = False
        Me.XrLabel69.Text = "XrLabel7"
        '
        'XrLabel68
        '
        Me.XrLabel68.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.XrLabel68.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 77.04169!)
        Me.XrLabel68.Name = "XrLabel68"
        Me.XrLabel68.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel68.SizeF = New System.Drawing.SizeF(366.6667!, 19.0!)
        Me.XrLabel68.StylePriority.UseFont = False
        Me.XrLabel68.StylePriority.UseTextAlignment = False
        Me.XrLabel68.Text = "EASTGATE, RIVERTON"
        Me.XrLabel68.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel67
        '
        Me.XrLabel67.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.XrLabel67.LocationFloat = New DevExpress.Utils.PointFloat(751.0416!, 54.04169!)
        Me.XrLabel67.Name = "XrLabel67"
        Me.XrLabel67.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel67.SizeF = New System.Drawing.SizeF(366.6667!, 23.0!)
        Me.XrLabel67.StylePriority.UseFont = False
        Me.XrLabel67.StylePriority.UseTextAlignment = False
        Me.XrLabel67.Text = "SOUTH INDIAN BANK LTD."
        Me.XrLabel67.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine26
        '
        Me.XrLine26.LocationFloat = New DevExpress.Utils.PointFloat(751.0416!, 52.04169!)
        Me.XrLine26.Name = "XrLine26"
        Me.XrLine26.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel66
        '
        Me.XrLabel66.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.CO_NAME")})
        Me.XrLabel66.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.XrLabel66.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 27.04166!)
        Me.XrLabel66.Name = "XrLabel66"
        Me.XrLabel66.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel66.SizeF = New System.Drawing.SizeF(366.6667!, 23.0!)
        Me.XrLabel66.StylePriority.UseFont = False
        Me.XrLabel66.StylePriority.UseTextAlignment = False
        Me.XrLabel66.Text = "XrLabel4"
        Me.XrLabel66.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine25
        '
        Me.XrLine25.LocationFloat = New DevExpress.Utils.PointFloat(751.0416!, 23.04166!)
        Me.XrLine25.Name = "XrLine25"
        Me.XrLine25.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel65
        '
        Me.XrLabel65.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.XrLabel65.LocationFloat = New DevExpress.Utils.PointFloat(1014.083!, 1.041666!)
        Me.XrLabel65.Name = "XrLabel65"
        Me.XrLabel65.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel65.SizeF = New System.Drawing.SizeF(103.625!, 22.0!)
        Me.XrLabel65.StylePriority.UseFont = False
        Me.XrLabel65.StylePriority.UseTextAlignment = False
        Me.XrLabel65.Text = "Parent's Copy"
        Me.XrLabel65.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel64
        '
        Me.XrLabel64.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.QTR", "Quarter {0}")})
        Me.XrLabel64.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel64.LocationFloat = New DevExpress.Utils.PointFloat(845.0417!, 1.041667!)
        Me.XrLabel64.Name = "XrLabel64"
        Me.XrLabel64.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel64.SizeF = New System.Drawing.SizeF(169.0417!, 22.0!)
        Me.XrLabel64.StylePriority.UseFont = False
        Me.XrLabel64.StylePriority.UseTextAlignment = False
        Me.XrLabel64.Text = "Deposit Slip"
        Me.XrLabel64.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel63
        '
        Me.XrLabel63.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel63.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 1.041666!)
        Me.XrLabel63.Name = "XrLabel63"
        Me.XrLabel63.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel63.SizeF = New System.Drawing.SizeF(94.0!, 22.0!)
        Me.XrLabel63.StylePriority.UseFont = False
        Me.XrLabel63.Text = "Deposit Slip"
        '
        'XrLine24
        '
        Me.XrLine24.LocationFloat = New DevExpress.Utils.PointFloat(376.0416!, 119.0417!)
        Me.XrLine24.Name = "XrLine24"
        Me.XrLine24.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel45
        '
        Me.XrLabel45.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.CODE")})
        Me.XrLabel45.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel45.LocationFloat = New DevExpress.Utils.PointFloat(466.9583!, 141.0417!)
        Me.XrLabel45.Name = "XrLabel45"
        Me.XrLabel45.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel45.SizeF = New System.Drawing.SizeF(87.37498!, 20.0!)
        Me.XrLabel45.StylePriority.UseFont = False
        Me.XrLabel45.Text = "XrLabel14"
        '
        'XrLabel44
        '
        Me.XrLabel44.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ST_NAME")})
        Me.XrLabel44.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel44.LocationFloat = New DevExpress.Utils.PointFloat(466.9583!, 121.0417!)
        Me.XrLabel44.Name = "XrLabel44"
        Me.XrLabel44.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel44.SizeF = New System.Drawing.SizeF(275.7501!, 19.99999!)
        Me.XrLabel44.StylePriority.UseFont = False
        Me.XrLabel44.Text = "XrLabel7"
        '
        'XrLabel43
        '
        Me.XrLabel43.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel43.LocationFloat = New DevExpress.Utils.PointFloat(455.0416!, 141.0417!)
        Me.XrLabel43.Name = "XrLabel43"
        Me.XrLabel43.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel43.SizeF = New System.Drawing.SizeF(11.91667!, 20.00002!)
        Me.XrLabel43.StylePriority.UseFont = False
        Me.XrLabel43.Text = ":"
        '
        'XrLabel42
        '
        Me.XrLabel42.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel42.LocationFloat = New DevExpress.Utils.PointFloat(455.0416!, 121.0417!)
        Me.XrLabel42.Name = "XrLabel42"
        Me.XrLabel42.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel42.SizeF = New System.Drawing.SizeF(11.91667!, 20.00002!)
        Me.XrLabel42.StylePriority.UseFont = False
        Me.XrLabel42.Text = ":"
        '
        'XrLabel41
        '
        Me.XrLabel41.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel41.LocationFloat = New DevExpress.Utils.PointFloat(376.0416!, 141.0417!)
        Me.XrLabel41.Name = "XrLabel41"
        Me.XrLabel41.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel41.SizeF = New System.Drawing.SizeF(79.0!, 20.00001!)
        Me.XrLabel41.StylePriority.UseFont = False
        Me.XrLabel41.Text = "Student ID"
        '
        'XrLabel40
        '
        Me.XrLabel40.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel40.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 121.0416!)
        Me.XrLabel40.Name = "XrLabel40"
        Me.XrLabel40.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel40.SizeF = New System.Drawing.SizeF(79.0!, 20.00001!)
        Me.XrLabel40.StylePriority.UseFont = False
        Me.XrLabel40.Text = "Student Name"
        '
        'XrLabel39
        '
        Me.XrLabel39.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.BNK_DETAIL2")})
        Me.XrLabel39.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel39.LocationFloat = New DevExpress.Utils.PointFloat(597.9167!, 96.04171!)
        Me.XrLabel39.Name = "XrLabel39"
        Me.XrLabel39.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel39.SizeF = New System.Drawing.SizeF(140.4584!, 23.0!)
        Me.XrLabel39.StylePriority.UseFont = False
        Me.XrLabel39.StylePriority.UseTextAlignment = False
        Me.XrLabel39.Text = "XrLabel7"
        Me.XrLabel39.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel38
        '
        Me.XrLabel38.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.BNK_DETAIL1")})
        Me.XrLabel38.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel38.LocationFloat = New DevExpress.Utils.PointFloat(380.0417!, 96.04168!)
        Me.XrLabel38.Name = "XrLabel38"
        Me.XrLabel38.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel38.SizeF = New System.Drawing.SizeF(217.8751!, 23.0!)
        Me.XrLabel38.StylePriority.UseFont = False
        Me.XrLabel38.Text = "XrLabel7"
        '
        'XrLabel37
        '
        Me.XrLabel37.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.XrLabel37.LocationFloat = New DevExpress.Utils.PointFloat(376.0416!, 77.04171!)
        Me.XrLabel37.Name = "XrLabel37"
        Me.XrLabel37.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel37.SizeF = New System.Drawing.SizeF(366.6667!, 19.0!)
        Me.XrLabel37.StylePriority.UseFont = False
        Me.XrLabel37.StylePriority.UseTextAlignment = False
        Me.XrLabel37.Text = "EASTGATE, RIVERTON"
        Me.XrLabel37.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel36
        '
        Me.XrLabel36.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.XrLabel36.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 54.0417!)
        Me.XrLabel36.Name = "XrLabel36"
        Me.XrLabel36.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel36.SizeF = New System.Drawing.SizeF(366.6667!, 23.0!)
        Me.XrLabel36.StylePriority.UseFont = False
        Me.XrLabel36.StylePriority.UseTextAlignment = False
        Me.XrLabel36.Text = "SOUTH INDIAN BANK LTD."
        Me.XrLabel36.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine14
        '
        Me.XrLine14.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 52.04169!)
        Me.XrLine14.Name = "XrLine14"
        Me.XrLine14.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel35
        '
        Me.XrLabel35.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.CO_NAME")})
        Me.XrLabel35.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.XrLabel35.LocationFloat = New DevExpress.Utils.PointFloat(376.0416!, 27.04166!)
        Me.XrLabel35.Name = "XrLabel35"
        Me.XrLabel35.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel35.SizeF = New System.Drawing.SizeF(366.6667!, 23.0!)
        Me.XrLabel35.StylePriority.UseFont = False
        Me.XrLabel35.StylePriority.UseTextAlignment = False
        Me.XrLabel35.Text = "XrLabel4"
        Me.XrLabel35.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine13
        '
        Me.XrLine13.LocationFloat = New DevExpress.Utils.PointFloat(376.0416!, 23.04166!)
        Me.XrLine13.Name = "XrLine13"
        Me.XrLine13.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel34
        '
        Me.XrLabel34.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.XrLabel34.LocationFloat = New DevExpress.Utils.PointFloat(639.0834!, 1.041666!)
        Me.XrLabel34.Name = "XrLabel34"
        Me.XrLabel34.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel34.SizeF = New System.Drawing.SizeF(103.625!, 22.0!)
        Me.XrLabel34.StylePriority.UseFont = False
        Me.XrLabel34.StylePriority.UseTextAlignment = False
        Me.XrLabel34.Text = "School Copy"
        Me.XrLabel34.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel33
        '
        Me.XrLabel33.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.QTR", "Quarter {0}")})
        Me.XrLabel33.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel33.LocationFloat = New DevExpress.Utils.PointFloat(470.0417!, 1.041667!)
        Me.XrLabel33.Name = "XrLabel33"
        Me.XrLabel33.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel33.SizeF = New System.Drawing.SizeF(169.0417!, 22.0!)
        Me.XrLabel33.StylePriority.UseFont = False
        Me.XrLabel33.StylePriority.UseTextAlignment = False
        Me.XrLabel33.Text = "Deposit Slip"
        Me.XrLabel33.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel32
        '
        Me.XrLabel32.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel32.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 1.041667!)
        Me.XrLabel32.Name = "XrLabel32"
        Me.XrLabel32.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel32.SizeF = New System.Drawing.SizeF(94.0!, 22.0!)
        Me.XrLabel32.StylePriority.UseFont = False
        Me.XrLabel32.Text = "Deposit Slip"
        '
        'XrLabel18
        '
        Me.XrLabel18.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.DIVISION")})
        Me.XrLabel18.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.XrLabel18.LocationFloat = New DevExpress.Utils.PointFloat(331.25!, 141.0417!)
        Me.XrLabel18.Name = "XrLabel18"
        Me.XrLabel18.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel18.SizeF = New System.Drawing.SizeF(36.4584!, 20.0!)
        Me.XrLabel18.StylePriority.UseFont = False
        Me.XrLabel18.Text = "XrLabel14"
        '
        'XrLabel17
        '
        Me.XrLabel17.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel17.LocationFloat = New DevExpress.Utils.PointFloat(283.1249!, 141.0417!)
        Me.XrLabel17.Name = "XrLabel17"
        Me.XrLabel17.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel17.SizeF = New System.Drawing.SizeF(48.12506!, 20.0!)
        Me.XrLabel17.StylePriority.UseFont = False
        Me.XrLabel17.Text = "Division:"
        '
        'XrLabel16
        '
        Me.XrLabel16.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.PR_STD")})
        Me.XrLabel16.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.XrLabel16.LocationFloat = New DevExpress.Utils.PointFloat(236.4584!, 141.0417!)
        Me.XrLabel16.Name = "XrLabel16"
        Me.XrLabel16.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel16.SizeF = New System.Drawing.SizeF(44.79164!, 20.0!)
        Me.XrLabel16.StylePriority.UseFont = False
        Me.XrLabel16.Text = "XrLabel14"
        '
        'XrLabel15
        '
        Me.XrLabel15.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel15.LocationFloat = New DevExpress.Utils.PointFloat(179.3333!, 141.0417!)
        Me.XrLabel15.Name = "XrLabel15"
        Me.XrLabel15.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel15.SizeF = New System.Drawing.SizeF(57.12505!, 20.0!)
        Me.XrLabel15.StylePriority.UseFont = False
        Me.XrLabel15.Text = "Standard :"
        '
        'XrLabel14
        '
        Me.XrLabel14.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.CODE")})
        Me.XrLabel14.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel14.LocationFloat = New DevExpress.Utils.PointFloat(91.95833!, 141.0417!)
        Me.XrLabel14.Name = "XrLabel14"
        Me.XrLabel14.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel14.SizeF = New System.Drawing.SizeF(87.37498!, 20.0!)
        Me.XrLabel14.StylePriority.UseFont = False
        Me.XrLabel14.Text = "XrLabel14"
        '
        'XrLabel13
        '
        Me.XrLabel13.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.ST_NAME")})
        Me.XrLabel13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel13.LocationFloat = New DevExpress.Utils.PointFloat(91.95833!, 121.0417!)
        Me.XrLabel13.Name = "XrLabel13"
        Me.XrLabel13.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel13.SizeF = New System.Drawing.SizeF(275.7501!, 19.99999!)
        Me.XrLabel13.StylePriority.UseFont = False
        Me.XrLabel13.Text = "XrLabel7"
        '
        'XrLabel12
        '
        Me.XrLabel12.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel12.LocationFloat = New DevExpress.Utils.PointFloat(80.04166!, 141.0417!)
        Me.XrLabel12.Name = "XrLabel12"
        Me.XrLabel12.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel12.SizeF = New System.Drawing.SizeF(11.91667!, 20.00002!)
        Me.XrLabel12.StylePriority.UseFont = False
        Me.XrLabel12.Text = ":"
        '
        'XrLabel11
        '
        Me.XrLabel11.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel11.LocationFloat = New DevExpress.Utils.PointFloat(80.04166!, 121.0417!)
        Me.XrLabel11.Name = "XrLabel11"
        Me.XrLabel11.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel11.SizeF = New System.Drawing.SizeF(11.91667!, 20.00002!)
        Me.XrLabel11.StylePriority.UseFont = False
        Me.XrLabel11.Text = ":"
        '
        'XrLabel10
        '
        Me.XrLabel10.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel10.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 141.0417!)
        Me.XrLabel10.Name = "XrLabel10"
        Me.XrLabel10.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel10.SizeF = New System.Drawing.SizeF(79.0!, 20.00001!)
        Me.XrLabel10.StylePriority.UseFont = False
        Me.XrLabel10.Text = "Student ID"
        '
        'XrLabel9
        '
        Me.XrLabel9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel9.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 121.0416!)
        Me.XrLabel9.Name = "XrLabel9"
        Me.XrLabel9.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel9.SizeF = New System.Drawing.SizeF(79.0!, 20.00001!)
        Me.XrLabel9.StylePriority.UseFont = False
        Me.XrLabel9.Text = "Student Name"
        '
        'XrLine3
        '
        Me.XrLine3.LocationFloat = New DevExpress.Utils.PointFloat(1.041627!, 119.0417!)
        Me.XrLine3.Name = "XrLine3"
        Me.XrLine3.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel8
        '
        Me.XrLabel8.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.BNK_DETAIL2")})
        Me.XrLabel8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel8.LocationFloat = New DevExpress.Utils.PointFloat(223.9584!, 96.04168!)
        Me.XrLabel8.Name = "XrLabel8"
        Me.XrLabel8.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel8.SizeF = New System.Drawing.SizeF(139.75!, 23.0!)
        Me.XrLabel8.StylePriority.UseFont = False
        Me.XrLabel8.StylePriority.UseTextAlignment = False
        Me.XrLabel8.Text = "XrLabel7"
        Me.XrLabel8.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel7
        '
        Me.XrLabel7.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.BNK_DETAIL1")})
        Me.XrLabel7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel7.LocationFloat = New DevExpress.Utils.PointFloat(5.041672!, 96.04168!)
        Me.XrLabel7.Name = "XrLabel7"
        Me.XrLabel7.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel7.SizeF = New System.Drawing.SizeF(218.9167!, 23.0!)
        Me.XrLabel7.StylePriority.UseFont = False
        Me.XrLabel7.Text = "XrLabel7"
        '
        'XrLabel6
        '
        Me.XrLabel6.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.XrLabel6.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 77.04169!)
        Me.XrLabel6.Name = "XrLabel6"
        Me.XrLabel6.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel6.SizeF = New System.Drawing.SizeF(366.6667!, 19.0!)
        Me.XrLabel6.StylePriority.UseFont = False
        Me.XrLabel6.StylePriority.UseTextAlignment = False
        Me.XrLabel6.Text = "EASTGATE, RIVERTON"
        Me.XrLabel6.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel4
        '
        Me.XrLabel4.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.CO_FAC_ADD")})
        Me.XrLabel4.Font = New System.Drawing.Font("Tahoma", 13.0!)
        Me.XrLabel4.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 27.04166!)
        Me.XrLabel4.Name = "XrLabel4"
        Me.XrLabel4.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel4.SizeF = New System.Drawing.SizeF(366.6667!, 23.0!)
        Me.XrLabel4.StylePriority.UseFont = False
        Me.XrLabel4.StylePriority.UseTextAlignment = False
        Me.XrLabel4.Text = "XrLabel4"
        Me.XrLabel4.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel3
        '
        Me.XrLabel3.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.QTR", "Quarter {0}")})
        Me.XrLabel3.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel3.LocationFloat = New DevExpress.Utils.PointFloat(95.04166!, 1.041667!)
        Me.XrLabel3.Name = "XrLabel3"
        Me.XrLabel3.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel3.SizeF = New System.Drawing.SizeF(169.0417!, 22.0!)
        Me.XrLabel3.StylePriority.UseFont = False
        Me.XrLabel3.StylePriority.UseTextAlignment = False
        Me.XrLabel3.Text = "Deposit Slip"
        Me.XrLabel3.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel2
        '
        Me.XrLabel2.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.XrLabel2.LocationFloat = New DevExpress.Utils.PointFloat(264.0834!, 1.041667!)
        Me.XrLabel2.Name = "XrLabel2"
        Me.XrLabel2.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel2.SizeF = New System.Drawing.SizeF(103.625!, 22.0!)
        Me.XrLabel2.StylePriority.UseFont = False
        Me.XrLabel2.StylePriority.UseTextAlignment = False
        Me.XrLabel2.Text = "Bank Copy"
        Me.XrLabel2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel1
        '
        Me.XrLabel1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel1.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 1.041667!)
        Me.XrLabel1.Name = "XrLabel1"
        Me.XrLabel1.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel1.SizeF = New System.Drawing.SizeF(94.0!, 22.0!)
        Me.XrLabel1.StylePriority.UseFont = False
        Me.XrLabel1.Text = "Deposit Slip"
        '
        'XrLine1
        '
        Me.XrLine1.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 23.04166!)
        Me.XrLine1.Name = "XrLine1"
        Me.XrLine1.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLine2
        '
        Me.XrLine2.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 52.04169!)
        Me.XrLine2.Name = "XrLine2"
        Me.XrLine2.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel5
        '
        Me.XrLabel5.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.XrLabel5.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 54.0417!)
        Me.XrLabel5.Name = "XrLabel5"
        Me.XrLabel5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel5.SizeF = New System.Drawing.SizeF(366.6667!, 23.0!)
        Me.XrLabel5.StylePriority.UseFont = False
        Me.XrLabel5.StylePriority.UseTextAlignment = False
        Me.XrLabel5.Text = "SOUTH INDIAN BANK LTD."
        Me.XrLabel5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel46
        '
        Me.XrLabel46.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel46.LocationFloat = New DevExpress.Utils.PointFloat(554.3333!, 141.0417!)
        Me.XrLabel46.Name = "XrLabel46"
        Me.XrLabel46.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel46.SizeF = New System.Drawing.SizeF(57.12505!, 20.0!)
        Me.XrLabel46.StylePriority.UseFont = False
        Me.XrLabel46.Text = "Standard :"
        '
        'XrLabel47
        '
        Me.XrLabel47.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.PR_STD")})
        Me.XrLabel47.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.XrLabel47.LocationFloat = New DevExpress.Utils.PointFloat(611.4583!, 141.0417!)
        Me.XrLabel47.Name = "XrLabel47"
        Me.XrLabel47.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel47.SizeF = New System.Drawing.SizeF(44.79164!, 20.0!)
        Me.XrLabel47.StylePriority.UseFont = False
        Me.XrLabel47.Text = "XrLabel14"
        '
        'XrLabel48
        '
        Me.XrLabel48.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel48.LocationFloat = New DevExpress.Utils.PointFloat(656.2499!, 141.0417!)
        Me.XrLabel48.Name = "XrLabel48"
        Me.XrLabel48.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel48.SizeF = New System.Drawing.SizeF(48.12506!, 20.0!)
        Me.XrLabel48.StylePriority.UseFont = False
        Me.XrLabel48.Text = "Division:"
        '
        'XrLabel49
        '
        Me.XrLabel49.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.DIVISION")})
        Me.XrLabel49.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.XrLabel49.LocationFloat = New DevExpress.Utils.PointFloat(704.3749!, 141.0417!)
        Me.XrLabel49.Name = "XrLabel49"
        Me.XrLabel49.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel49.SizeF = New System.Drawing.SizeF(36.4584!, 20.0!)
        Me.XrLabel49.StylePriority.UseFont = False
        Me.XrLabel49.Text = "XrLabel14"
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLine29, Me.XrLabel82, Me.XrLabel81, Me.XrLine28, Me.XrLabel50, Me.XrLine15, Me.XrLine5, Me.XrLabel20, Me.XrLabel19, Me.XrLine4, Me.XrLabel51, Me.XrLine16})
        Me.PageHeader.HeightF = 22.00001!
        Me.PageHeader.Name = "PageHeader"
        '
        'XrLine29
        '
        Me.XrLine29.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 19.99998!)
        Me.XrLine29.Name = "XrLine29"
        Me.XrLine29.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel82
        '
        Me.XrLabel82.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel82.LocationFloat = New DevExpress.Utils.PointFloat(1018.417!, 2.000017!)
        Me.XrLabel82.Name = "XrLabel82"
        Me.XrLabel82.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel82.SizeF = New System.Drawing.SizeF(99.29165!, 18.0!)
        Me.XrLabel82.StylePriority.UseFont = False
        Me.XrLabel82.StylePriority.UseTextAlignment = False
        Me.XrLabel82.Text = "AMOUNT"
        Me.XrLabel82.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel81
        '
        Me.XrLabel81.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel81.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 1.999982!)
        Me.XrLabel81.Name = "XrLabel81"
        Me.XrLabel81.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel81.SizeF = New System.Drawing.SizeF(263.0417!, 18.0!)
        Me.XrLabel81.StylePriority.UseFont = False
        Me.XrLabel81.Text = "DESCRIPTION"
        '
        'XrLine28
        '
        Me.XrLine28.LocationFloat = New DevExpress.Utils.PointFloat(751.0415!, 0.0!)
        Me.XrLine28.Name = "XrLine28"
        Me.XrLine28.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel50
        '
        Me.XrLabel50.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel50.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 2.000017!)
        Me.XrLabel50.Name = "XrLabel50"
        Me.XrLabel50.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel50.SizeF = New System.Drawing.SizeF(263.0417!, 18.0!)
        Me.XrLabel50.StylePriority.UseFont = False
        Me.XrLabel50.Text = "DESCRIPTION"
        '
        'XrLine15
        '
        Me.XrLine15.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 0.0!)
        Me.XrLine15.Name = "XrLine15"
        Me.XrLine15.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLine5
        '
        Me.XrLine5.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 20.00001!)
        Me.XrLine5.Name = "XrLine5"
        Me.XrLine5.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel20
        '
        Me.XrLabel20.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel20.LocationFloat = New DevExpress.Utils.PointFloat(268.4167!, 2.000014!)
        Me.XrLabel20.Name = "XrLabel20"
        Me.XrLabel20.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel20.SizeF = New System.Drawing.SizeF(99.29165!, 18.0!)
        Me.XrLabel20.StylePriority.UseFont = False
        Me.XrLabel20.StylePriority.UseTextAlignment = False
        Me.XrLabel20.Text = "AMOUNT"
        Me.XrLabel20.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLabel19
        '
        Me.XrLabel19.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel19.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 1.999982!)
        Me.XrLabel19.Name = "XrLabel19"
        Me.XrLabel19.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel19.SizeF = New System.Drawing.SizeF(263.0417!, 18.0!)
        Me.XrLabel19.StylePriority.UseFont = False
        Me.XrLabel19.Text = "DESCRIPTION"
        '
        'XrLine4
        '
        Me.XrLine4.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 0.0!)
        Me.XrLine4.Name = "XrLine4"
        Me.XrLine4.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel51
        '
        Me.XrLabel51.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel51.LocationFloat = New DevExpress.Utils.PointFloat(643.4167!, 1.999982!)
        Me.XrLabel51.Name = "XrLabel51"
        Me.XrLabel51.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel51.SizeF = New System.Drawing.SizeF(99.29165!, 18.0!)
        Me.XrLabel51.StylePriority.UseFont = False
        Me.XrLabel51.StylePriority.UseTextAlignment = False
        Me.XrLabel51.Text = "AMOUNT"
        Me.XrLabel51.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLine16
        '
        Me.XrLine16.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 19.99999!)
        Me.XrLine16.Name = "XrLine16"
        Me.XrLine16.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'ReportFooter
        '
        Me.ReportFooter.Name = "ReportFooter"
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.XrLabel93, Me.XrLine36, Me.XrLabel92, Me.XrLine35, Me.XrLine34, Me.XrLabel91, Me.XrLabel90, Me.XrLine33, Me.XrLabel89, Me.XrLabel88, Me.XrLine32, Me.XrLabel87, Me.XrLabel86, Me.XrLine31, Me.XrLabel85, Me.XrLine30, Me.XrLine23, Me.XrLabel62, Me.XrLabel61, Me.XrLine22, Me.XrLine21, Me.XrLabel60, Me.XrLabel59, Me.XrLine20, Me.XrLabel58, Me.XrLabel57, Me.XrLine19, Me.XrLabel56, Me.XrLabel55, Me.XrLine18, Me.XrLabel54, Me.XrLine17, Me.XrLabel31, Me.XrLine12, Me.XrLabel30, Me.XrLine11, Me.XrLine10, Me.XrLabel29, Me.XrLabel28, Me.XrLine9, Me.XrLabel27, Me.XrLabel26, Me.XrLine8, Me.XrLabel25, Me.XrLabel24, Me.XrLine7, Me.XrLine6, Me.XrLabel23})
        Me.PageFooter.HeightF = 286.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'XrLabel93
        '
        Me.XrLabel93.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT._NB")})
        Me.XrLabel93.Font = New System.Drawing.Font("Times New Roman", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.XrLabel93.LocationFloat = New DevExpress.Utils.PointFloat(751.0415!, 261.4583!)
        Me.XrLabel93.Name = "XrLabel93"
        Me.XrLabel93.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel93.SizeF = New System.Drawing.SizeF(366.6667!, 18.0!)
        Me.XrLabel93.StylePriority.UseFont = False
        Me.XrLabel93.StylePriority.UseTextAlignment = False
        Me.XrLabel93.Text = "XrLabel31"
        Me.XrLabel93.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine36
        '
        Me.XrLine36.LocationFloat = New DevExpress.Utils.PointFloat(752.0833!, 259.4583!)
        Me.XrLine36.Name = "XrLine36"
        Me.XrLine36.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel92
        '
        Me.XrLabel92.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel92.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 121.1667!)
        Me.XrLabel92.Name = "XrLabel92"
        Me.XrLabel92.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel92.SizeF = New System.Drawing.SizeF(366.6667!, 19.0!)
        Me.XrLabel92.StylePriority.UseFont = False
        Me.XrLabel92.StylePriority.UseTextAlignment = False
        Me.XrLabel92.Text = "For Bank Use Only"
        Me.XrLabel92.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine35
        '
        Me.XrLine35.LocationFloat = New DevExpress.Utils.PointFloat(751.0415!, 119.1667!)
        Me.XrLine35.Name = "XrLine35"
        Me.XrLine35.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLine34
        '
        Me.XrLine34.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine34.LocationFloat = New DevExpress.Utils.PointFloat(837.2916!, 111.6667!)
        Me.XrLine34.Name = "XrLine34"
        Me.XrLine34.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel91
        '
        Me.XrLabel91.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel91.LocationFloat = New DevExpress.Utils.PointFloat(822.0418!, 94.66667!)
        Me.XrLabel91.Name = "XrLabel91"
        Me.XrLabel91.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel91.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel91.StylePriority.UseFont = False
        Me.XrLabel91.Text = ":"
        '
        'XrLabel90
        '
        Me.XrLabel90.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel90.LocationFloat = New DevExpress.Utils.PointFloat(751.0418!, 94.66667!)
        Me.XrLabel90.Name = "XrLabel90"
        Me.XrLabel90.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel90.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel90.StylePriority.UseFont = False
        Me.XrLabel90.Text = "Parent's Sign"
        '
        'XrLine33
        '
        Me.XrLine33.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine33.LocationFloat = New DevExpress.Utils.PointFloat(837.2915!, 74.16668!)
        Me.XrLine33.Name = "XrLine33"
        Me.XrLine33.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel89
        '
        Me.XrLabel89.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel89.LocationFloat = New DevExpress.Utils.PointFloat(822.0415!, 57.16667!)
        Me.XrLabel89.Name = "XrLabel89"
        Me.XrLabel89.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel89.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel89.StylePriority.UseFont = False
        Me.XrLabel89.Text = ":"
        '
        'XrLabel88
        '
        Me.XrLabel88.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel88.LocationFloat = New DevExpress.Utils.PointFloat(751.0415!, 57.16667!)
        Me.XrLabel88.Name = "XrLabel88"
        Me.XrLabel88.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel88.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel88.StylePriority.UseFont = False
        Me.XrLabel88.Text = "Bank Name"
        '
        'XrLine32
        '
        Me.XrLine32.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine32.LocationFloat = New DevExpress.Utils.PointFloat(837.2915!, 48.91669!)
        Me.XrLine32.Name = "XrLine32"
        Me.XrLine32.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel87
        '
        Me.XrLabel87.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel87.LocationFloat = New DevExpress.Utils.PointFloat(822.0415!, 31.91668!)
        Me.XrLabel87.Name = "XrLabel87"
        Me.XrLabel87.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel87.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel87.StylePriority.UseFont = False
        Me.XrLabel87.Text = ":"
        '
        'XrLabel86
        '
        Me.XrLabel86.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel86.LocationFloat = New DevExpress.Utils.PointFloat(751.0415!, 32.00003!)
        Me.XrLabel86.Name = "XrLabel86"
        Me.XrLabel86.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel86.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel86.StylePriority.UseFont = False
        Me.XrLabel86.Text = "Cheque No."
        '
        'XrLine31
        '
        Me.XrLine31.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 23.00003!)
        Me.XrLine31.Name = "XrLine31"
        Me.XrLine31.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel85
        '
        Me.XrLabel85.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.Amount", "{0:#0.00}")})
        Me.XrLabel85.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel85.LocationFloat = New DevExpress.Utils.PointFloat(1018.417!, 2.000029!)
        Me.XrLabel85.Name = "XrLabel85"
        Me.XrLabel85.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel85.SizeF = New System.Drawing.SizeF(94.95844!, 21.0!)
        Me.XrLabel85.StylePriority.UseFont = False
        Me.XrLabel85.StylePriority.UseTextAlignment = False
        XrSummary1.FormatString = "{0:#0.00}"
        XrSummary1.IgnoreNullValues = True
        Me.XrLabel85.Summary = XrSummary1
        Me.XrLabel85.Text = "XrLabel85"
        Me.XrLabel85.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLine30
        '
        Me.XrLine30.LocationFloat = New DevExpress.Utils.PointFloat(751.0417!, 0.0!)
        Me.XrLine30.Name = "XrLine30"
        Me.XrLine30.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLine23
        '
        Me.XrLine23.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 259.4583!)
        Me.XrLine23.Name = "XrLine23"
        Me.XrLine23.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel62
        '
        Me.XrLabel62.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT._NB")})
        Me.XrLabel62.Font = New System.Drawing.Font("Times New Roman", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.XrLabel62.LocationFloat = New DevExpress.Utils.PointFloat(376.0416!, 261.4583!)
        Me.XrLabel62.Name = "XrLabel62"
        Me.XrLabel62.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel62.SizeF = New System.Drawing.SizeF(366.6667!, 18.0!)
        Me.XrLabel62.StylePriority.UseFont = False
        Me.XrLabel62.StylePriority.UseTextAlignment = False
        Me.XrLabel62.Text = "XrLabel31"
        Me.XrLabel62.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLabel61
        '
        Me.XrLabel61.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel61.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 121.1667!)
        Me.XrLabel61.Name = "XrLabel61"
        Me.XrLabel61.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel61.SizeF = New System.Drawing.SizeF(366.6667!, 19.0!)
        Me.XrLabel61.StylePriority.UseFont = False
        Me.XrLabel61.StylePriority.UseTextAlignment = False
        Me.XrLabel61.Text = "For Bank Use Only"
        Me.XrLabel61.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine22
        '
        Me.XrLine22.LocationFloat = New DevExpress.Utils.PointFloat(376.0416!, 119.1667!)
        Me.XrLine22.Name = "XrLine22"
        Me.XrLine22.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLine21
        '
        Me.XrLine21.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine21.LocationFloat = New DevExpress.Utils.PointFloat(462.2917!, 111.6667!)
        Me.XrLine21.Name = "XrLine21"
        Me.XrLine21.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel60
        '
        Me.XrLabel60.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel60.LocationFloat = New DevExpress.Utils.PointFloat(447.0416!, 94.66667!)
        Me.XrLabel60.Name = "XrLabel60"
        Me.XrLabel60.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel60.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel60.StylePriority.UseFont = False
        Me.XrLabel60.Text = ":"
        '
        'XrLabel59
        '
        Me.XrLabel59.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel59.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 94.66667!)
        Me.XrLabel59.Name = "XrLabel59"
        Me.XrLabel59.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel59.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel59.StylePriority.UseFont = False
        Me.XrLabel59.Text = "Parent's Sign"
        '
        'XrLine20
        '
        Me.XrLine20.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine20.LocationFloat = New DevExpress.Utils.PointFloat(462.2917!, 74.16668!)
        Me.XrLine20.Name = "XrLine20"
        Me.XrLine20.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel58
        '
        Me.XrLabel58.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel58.LocationFloat = New DevExpress.Utils.PointFloat(447.0416!, 57.16667!)
        Me.XrLabel58.Name = "XrLabel58"
        Me.XrLabel58.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel58.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel58.StylePriority.UseFont = False
        Me.XrLabel58.Text = ":"
        '
        'XrLabel57
        '
        Me.XrLabel57.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel57.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 57.16667!)
        Me.XrLabel57.Name = "XrLabel57"
        Me.XrLabel57.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel57.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel57.StylePriority.UseFont = False
        Me.XrLabel57.Text = "Bank Name"
        '
        'XrLine19
        '
        Me.XrLine19.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine19.LocationFloat = New DevExpress.Utils.PointFloat(462.2917!, 48.91669!)
        Me.XrLine19.Name = "XrLine19"
        Me.XrLine19.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel56
        '
        Me.XrLabel56.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel56.LocationFloat = New DevExpress.Utils.PointFloat(447.0417!, 32.00003!)
        Me.XrLabel56.Name = "XrLabel56"
        Me.XrLabel56.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel56.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel56.StylePriority.UseFont = False
        Me.XrLabel56.Text = ":"
        '
        'XrLabel55
        '
        Me.XrLabel55.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel55.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 32.00003!)
        Me.XrLabel55.Name = "XrLabel55"
        Me.XrLabel55.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel55.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel55.StylePriority.UseFont = False
        Me.XrLabel55.Text = "Cheque No."
        '
        'XrLine18
        '
        Me.XrLine18.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 23.00003!)
        Me.XrLine18.Name = "XrLine18"
        Me.XrLine18.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel54
        '
        Me.XrLabel54.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.Amount", "{0:#0.00}")})
        Me.XrLabel54.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel54.LocationFloat = New DevExpress.Utils.PointFloat(643.4167!, 2.000029!)
        Me.XrLabel54.Name = "XrLabel54"
        Me.XrLabel54.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel54.SizeF = New System.Drawing.SizeF(94.95844!, 21.0!)
        Me.XrLabel54.StylePriority.UseFont = False
        Me.XrLabel54.StylePriority.UseTextAlignment = False
        XrSummary2.FormatString = "{0:#0.00}"
        XrSummary2.IgnoreNullValues = True
        Me.XrLabel54.Summary = XrSummary2
        Me.XrLabel54.Text = "XrLabel54"
        Me.XrLabel54.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrLine17
        '
        Me.XrLine17.LocationFloat = New DevExpress.Utils.PointFloat(376.0417!, 0.0!)
        Me.XrLine17.Name = "XrLine17"
        Me.XrLine17.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel31
        '
        Me.XrLabel31.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT._NB")})
        Me.XrLabel31.Font = New System.Drawing.Font("Times New Roman", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.XrLabel31.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 261.4583!)
        Me.XrLabel31.Name = "XrLabel31"
        Me.XrLabel31.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel31.SizeF = New System.Drawing.SizeF(366.6667!, 18.0!)
        Me.XrLabel31.StylePriority.UseFont = False
        Me.XrLabel31.StylePriority.UseTextAlignment = False
        Me.XrLabel31.Text = "XrLabel31"
        Me.XrLabel31.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine12
        '
        Me.XrLine12.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 259.4583!)
        Me.XrLine12.Name = "XrLine12"
        Me.XrLine12.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel30
        '
        Me.XrLabel30.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Italic)
        Me.XrLabel30.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 121.1667!)
        Me.XrLabel30.Name = "XrLabel30"
        Me.XrLabel30.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel30.SizeF = New System.Drawing.SizeF(366.6667!, 19.0!)
        Me.XrLabel30.StylePriority.UseFont = False
        Me.XrLabel30.StylePriority.UseTextAlignment = False
        Me.XrLabel30.Text = "For Bank Use Only"
        Me.XrLabel30.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'XrLine11
        '
        Me.XrLine11.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 119.1667!)
        Me.XrLine11.Name = "XrLine11"
        Me.XrLine11.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLine10
        '
        Me.XrLine10.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine10.LocationFloat = New DevExpress.Utils.PointFloat(87.29166!, 111.6667!)
        Me.XrLine10.Name = "XrLine10"
        Me.XrLine10.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel29
        '
        Me.XrLabel29.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel29.LocationFloat = New DevExpress.Utils.PointFloat(72.04167!, 94.66667!)
        Me.XrLabel29.Name = "XrLabel29"
        Me.XrLabel29.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel29.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel29.StylePriority.UseFont = False
        Me.XrLabel29.Text = ":"
        '
        'XrLabel28
        '
        Me.XrLabel28.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel28.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 94.66667!)
        Me.XrLabel28.Name = "XrLabel28"
        Me.XrLabel28.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel28.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel28.StylePriority.UseFont = False
        Me.XrLabel28.Text = "Parent's Sign"
        '
        'XrLine9
        '
        Me.XrLine9.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine9.LocationFloat = New DevExpress.Utils.PointFloat(87.29166!, 74.16668!)
        Me.XrLine9.Name = "XrLine9"
        Me.XrLine9.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel27
        '
        Me.XrLabel27.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel27.LocationFloat = New DevExpress.Utils.PointFloat(72.04167!, 57.16667!)
        Me.XrLabel27.Name = "XrLabel27"
        Me.XrLabel27.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel27.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel27.StylePriority.UseFont = False
        Me.XrLabel27.Text = ":"
        '
        'XrLabel26
        '
        Me.XrLabel26.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel26.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 57.16668!)
        Me.XrLabel26.Name = "XrLabel26"
        Me.XrLabel26.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel26.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel26.StylePriority.UseFont = False
        Me.XrLabel26.Text = "Bank Name"
        '
        'XrLine8
        '
        Me.XrLine8.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.XrLine8.LocationFloat = New DevExpress.Utils.PointFloat(87.29166!, 48.91669!)
        Me.XrLine8.Name = "XrLine8"
        Me.XrLine8.SizeF = New System.Drawing.SizeF(280.4167!, 2.0!)
        '
        'XrLabel25
        '
        Me.XrLabel25.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel25.LocationFloat = New DevExpress.Utils.PointFloat(72.04167!, 32.00003!)
        Me.XrLabel25.Name = "XrLabel25"
        Me.XrLabel25.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel25.SizeF = New System.Drawing.SizeF(15.24998!, 19.0!)
        Me.XrLabel25.StylePriority.UseFont = False
        Me.XrLabel25.Text = ":"
        '
        'XrLabel24
        '
        Me.XrLabel24.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.XrLabel24.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 32.00003!)
        Me.XrLabel24.Name = "XrLabel24"
        Me.XrLabel24.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel24.SizeF = New System.Drawing.SizeF(71.0!, 19.0!)
        Me.XrLabel24.StylePriority.UseFont = False
        Me.XrLabel24.Text = "Cheque No."
        '
        'XrLine7
        '
        Me.XrLine7.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 23.00002!)
        Me.XrLine7.Name = "XrLine7"
        Me.XrLine7.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLine6
        '
        Me.XrLine6.LocationFloat = New DevExpress.Utils.PointFloat(1.041667!, 0.0!)
        Me.XrLine6.Name = "XrLine6"
        Me.XrLine6.SizeF = New System.Drawing.SizeF(366.6667!, 2.0!)
        '
        'XrLabel23
        '
        Me.XrLabel23.DataBindings.AddRange(New DevExpress.XtraReports.UI.XRBinding() {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, "STUD_RECPT.Amount", "{0:#0.00}")})
        Me.XrLabel23.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.XrLabel23.LocationFloat = New DevExpress.Utils.PointFloat(268.4167!, 2.000014!)
        Me.XrLabel23.Name = "XrLabel23"
        Me.XrLabel23.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.XrLabel23.SizeF = New System.Drawing.SizeF(95.29166!, 21.0!)
        Me.XrLabel23.StylePriority.UseFont = False
        Me.XrLabel23.StylePriority.UseTextAlignment = False
        XrSummary3.FormatString = "{0:#0.00}"
        XrSummary3.IgnoreNullValues = True
        Me.XrLabel23.Summary = XrSummary3
        Me.XrLabel23.Text = "XrLabel23"
        Me.XrLabel23.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
        '
        'XrCrossBandBox1
        '
        Me.XrCrossBandBox1.BorderWidth = 1.0!
        Me.XrCrossBandBox1.EndBand = Me.BottomMargin
        Me.XrCrossBandBox1.EndPointFloat = New DevExpress.Utils.PointFloat(0.0!, 0.5416234!)
        Me.XrCrossBandBox1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.XrCrossBandBox1.Name = "XrCrossBandBox1"
        Me.XrCrossBandBox1.StartBand = Me.ReportHeader
        Me.XrCrossBandBox1.StartPointFloat = New DevExpress.Utils.PointFloat(0.0!, 0.0!)
        Me.XrCrossBandBox1.WidthF = 368.7501!
        '
        'XrCrossBandBox2
        '
        Me.XrCrossBandBox2.BorderWidth = 1.0!
        Me.XrCrossBandBox2.EndBand = Me.PageFooter
        Me.XrCrossBandBox2.EndPointFloat = New DevExpress.Utils.PointFloat(375.0!, 285.7499!)
        Me.XrCrossBandBox2.LocationFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.XrCrossBandBox2.Name = "XrCrossBandBox2"
        Me.XrCrossBandBox2.StartBand = Me.ReportHeader
        Me.XrCrossBandBox2.StartPointFloat = New DevExpress.Utils.PointFloat(375.0!, 0.0!)
        Me.XrCrossBandBox2.WidthF = 368.7501!
        '
        'XrCrossBandBox3
        '
        Me.XrCrossBandBox3.BorderWidth = 1.0!
        Me.XrCrossBandBox3.EndBand = Me.PageFooter
        Me.XrCrossBandBox3.EndPointFloat = New DevExpress.Utils.PointFloat(750.0!, 285.5833!)
        Me.XrCrossBandBox3.LocationFloat = New DevExpress.Utils.PointFloat(750.0!, 0.0!)
        Me.XrCrossBandBox3.Name = "XrCrossBandBox3"
        Me.XrCrossBandBox3.StartBand = Me.ReportHeader
        Me.XrCrossBandBox3.StartPointFloat = New DevExpress.Utils.PointFloat(750.0!, 0.0!)
        Me.XrCrossBandBox3.WidthF = 368.75!
        '
        '_NB
        '
        Me._NB.DataMember = "STUD_RECPT"
        Me._NB.Expression = "CONCAT('Pay school fees before 15th, ',[DUE_MONTH])"
        Me._NB.Name = "_NB"
        '
        'repSUDENTFEERECEIPT
        '
        Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.Detail, Me.TopMargin, Me.BottomMargin, Me.ReportHeader, Me.PageHeader, Me.ReportFooter, Me.PageFooter})
        Me.Bookmark = "Student Fees Receipt"
        Me.CalculatedFields.AddRange(New DevExpress.XtraReports.UI.CalculatedField() {Me._NB})
        Me.CrossBandControls.AddRange(New DevExpress.XtraReports.UI.XRCrossBandControl() {Me.XrCrossBandBox3, Me.XrCrossBandBox2, Me.XrCrossBandBox1})
        Me.DataMember = "STUD_RECPT"
        Me.DisplayName = "Student Fees Receipt"
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Landscape = True
        Me.Margins = New System.Drawing.Printing.Margins(25, 24, 42, 40)
        Me.PageHeight = 827
        Me.PageWidth = 1169
        Me.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
        Me.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
        Me.Version = "12.2"
        Me.XmlDataPath = "D:\Projects\SoftAccounts 1.2\bin\Debug\Reports\STUD_RECPT\STUD_RECPT.xml"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub


End Class
