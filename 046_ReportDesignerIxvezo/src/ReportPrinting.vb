Imports Microsoft.Office.Interop.Excel
Public Class ReportPrinting 'Different Class To Hold Pre-Printing Properties (Cloned From ParamDlg)
    ''' <summary>
    ''' Typed Object, so calls on it bind late, at run time.
    ''' </summary>
    Public oReportObj As Object
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub ReportPrinting_ReportOK() Handles MyBase.ReportOK
    End Sub
End Class
