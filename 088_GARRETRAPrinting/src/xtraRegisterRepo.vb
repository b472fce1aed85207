Imports DevExpress.XtraReports.UI

''' <summary>
''' The report that the register form shows. Its designer file did not come down with the part:
''' the layout is the .repx chosen in the form's layout list (Reports\REGISTER), loaded before the data
''' is bound; with none chosen, the window lays the report out over the rows it binds
''' (GARRETRA.Printer.ReportBands).
''' </summary>
Public Class xtraRegisterRepo
    Inherits XtraReport
End Class
