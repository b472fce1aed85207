' Declares the bankslip class, with no members here, and imports the DevExpress XtraReports UI
' namespace.
Imports DevExpress.XtraReports.UI
Public Class bankslip

End Class
