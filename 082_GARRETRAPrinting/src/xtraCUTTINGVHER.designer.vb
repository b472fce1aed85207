Partial Class xtraCUTTINGVHER
    Inherits DevExpress.XtraReports.UI.XtraReport

    Friend WithEvents XrTableCell32 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell33 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents _TITLE As DevExpress.XtraReports.UI.CalculatedField
End Class
