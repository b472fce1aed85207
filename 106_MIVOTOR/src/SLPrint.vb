' Buffers print commands in aPrint as seven-slot records and renders them through a private
' PrintDocument, either in a non-modal preview (Show) or straight to the printer (DoPrint).
' printText, LineDraw, Center and PageEject append records, and PrintPage walks them from the
' shared counter iCtr, stopping at each EJECT record to start a new page. An image set by Images
' is drawn on every page. Records must be queued before Show or DoPrint.
Imports System.Drawing.Printing
Imports System.Windows.Forms

Public Class SLPrint
    Private Ev1
    ''' <summary>
    ''' iCtr carries over between PrintPage calls so each page resumes after the last page break;
    ''' it is reset at the start of each print run.
    ''' </summary>
    Dim iCtr As Integer = 0

    Public lOnLine As Boolean = False
    Public nPgHeight As Double
    Public nPgWidth As Double
    Public nLine As Double
    Public aPrint As New ArrayList
    Private PrintDocument1 As New PrintDocument()
    Private PrintPreviewDialog1 As New PrintPreviewDialog
    Private PageSetupDialog As New PageSetupDialog
    Public nTotLine As Integer
    Public nHt As Integer
    Public nWidth As Integer

    Dim ImageFile As String = ""
    Dim nX As Single
    Dim nY As Single
    Dim nWdth As Single
    Dim nHght As Single

    Public Sub New()
        PageSetupDialog.Document = PrintDocument1
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 1
        AddHandler PrintDocument1.BeginPrint, AddressOf PrintDocument1_BeginPrint

    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        iCtr = 0
    End Sub


    ''' <summary>
    ''' Width and height are in hundredths of an inch, and the size reaches PrintDocument1 through
    ''' the setup dialog bound to it in the constructor.
    ''' </summary>
    Public Sub PageLen(ByVal nWidth As Integer, ByVal nHeight As Integer)
        Dim rs As New PaperSize("Custom Paper Size", nWidth, nHeight)

        PageSetupDialog.PageSettings.PaperSize = rs
    End Sub


    ''' <summary>
    ''' nSize 1 forces portrait and 2 landscape, while any other value leaves the orientation
    ''' unchanged. frm must be an MDI container because the preview opens as its MDI child.
    ''' </summary>
    Public Sub Show(ByVal frm As System.Windows.Forms.Form, Optional ByRef nSize As Integer = 1)
        If lOnLine = False Then
        End If

        iCtr = 0
        PrintPreviewDialog1.Top = My.Computer.Screen.Bounds.Top + 10
        PrintPreviewDialog1.Width = My.Computer.Screen.Bounds.Width - 70
        PrintPreviewDialog1.Height = My.Computer.Screen.Bounds.Height - 220
        PrintPreviewDialog1.Document = PrintDocument1
        ' Removing before adding keeps a single PrintPage subscription across repeated calls, so
        ' each record is drawn once and iCtr advances only once per record.
        RemoveHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage

        If nSize = 1 Then
            PrintPreviewDialog1.Document.DefaultPageSettings.Landscape = False
        ElseIf nSize = 2 Then
            PrintPreviewDialog1.Document.DefaultPageSettings.Landscape = True
        End If

        PrintPreviewDialog1.MdiParent = frm
        PrintPreviewDialog1.Show()

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim nBold As Integer
        Dim cSize As String

        Dim fontSz As Single = 0.0

        ' The image file is reloaded and drawn first on every page, under the records, and an
        ' empty path skips it.
        If ImageFile.Trim <> "" Then
            Using img As Image = Image.FromFile(ImageFile)

                e.Graphics.DrawImage(img, nX, nY, nWdth, nHght)
            End Using

        End If

        Do While iCtr <= UBound(aPrint.ToArray)


            ' Slot 6 is empty for drawing records and holds "EJECT" only for page breaks.
            If aPrint.Item(iCtr + 6).ToString = "EJECT" Then

                ' A new page is requested only when records follow the break. With 35 entries and
                ' a break at 21, 28 < 34 holds and the next page resumes at index 28. With 28
                ' entries the test fails and printing ends.
                If iCtr + 7 < aPrint.Count - 1 Then
                    e.HasMorePages = True
                    iCtr = iCtr + 7
                Else
                    e.HasMorePages = False
                End If

                Exit Sub
            End If

            Dim nFontSize As Font

            If aPrint.Item(iCtr + 3) = True Then

                nBold = 1
            Else
                nBold = 0
            End If

            ' An empty size slot keeps fontSz from the previous record on this page, which starts
            ' at 0. A size of 0 or less falls back to 5 point.
            cSize = aPrint.Item(iCtr + 4).ToString

            If cSize = "" Then

            Else
                fontSz = CType(cSize, Single)

            End If

            If fontSz > 0 Then
                nFontSize = New System.Drawing.Font("Courier New", fontSz, nBold, System.Drawing.GraphicsUnit.Point)

            Else

                nFontSize = New System.Drawing.Font("Courier New", 5, nBold, System.Drawing.GraphicsUnit.Point)

            End If

            If aPrint.Item(iCtr + 5) = "TEXT" Then

                e.Graphics.DrawString(aPrint.Item(iCtr), nFontSize, System.Drawing.Brushes.Black, aPrint(iCtr + 2) * 1.0F * 10, aPrint(iCtr + 1) * 1.0F * 20, New System.Drawing.StringFormat)

            ElseIf aPrint.Item(iCtr + 5) = "LINE" Then
                e.Graphics.DrawLine(Pens.Black, aPrint(iCtr + 1) * 10 * 1.0F, aPrint(iCtr) * 20 * 1.0F, aPrint(iCtr + 3) * 10 * 1.0F, aPrint(iCtr + 2) * 20 * 1.0F)

            ElseIf aPrint.Item(iCtr + 5) = "CENTER" Then
                Using sf As New StringFormat()

                    sf.Alignment = StringAlignment.Center
                    ' Centring is done by prefixing the number of spaces returned by
                    ' Class1.GetCenterPos and drawing from x = 0. The fixed-width Courier New font
                    ' makes each space one character wide.
                    e.Graphics.DrawString(Space(Class1.GetCenterPos(aPrint.Item(iCtr), False)) + aPrint.Item(iCtr), nFontSize, System.Drawing.Brushes.Black, 0, aPrint(iCtr + 1) * 1.0F * 20, New System.Drawing.StringFormat)
                End Using
            End If

            nFontSize.Dispose()
            iCtr = iCtr + 7

        Loop

    End Sub

    ''' <summary>
    ''' Record layout is text, row, column, bold, size, "TEXT", plus an empty slot 6 so PrintPage
    ''' never reads it as a page break.
    ''' </summary>
    Public Sub printText(ByVal cString As String, ByVal nRow As Double, ByVal nCol As Double, ByVal lBold As Boolean, ByVal nFontSize As Single)

        aPrint.Add(cString)
        aPrint.Add(nRow)
        aPrint.Add(nCol)
        aPrint.Add(lBold)
        aPrint.Add(nFontSize)
        aPrint.Add("TEXT")
        aPrint.Add("")
    End Sub

    Public Sub LineDraw(ByVal nRow1 As Single, ByVal nCol1 As Single, ByVal nRow2 As Single, ByVal nCol2 As Single)

        aPrint.Add(nRow1)
        aPrint.Add(nCol1)
        aPrint.Add(nRow2)
        aPrint.Add(nCol2)
        aPrint.Add("")
        aPrint.Add("LINE")
        aPrint.Add("")
    End Sub

    Public Sub Center(ByVal cString As String, ByVal nRow As Double, ByVal lBold As Boolean, ByVal nFontSize As Double)
        aPrint.Add(cString)
        aPrint.Add(nRow)
        aPrint.Add("")
        aPrint.Add(lBold)
        aPrint.Add(nFontSize)
        aPrint.Add("CENTER")
        aPrint.Add("")
    End Sub

    ''' <summary>
    ''' Six empty slots pad the break to a full record so "EJECT" lands in slot 6, where PrintPage
    ''' checks it before reading any other slot.
    ''' </summary>
    Public Sub PageEject()
        aPrint.Add("")
        aPrint.Add("")
        aPrint.Add("")
        aPrint.Add("")
        aPrint.Add("")
        aPrint.Add("")
        aPrint.Add("EJECT")

    End Sub

    ''' <summary>
    ''' Only one image is kept. A later call replaces its path and placement for every page.
    ''' </summary>
    Public Sub Images(ByVal cImage As String,
                     Optional ByVal X As Single = 60,
                     Optional ByVal Y As Single = 10,
                     Optional ByVal Width As Single = 700,
                     Optional ByVal Height As Single = 150)
        ImageFile = cImage
        nX = X
        nY = Y
        nWdth = Width
        nHght = Height
    End Sub

    ''' <summary>
    ''' Prints to the document's current printer without a dialog. Exceptions raised while printing,
    ''' including those from PrintPage, are shown in a message box instead of propagating.
    ''' </summary>
    Public Sub DoPrint(Optional ByVal nSize As Integer = 1)
        Try

            iCtr = 0
            RemoveHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
            AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
            PrintPreviewDialog1.Document = PrintDocument1
            If nSize = 1 Then
                PrintPreviewDialog1.Document.DefaultPageSettings.Landscape = False
            ElseIf nSize = 2 Then
                PrintPreviewDialog1.Document.DefaultPageSettings.Landscape = True
            End If
            PrintDocument1.Print()
        Catch e As Exception
            Class1.MsgBox(e.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Hand)
        End Try

    End Sub

End Class
