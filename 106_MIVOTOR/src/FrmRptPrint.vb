''' <summary>
''' Prints the rows of a grid as a fixed-width text report through DosPrint. On ReportOK it reads
''' the condense checkbox, creates a new DosPrint, writes the header and the data, ejects the last
''' page, sends the job to the printer, closes the form and shows a completion message.
''' PrintReportHeader writes the company name, both captions, a blank line and the column headings
''' framed by "=" rules. PrintReportData writes one line per grid row. Both share nPrintPageCtr, and
''' when it reaches 60 a new page is started with the header repeated. oGrid and the captions must
''' be set before ReportOK fires.
''' </summary>
Public Class FrmRptPrint
    Public lCondensePrint As Boolean = False
    Public oPrint As DosPrint
    Public oDosPrint As DataTable
    Public oGrid As SLGrid
    Public aReportData()() As String
    ''' <summary>
    ''' Counts lines written on the current page. Every WriteLine or PrintLine adds one, and a page
    ''' eject resets it to 1.
    ''' </summary>
    Private nPrintPageCtr As Integer = 1
    Public cRptCaption As String
    Public cRptCaption2 As String = ""

    Private Sub FrmRptPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FrmRptPrint_ReportOK() Handles MyBase.ReportOK
        ' Condensed mode passes the "S" format instead of "N" to the heading, rule and data lines.
        lCondensePrint = oCondense.Checked
        oPrint = New DosPrint
        Call PrintReportHeader()
        Call PrintReportData()
        ' The final page is ejected here because the data loop only ejects when more rows follow.
        Call oPrint.PageEject(0)
        Call oPrint.Print(True)
        Me.Close()
        Call Class1.MsgBox("Report Printing Completed....", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
    End Sub

    Public Sub PrintReportHeader()
        oPrint.PageLen(12)

        Call PrintCompanyHeader()

        nPrintPageCtr += 1
        oPrint.WriteLine(cRptCaption, "BC")
        nPrintPageCtr += 1
        oPrint.WriteLine(cRptCaption2, "BC")

        nPrintPageCtr += 1
        oPrint.WriteLine("", "N")

        Dim cPrint As String = ""
        Dim iJ As Integer = 0
        ' Column headings use the same widths and spacing as the data rows.
        For iCol As Integer = 0 To oGrid.ColumnCount - 1
            If oGrid.Columns(iCol).Visible = True Then
                ' Numeric columns are left-padded after a leading space so values line up on the
                ' right. Other columns are right-padded, with a separating space before all but
                ' the first column. Width divided by 10 gives the character width, so a width of
                ' 120 pads to 12 characters.
                If oGrid.GetColumnDataType(oGrid.Columns(iCol).Name) = "N" Then
                    cPrint += " " & Class1.Padl(oGrid.Columns(iCol).HeaderText, oGrid.Columns(iCol).Width / 10)
                Else
                    cPrint += IIf(iCol > 0, " ", "") + Class1.Padr(oGrid.Columns(iCol).HeaderText, oGrid.Columns(iCol).Width / 10)
                End If
            End If
        Next
        ' The heading's length sets the length of both "=" rules, so they span exactly the printed
        ' columns.
        iJ = Len(cPrint)
        nPrintPageCtr += 1
        Call oPrint.PrintLine("=", IIf(lCondensePrint = True, iJ, iJ), IIf(lCondensePrint = True, "S", "N"))

        nPrintPageCtr += 1
        oPrint.WriteLine(cPrint, IIf(lCondensePrint = True, "S", "N"))

        nPrintPageCtr += 1
        Call oPrint.PrintLine("=", IIf(lCondensePrint = True, iJ, iJ), IIf(lCondensePrint = True, "S", "N"))

    End Sub

    Public Sub PrintReportData()
        Dim iCount, iJ As Integer
        Dim xAutoWord As String = ""
        For iCount = 0 To oGrid.Rows.Count - 1
            nPrintPageCtr += 1
            xAutoWord = ""
            ' TypeName returns "Nothing" when the grid has no Autoword column. If the column
            ' exists and the row's value is non-blank, that text is printed as the whole line
            ' instead of the column values.
            If TypeName(oGrid.Columns("Autoword")) <> "Nothing" Then
                If Class1.Alltrim(oGrid.Item("Autoword", iCount).Value) <> "" Then xAutoWord = Class1.Alltrim(oGrid.Item("Autoword", iCount).Value)
            End If
            If Class1.Alltrim(xAutoWord) = "" Then
                For iJ = 0 To oGrid.ColumnCount - 1
                    If oGrid.Columns(iJ).Visible = True Then
                        If oGrid.GetColumnDataType(oGrid.Columns(iJ).Name) = "N" Then
                            xAutoWord += " " & Class1.Padl(oGrid.Item(iJ, iCount).Value, oGrid.Columns(iJ).Width / 10)
                        Else
                            xAutoWord += IIf(iJ > 0, " ", "") + Class1.Padr(oGrid.Item(iJ, iCount).Value, oGrid.Columns(iJ).Width / 10)
                        End If
                    End If
                Next
            End If
            Call oPrint.WriteLine(xAutoWord, IIf(lCondensePrint = True, "S", "N"))
            ' The iCount check skips the eject and header after the last row, so the report never
            ' ends on a page holding only a header.
            If nPrintPageCtr >= 60 AndAlso iCount < oGrid.Rows.Count - 1 Then
                Call oPrint.PageEject(0)
                nPrintPageCtr = 1
                Call PrintReportHeader()
            End If
        Next
    End Sub

    Public Sub PrintCompanyHeader()
        nPrintPageCtr += 1
        Call oPrint.WriteLine(Class1.oCompany("CompanyName"), "DHC")
    End Sub

End Class
