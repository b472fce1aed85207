Imports System.IO
Imports System.Drawing.Printing

''' <summary>
''' Builds a report for a dot-matrix printer as text lines with Epson printer codes, then prints
''' it. Style letters of WriteLine and PrintLine: N normal, S condensed (136 columns instead of
''' 80), B bold, D double width, H double height, C centred on the line; they combine, e.g. "BC".
''' </summary>
Public Class DosPrint

    Private Const ESC As String = ChrW(27)
    ''' <summary>The lines written so far, printer codes included.</summary>
    Public ReadOnly aLines As New List(Of String)
    Private nPageLength As Integer = 0
    Private nNextLine As Integer = 0

    ''' <summary>Sets the form length in inches (12 for a 12-inch form); its code opens the job.</summary>
    Public Sub PageLen(ByVal nInches As Integer)
        nPageLength = nInches
    End Sub

    ''' <summary>Characters that fit on a line in a style: 80, 136 condensed, half of either in double width.</summary>
    Public Shared Function LineWidth(ByVal cStyle As String) As Integer
        cStyle = UCase(If(cStyle, ""))
        Dim nWidth As Integer = If(cStyle.Contains("S"), 136, 80)
        If cStyle.Contains("D") Then nWidth \= 2
        Return nWidth
    End Function

    ''' <summary>Adds one line in the given style.</summary>
    Public Sub WriteLine(ByVal cText As Object, Optional ByVal cStyle As String = "N")
        Dim cLine As String = If(cText Is Nothing OrElse IsDBNull(cText), "", CStr(cText))
        cStyle = UCase(If(cStyle, "N"))
        If cStyle.Contains("C") Then
            Dim nPad As Integer = (LineWidth(cStyle) - Len(RTrim(LTrim(cLine)))) \ 2
            cLine = Space(Math.Max(0, nPad)) & Trim(cLine)
        End If
        Dim cOn As String = "", cOff As String = ""
        If cStyle.Contains("S") Then cOn &= ChrW(15) : cOff = ChrW(18) & cOff
        If cStyle.Contains("B") Then cOn &= ESC & "E" : cOff = ESC & "F" & cOff
        If cStyle.Contains("D") Then cOn &= ESC & "W1" : cOff = ESC & "W0" & cOff
        If cStyle.Contains("H") Then cOn &= ESC & "w1" : cOff = ESC & "w0" & cOff
        aLines.Add(cOn & cLine & cOff)
    End Sub

    ''' <summary>Adds a rule of cRuleChar; a width of 0 or less fills the whole line of the style.</summary>
    Public Sub PrintLine(ByVal cRuleChar As String, Optional ByVal nWidth As Integer = 0, Optional ByVal cStyle As String = "N")
        If nWidth <= 0 Then nWidth = LineWidth(cStyle)
        If cRuleChar = "" Then cRuleChar = " "
        WriteLine(New String(cRuleChar(0), nWidth), Replace(UCase(cStyle), "C", ""))
    End Sub

    ''' <summary>0 ends the page with a form feed, n above 0 feeds n blank lines, below 0 feeds nothing.</summary>
    Public Sub PageEject(ByVal nLines As Integer)
        If nLines = 0 Then
            aLines.Add(ChrW(12))
        ElseIf nLines > 0 Then
            For i As Integer = 1 To nLines
                aLines.Add("")
            Next
        End If
    End Sub

    ''' <summary>The whole job as the printer receives it.</summary>
    Public ReadOnly Property Text() As String
        Get
            Dim cJob As String = String.Join(vbCrLf, aLines)
            If nPageLength > 0 Then cJob = ESC & "C" & ChrW(0) & ChrW(nPageLength) & cJob
            Return cJob
        End Get
    End Property

    ''' <summary>
    ''' Saves the job to DosPrint.prn in the program folder and, when lPrinter is set, prints it
    ''' on the default printer in a fixed-pitch font (codes taken out, form feeds start a page).
    ''' Returns False when the printer could not be used.
    ''' </summary>
    Public Function Print(Optional ByVal lPrinter As Boolean = True) As Boolean
        File.WriteAllText(Path.Combine(Class1.AppPath(), "DosPrint.prn"), Text)
        If Not lPrinter Then Return True
        Try
            nNextLine = 0
            Using oDoc As New PrintDocument
                AddHandler oDoc.PrintPage, AddressOf PrintPage
                oDoc.Print()
            End Using
            Return True
        Catch ex As Exception
            Class1.MsgBox(ex.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>A line with the printer codes taken out.</summary>
    Public Shared Function PlainText(ByVal cLine As String) As String
        Dim cOut As String = cLine
        For Each cCode As String In New String() {ESC & "W1", ESC & "W0", ESC & "w1", ESC & "w0", ESC & "E", ESC & "F", ChrW(15), ChrW(18), ChrW(14), ChrW(20)}
            cOut = cOut.Replace(cCode, "")
        Next
        Return cOut
    End Function

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Using oFont As New Font("Courier New", 9)
            Dim y As Single = e.MarginBounds.Top
            Dim nHt As Single = oFont.GetHeight(e.Graphics)
            While nNextLine < aLines.Count
                Dim cLine As String = aLines(nNextLine)
                nNextLine += 1
                If cLine = ChrW(12) Then Exit While
                e.Graphics.DrawString(PlainText(cLine), oFont, Brushes.Black, e.MarginBounds.Left, y)
                y += nHt
                If y + nHt > e.MarginBounds.Bottom Then Exit While
            End While
        End Using
        e.HasMorePages = nNextLine < aLines.Count
    End Sub

End Class
