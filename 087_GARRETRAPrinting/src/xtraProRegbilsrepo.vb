Imports DevExpress.XtraReports.UI

''' <summary>
''' The report that xtraProRegbills and xtraProRegchaln shows. Its designer file did not come down with the part: the layout is
''' the .repx chosen in the form's layout list (Reports\FINDITEM, Reports\PRORGCLAN), loaded before the data is bound.
''' </summary>
Public Class xtraProRegbilsrepo
    Inherits XtraReport
End Class
