Imports DevExpress.XtraReports.UI

''' <summary>
''' The report that xtraPartyPendlst shows. Its designer file did not come down with the part: the layout is
''' the .repx chosen in the form's layout list (_REPX_PATH), loaded before the data is bound; with none chosen, the window lays the report out over
''' the rows it binds (GARRETRA.Printer.ReportBands).
''' </summary>
Public Class xtraPendlstrepo
    Inherits XtraReport
End Class
