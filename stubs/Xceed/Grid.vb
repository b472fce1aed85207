' Stand-in for Xceed Grid for .NET (Xceed.Grid, Xceed.Grid.Reporting): a grid that holds
' titled columns and rows, and a form that lays its rows out as a printable report.
Imports System.Drawing.Printing

Namespace Xceed.Grid

    Public Class ReportSettings
        Public Property Title As String = ""
    End Class

    Public Class Column
        Public Property Title As String = ""
        Public Property Width As Integer = 100
        Public Property Visible As Boolean = True
        Public Sub New(ByVal cTitle As String)
            Title = cTitle
        End Sub
    End Class

    ''' <summary>Holds the columns and the rows (one value per column) of a report grid.</summary>
    Public Class GridControl
        Inherits Control

        Private ReadOnly mSettings As New ReportSettings
        Public ReadOnly Columns As New List(Of Column)
        Public ReadOnly DataRows As New List(Of Object())

        Public ReadOnly Property ReportSettings() As ReportSettings
            Get
                Return mSettings
            End Get
        End Property
    End Class

End Namespace

Namespace Xceed.Grid.Reporting

    ''' <summary>
    ''' Shows a print preview of the grid: the report title, then the visible column titles and
    ''' one text line per row, in a fixed-pitch font, continuing on as many pages as needed.
    ''' </summary>
    Public Class GenerateReportForm
        Inherits Form

        Private ReadOnly oGrid As Global.Xceed.Grid.GridControl
        Private WithEvents oDocument As New PrintDocument
        Private ReadOnly oPreview As New PrintPreviewControl
        Private nNextRow As Integer

        Public Sub New(ByVal grid As Global.Xceed.Grid.GridControl)
            oGrid = grid
            Text = grid.ReportSettings.Title
            Width = 800
            Height = 600
            oPreview.Dock = DockStyle.Fill
            oPreview.Document = oDocument
            Controls.Add(oPreview)
        End Sub

        ''' <summary>The report as text lines: title, header, then the rows.</summary>
        Public Function ReportLines() As List(Of String)
            Dim aLines As New List(Of String)
            aLines.Add(oGrid.ReportSettings.Title)
            Dim cHead As String = ""
            For Each oCol In oGrid.Columns
                If oCol.Visible Then cHead &= oCol.Title.PadRight(Math.Max(1, oCol.Width \ 10)) & " "
            Next
            aLines.Add(cHead.TrimEnd())
            For Each aRow In oGrid.DataRows
                Dim cLine As String = ""
                For i As Integer = 0 To oGrid.Columns.Count - 1
                    If Not oGrid.Columns(i).Visible Then Continue For
                    Dim cVal As String = If(i < aRow.Length AndAlso aRow(i) IsNot Nothing, aRow(i).ToString, "")
                    cLine &= cVal.PadRight(Math.Max(1, oGrid.Columns(i).Width \ 10)) & " "
                Next
                aLines.Add(cLine.TrimEnd())
            Next
            Return aLines
        End Function

        Private Sub oDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles oDocument.BeginPrint
            nNextRow = 0
        End Sub

        Private Sub oDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles oDocument.PrintPage
            Dim aLines = ReportLines()
            Using oFont As New Font("Courier New", 9)
                Dim y As Single = e.MarginBounds.Top
                Dim nLineHt As Single = oFont.GetHeight(e.Graphics)
                While nNextRow < aLines.Count AndAlso y + nLineHt <= e.MarginBounds.Bottom
                    e.Graphics.DrawString(aLines(nNextRow), oFont, Brushes.Black, e.MarginBounds.Left, y)
                    y += nLineHt
                    nNextRow += 1
                End While
            End Using
            e.HasMorePages = nNextRow < aLines.Count
        End Sub
    End Class

End Namespace
