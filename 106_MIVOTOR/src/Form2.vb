' Queues drawing commands in aPrint as flat six-slot records and renders them all on one page when
' PrintDocument1 prints. Callers add text, lines or centred text through printText, LineDraw and
' Center before the form loads. Form2_Load then offers the printer dialog unless lOnLine is set,
' and opens the preview, which raises PrintPage.
Imports System.Drawing.Printing

Public Class Form2
    Private Ev1
    Dim iCtr As Integer = 0

    Public lOnLine As Boolean = False
    Public nPgHeight As Double
    Public nPgWidth As Double
    Public nLine As Double

    Public aPrint As New ArrayList

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Last index of aPrint. The loop reads slots iCtr+3 and iCtr+5, so the list must hold only
        ' whole six-slot records.
        Dim nBou As Integer = UBound(aPrint.ToArray)
        Dim nBold As String

        iCtr = 0

        Do While iCtr <= nBou
            Dim nFontSize As Font
            If aPrint.Item(iCtr + 3) = True Then
                nBold = 1
            Else
                nBold = 0
            End If

            ' Every entry is drawn in Verdana 9 point, and the size slot is not read. nBold 1
            ' becomes FontStyle.Bold and 0 becomes Regular.
            nFontSize = New System.Drawing.Font("Verdana", 9, nBold, System.Drawing.GraphicsUnit.Point)

            If aPrint.Item(iCtr + 5) = "TEXT" Then
                ' Rows and columns are scaled to page coordinates as x = col * 10 and y = row *
                ' 20, so row 3, column 5 draws at (50, 60).
                e.Graphics.DrawString(aPrint.Item(iCtr), nFontSize, System.Drawing.Brushes.Black, aPrint(iCtr + 2) * 1.0F * 10, aPrint(iCtr + 1) * 1.0F * 20, New System.Drawing.StringFormat)
            ElseIf aPrint.Item(iCtr + 5) = "LINE" Then
                ' LINE records store row1, col1, row2, col2, so the x values come from slots 1 and
                ' 3 and the y values from slots 0 and 2.
                e.Graphics.DrawLine(Pens.Black, aPrint(iCtr + 1) * 10 * 1.0F, aPrint(iCtr) * 20 * 1.0F, aPrint(iCtr + 3) * 10 * 1.0F, aPrint(iCtr + 2) * 20 * 1.0F)
            ElseIf aPrint.Item(iCtr + 5) = "CENTER" Then
                Using sf As New StringFormat()

                    sf.Alignment = StringAlignment.Center

                    ' Centred text is anchored at half the page width with centre alignment, and
                    ' only the row is taken from the record.
                    e.Graphics.DrawString(aPrint.Item(iCtr), nFontSize, System.Drawing.Brushes.Black, e.PageBounds.Width / 2.0F, aPrint(iCtr + 1) * 1.0F * 20, sf)
                End Using
            End If

            nFontSize.Dispose()

            iCtr = iCtr + 6
        Loop

    End Sub

    Public Sub printText(ByVal cString As String, ByVal nRow As Double, ByVal nCol As Double, ByVal lBold As Boolean, ByVal nFontSize As Double)
        aPrint.Add(cString)
        aPrint.Add(nRow)
        aPrint.Add(nCol)
        aPrint.Add(lBold)
        aPrint.Add(nFontSize)
        aPrint.Add("TEXT")
    End Sub

    Public Sub LineDraw(ByVal nRow1 As Single, ByVal nCol1 As Single, ByVal nRow2 As Single, ByVal nCol2 As Single)
        aPrint.Add(nRow1)
        aPrint.Add(nCol1)
        aPrint.Add(nRow2)
        aPrint.Add(nCol2)
        aPrint.Add("")
        aPrint.Add("LINE")
    End Sub

    Public Sub Center(ByVal cString As String, ByVal nRow As Double, ByVal lBold As Boolean, ByVal nFontSize As Double)
        aPrint.Add(cString)
        aPrint.Add(nRow)
        aPrint.Add("")
        aPrint.Add(lBold)
        aPrint.Add(nFontSize)
        aPrint.Add("CENTER")
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintDialog1.Document = PrintDocument1

        ' With lOnLine false the user must confirm the printer dialog, and cancelling hides the
        ' form without a preview.
        If lOnLine = False Then
            If PrintDialog1.ShowDialog() <> DialogResult.OK Then
                Me.Hide()
                Exit Sub
            End If
        End If

        PrintPreviewDialog1.PrintPreviewControl.Zoom = 100
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
        Me.Hide()
    End Sub


End Class
