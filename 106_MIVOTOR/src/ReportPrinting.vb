''' <summary>
''' Holds an untyped report object and handles its own ReportOK event.
''' </summary>
Public Class ReportPrinting
    Public oReportObj As Object
    Private Sub ReportPrinting_ReportOK() Handles Me.ReportOK

    End Sub
End Class
