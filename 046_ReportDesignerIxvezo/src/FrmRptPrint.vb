' Prints the rows of a grid as a fixed-width text report through a DosPrint object when the form
' raises ReportOK. The handler creates a new printer, writes the page header and then every row,
' and finally ejects the page and sends the output. The header is the company line, two captions
' and underlined column headings. Each visible column's printed width is its grid width divided by
' ten. nPrintPageCtr counts the lines written on the current page and decides when a new page
' begins.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data
Imports MIVOTOR
Public Class FrmRptPrint

    Public lCondensePrint As Boolean = False
    Public oPrint As DosPrint
    Public oDosPrint As DataTable
    Public oGrid As SLGrid
    Public aReportData()() As String
    ''' <summary>
    ''' Counts lines already on the current page, and is reset to 1 after each page eject.
    ''' </summary>
    Private nPrintPageCtr As Integer = 1
    Public cRptCaption As String
    Public cRptCaption2 As String = ""
    
   
    Private Sub FrmRptPrint_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Load
    End Sub

    Private Sub FrmRptPrint_ReportOK() Handles Me.ReportOK
        ' Read once per print, this flag picks the "S" or "N" style passed with every row and
        ' heading line.
        lCondensePrint = oCondense.Checked
        oPrint = New DosPrint
        PrintReportHeader()
        PrintReportData()
        oPrint.PageEject(0)
        oPrint.Print(True)
        Me.Close()
        Class1.MsgBox("Report Printing Completed....", MessageBoxButtons.OK, My.Application.Info.Title, MessageBoxIcon.Asterisk)
    End Sub

    Public Sub PrintReportHeader()
        oPrint.PageLen(12)
        PrintCompanyHeader()
        nPrintPageCtr += 1
        oPrint.WriteLine(cRptCaption, "BC")
        nPrintPageCtr += 1
        oPrint.WriteLine(cRptCaption2, "BC")
        nPrintPageCtr += 1
        oPrint.WriteLine("", "N")
        Dim cUnderLine As String = ""
        Dim nWidth As Integer = 0
        ' Column headings use the same widths and spacing as the data rows.
        For jj As Integer = 0 To oGrid.ColumnCount - 1
            If oGrid.Columns(jj).Visible Then
                If oGrid.GetColumnDataType(oGrid.Columns(jj).Name) = "N" Then
                    ' A column 125 wide gives CInt(12.5), which rounds to 12 under banker's
                    ' rounding. Numeric headings are right-aligned and always get a leading space,
                    ' while others get one only after the first column.
                    cUnderLine = cUnderLine & " " & Padl(oGrid.Columns(jj).HeaderText, CInt(oGrid.Columns(jj).Width / 10))
                Else
                    cUnderLine += IIf(jj > 0, " ", "") + Padr(oGrid.Columns(jj).HeaderText, CInt(oGrid.Columns(jj).Width / 10))
                End If
            End If
        Next
        nWidth = Len(cUnderLine)
        nPrintPageCtr += 1
        ' Both IIf branches give nWidth, so the rule always matches the heading width.
        oPrint.PrintLine("=", IIf(lCondensePrint, nWidth, nWidth), IIf(lCondensePrint, "S", "N"))
        nPrintPageCtr += 1
        oPrint.WriteLine(cUnderLine, IIf(lCondensePrint, "S", "N"))
        nPrintPageCtr += 1
        oPrint.PrintLine("=", IIf(lCondensePrint, nWidth, nWidth), IIf(lCondensePrint, "S", "N"))
    End Sub

    Public Sub PrintReportData()
        Dim ii As Integer
        Dim jj As Integer
        Dim cPrint As String = ""
        For ii = 0 To ((oGrid)).Rows.Count - 1
            nPrintPageCtr += 1
            cPrint = ""
            If Not TypeName((oGrid).Columns("Autoword")) = "Nothing" Then
                ' A row with a non-blank Autoword value prints that text alone in place of its
                ' column values.
                If Not Alltrim(((oGrid).Item("Autoword", ii).Value)) = "" Then
                    cPrint = Alltrim(((oGrid).Item("Autoword", ii).Value))
                End If
            End If

            If Alltrim(cPrint) = "" Then
                For jj = 0 To oGrid.ColumnCount - 1
                    If oGrid.Columns(jj).Visible Then
                        If oGrid.GetColumnDataType(oGrid.Columns(jj).Name) = "N" Then
                            cPrint = cPrint & " " & Padl(oGrid.Item(jj, ii).Value, CInt(oGrid.Columns(jj).Width / 10))
                        Else
                            cPrint += IIf(jj > 0, " ", "") + Padr(oGrid.Item(jj, ii).Value, CInt(oGrid.Columns(jj).Width / 10))
                        End If
                    End If
                Next
            End If
            oPrint.WriteLine(cPrint, IIf(lCondensePrint, "S", "N"))
            ' After 60 counted lines a new page and header start, but never after the last row.
            If nPrintPageCtr >= 60 AndAlso ii < oGrid.Rows.Count - 1 Then
                oPrint.PageEject(0)
                nPrintPageCtr = 1
                PrintReportHeader()
            End If
        Next
    End Sub

    Public Sub PrintCompanyHeader()
        Dim cCallName As String
        cCallName = "PrintReportHeader"
        nPrintPageCtr += 1
        oPrint.WriteLine(Class1.oCompany.fields("CompanyName"), "DHC")

    End Sub

End Class
