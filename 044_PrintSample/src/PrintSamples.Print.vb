Imports MIVOTOR

Partial Public Class PrintSamples
    Inherits MIVOTOR.ParamDlg

    ''' <summary>
    ''' Prints the saved design cPrintName for the transaction in nTransid. cPrintType "DOS" gives
    ''' text with printer codes (DosPrint: lPrinter False only writes DosPrint.prn); any other type
    ''' is laid out as a Windows page (lPrinter False shows the preview). The callers pass the
    ''' format "Name(Type)" split into these two, and one copy per call.
    ''' </summary>
    Public Sub ShowMe(ByVal cPrintType As String, ByVal cPrintName As String, Optional ByVal cMenuType As String = "",
                      Optional ByVal nCompanyId As Integer = 0, Optional ByVal nCopies As Integer = 1, Optional ByVal lPrinter As Boolean = True)
        iCompanyid = nCompanyId
        cTable = cMenuType
        copies = Math.Max(1, nCopies)
        LoadPrint(cPrintName)
        If IsNothing(dtPrit) OrElse dtPrit.Rows.Count = 0 Then Exit Sub
        DatabaseRuntime()
        If If(cPrintType, "").Trim.ToUpper.StartsWith("DOS") Then
            DosBasedPrint(lPrinter)
        Else
            WindowsBasedPrint(lPrinter)
        End If
    End Sub

#Region "Sections"
    ''' <summary>
    ''' The text of part nPart of the stored RichText without its "Name:" prefix and closing
    ''' character; "" when the design has no such part.
    ''' </summary>
    Private Function SectionText(ByVal nPart As Integer) As String
        Dim aParts() As String = dtPrit(0)("RichText").ToString.Split("ô"c)
        If aParts.Length <= nPart Then Return ""
        Dim nPrefix As Integer = aSections(nPart - 1).Length + 1
        If aParts(nPart).Length < nPrefix + 1 Then Return ""
        Return aParts(nPart).Substring(nPrefix, aParts(nPart).Length - nPrefix - 1)
    End Function

    ''' <summary>
    ''' The detail table the item layout names by its source code (TD, ID, JD or RD), which also
    ''' sets nDetail as the expansion does; Nothing for a layout without one.
    ''' </summary>
    Private Function DetailTable(ByVal cLayout As String) As DataTable
        cLayout = cLayout.ToUpper
        If cLayout.Contains(",TD,") Then
            nDetail = 1
            Return dtTransDetails
        ElseIf cLayout.Contains(",ID,") Then
            nDetail = 2
            Return dtInvDetails
        ElseIf cLayout.Contains(",JD,") Then
            Return dtJourDet
        ElseIf cLayout.Contains(",RD,") Then
            nDetail = 3
            Return dtRecPayDet
        End If
        Return Nothing
    End Function

    ''' <summary>The last row of the detail table last read, so footer sums cover every row.</summary>
    Private Function LastDetailRow() As Integer
        Dim dt As DataTable = DetailTable(SectionText(2))
        If IsNothing(dt) Then Return 0
        Return Math.Max(0, dt.Rows.Count - 1)
    End Function

    ''' <summary>The sub-item rows the sub-item layout names by its source code (S, OS, IS or SP).</summary>
    Private Function SubItemTable() As DataTable
        Dim cLayout As String = (SectionText(6) & SectionText(7) & SectionText(8)).ToUpper
        If cLayout.Contains(",OS,") Then Return dtSubOutwardDet
        If cLayout.Contains(",IS,") Then Return dtSubInwardDet
        If cLayout.Contains(",SP,") Then Return dtSalePurchDetSumm
        Return dtSubPurDet
    End Function

    ''' <summary>
    ''' The lines of a sub-item part. The rows run down txtSubItemPrintVert lines and then across
    ''' in up to txtSubItemPrintHorz columns, so line r of column c shows row c * vert + r. The
    ''' header (6) repeats over the columns in use and the footer (8) gets each column's first row,
    ''' so its sums cover that column. Each entry holds the converted text and its layout line.
    ''' </summary>
    Private Function SubItemLines(ByVal nPart As Integer, ByVal lDos As Boolean, ByVal oPrint As SLPrint) As List(Of String())
        Dim aOut As New List(Of String())
        Dim cLayout As String = SectionText(nPart)
        Dim dtSub As DataTable = SubItemTable()
        If cLayout = "" OrElse IsNothing(dtSub) OrElse dtSub.Rows.Count = 0 Then Return aOut
        Dim nHorz As Integer = Math.Max(1, CInt(Val(txtSubItemPrintHorz.Text)))
        Dim nVert As Integer = CInt(Val(txtSubItemPrintVert.Text))
        If nVert <= 0 Then nVert = CInt(Math.Ceiling(dtSub.Rows.Count / nHorz))
        Dim nBlock As Integer = nHorz * nVert
        For nFirst As Integer = 0 To dtSub.Rows.Count - 1 Step nBlock
            Dim nCols As Integer = Math.Min(nHorz, CInt(Math.Ceiling((dtSub.Rows.Count - nFirst) / nVert)))
            Dim nLines As Integer = IIf(nPart = 7, nVert, 1)
            For r As Integer = 0 To nLines - 1
                For Each cLine As String In cLayout.Split(vbLf)
                    Dim cText As String = ""
                    For c As Integer = 0 To nCols - 1
                        Dim nRow As Integer = nFirst + c * nVert + IIf(nPart = 7, r, 0)
                        If nRow >= dtSub.Rows.Count Then Continue For
                        If lDos Then
                            cText &= DosConverts(cLine, nRow, "Sub Item " & aSections(nPart - 1))
                        Else
                            cText &= WindowBasedConverts(cLine, nRow, "Windows Based " & aSections(nPart - 1), oPrint)
                        End If
                    Next
                    If cText.Trim = "" AndAlso nPart = 7 Then Continue For
                    aOut.Add(New String() {cText, cLine})
                Next
            Next
        Next
        Return aOut
    End Function
#End Region

#Region "Windows Based"
    ''' <summary>
    ''' Expands one layout line for the Windows page: an iif{[condition],[then],[else]} term is
    ''' replaced by the expansion of the chosen branch, and the rest goes through
    ''' WindowBasedfunct with the SUBSTR offset starting at 0, which leaves nLin at the width
    ''' printed so the item details can wrap the rest.
    ''' </summary>
    Private Function WindowBasedConverts(ByVal strSelect As String, ByVal j As Integer, ByVal frmFunct As String, ByVal oPrint As SLPrint) As String
        Return ExpandIif(strSelect, Function(cExpr As String)
                                        Dim nStart As Integer = 0
                                        Return WindowBasedfunct(cExpr, j, frmFunct, oPrint, False, nStart)
                                    End Function)
    End Function

    Private Sub WindowsBasedSection(ByVal oPrint As SLPrint, ByVal nPart As Integer, ByVal j As Integer)
        Try
            Dim cLayout As String = SectionText(nPart)
            If cLayout = "" Then Exit Sub
            For Each cLine As String In cLayout.Split(vbLf)
                SubPrintWB(WindowBasedConverts(cLine, j, "Windows Based " & aSections(nPart - 1), oPrint), oPrint, cLine)
                oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Windows Based " & aSections(nPart - 1))
        End Try
    End Sub

    Private Sub WindowsBasedFooterDetail(ByVal oPrint As SLPrint, ByVal j As Integer)
        WindowsBasedSection(oPrint, 4, j)
    End Sub

    Private Sub WindowsBasedTermsCond(ByVal oPrint As SLPrint)
        WindowsBasedSection(oPrint, 5, 0)
    End Sub

    Private Sub WindowsBasedSubItems(ByVal oPrint As SLPrint, ByVal nPart As Integer)
        Try
            For Each aLine As String() In SubItemLines(nPart, False, oPrint)
                SubPrintWB(aLine(0), oPrint, aLine(1))
                oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Windows Based " & aSections(nPart - 1))
        End Try
    End Sub

    Private Sub WindowsBasedSubItemHeader(ByVal oPrint As SLPrint)
        WindowsBasedSubItems(oPrint, 6)
    End Sub

    Private Sub WindowsBasedSubItemDetails(ByVal oPrint As SLPrint)
        WindowsBasedSubItems(oPrint, 7)
    End Sub

    Private Sub WindowsBasedSubItemFooter(ByVal oPrint As SLPrint)
        WindowsBasedSubItems(oPrint, 8)
    End Sub

    ''' <summary>
    ''' Lays out the page in the design's font size (txtSize) with the picture on top, then the
    ''' header, item header, items (with their totals, add/less and sub-items), footer and terms.
    ''' </summary>
    Private Sub WindowsBasedPrint(ByVal lPrinter As Boolean)
        Dim oPrint As New SLPrint
        lBold = False
        lAddLess = False
        If Val(txtSize.Text) > 0 Then nFont = Val(txtSize.Text)
        nFontSize = nFont
        If txtPath.Text.Trim <> "" AndAlso dtImageSize.Rows.Count > 0 Then
            oPrint.Images(txtPath.Text, 30, 10, dtImageSize.Rows(0)(0), dtImageSize.Rows(0)(1))
            oPrint.nLine = 8
        Else
            oPrint.nLine = IIf(nFontSize = 8, 0.5, 0.75)
        End If
        WindowsBasedHeader(oPrint)
        WindowsBasedItemHeader(oPrint)
        WindowsBasedItemDetails(oPrint)
        ' With "Leave Item Space" the add/less lines come after the padded item area.
        If chkLeaveItemSpace.Checked AndAlso lAddLess Then WindowsBasedAddLess(oPrint)
        WindowsBasedFooterDetail(oPrint, LastDetailRow())
        WindowsBasedTermsCond(oPrint)
        If lPrinter Then
            For n As Integer = 1 To copies
                oPrint.DoPrint(IIf(chkLandspace.Checked, 2, 1))
            Next
        Else
            oPrint.Show(Me.MdiParent, IIf(chkLandspace.Checked, 2, 1))
        End If
    End Sub
#End Region

#Region "Dos Based"
    ''' <summary>Expands one layout line into printer text through funct, iif terms as for Windows.</summary>
    Private Function DosConverts(ByVal strSelect As String, ByVal j As Integer, ByVal frmFunct As String) As String
        Return ExpandIif(strSelect, Function(cExpr As String)
                                        Dim nStart As Integer = 0
                                        Return CStr(funct(cExpr, j, frmFunct, False, nStart))
                                    End Function)
    End Function

    Private Sub DosSection(ByVal oDos As DosPrint, ByVal nPart As Integer, ByVal j As Integer)
        Dim cLayout As String = SectionText(nPart)
        If cLayout = "" Then Exit Sub
        For Each cLine As String In cLayout.Split(vbLf)
            oDos.aLines.Add(DosConverts(cLine, j, "Dos " & aSections(nPart - 1)))
        Next
    End Sub

    ''' <summary>
    ''' The add/less part once for each add/less row, leaving out rows of 0 unless "Print AddLess
    ''' = 0" is ticked; returns the lines added.
    ''' </summary>
    Private Function DosAddLess(ByVal oDos As DosPrint) As Integer
        Dim cLayout As String = SectionText(9)
        Dim nAdded As Integer = 0
        If cLayout = "" Then Return 0
        For nRow As Integer = 0 To dtAddLess.Rows.Count - 1
            If Not chkPrintAddLess0.Checked AndAlso dtAddLess.Columns.Contains("Amount") AndAlso Val(dtAddLess.Rows(nRow)("Amount").ToString) = 0 Then Continue For
            For Each cLine As String In cLayout.Split(vbLf)
                oDos.aLines.Add(DosConverts(cLine, nRow, "Dos AddLess"))
                nAdded += 1
            Next
        Next
        Return nAdded
    End Function

    ''' <summary>
    ''' Builds the bill as printer text: header, item header, one block of item lines per detail
    ''' row (SUBSTR terms wrap onto further lines, a new page after txtItemPrint lines with footer,
    ''' terms and a continuation note), item totals, add/less, blank ruled lines up to
    ''' txtItemPrint, sub-items, footer and terms, and the page end of txtPageEject. Then each
    ''' copy goes out through DosPrint.
    ''' </summary>
    Private Function DosBasedPrint(ByVal lPrinter As Boolean) As Boolean
        Dim oDos As New DosPrint
        Dim cDetails As String = SectionText(2)
        Dim dtItems As DataTable = DetailTable(cDetails)
        Dim nItemPrint As Integer = CInt(Val(txtItemPrint.Text))
        Dim nUsed As Integer = 0, nAddLess As Integer = 0
        Dim cBlank As String = ""
        Try
            DosSection(oDos, 1, 0)
            DosSection(oDos, 3, 0)
            If cDetails <> "" AndAlso Not IsNothing(dtItems) Then
                For i As Integer = 0 To dtItems.Rows.Count - 1
                    For Each cLine As String In cDetails.Split(vbLf)
                        Dim cText As String = DosConverts(cLine, i, "Dos Item Details")
                        If Not (cText.Trim = "" AndAlso chkTrim.Checked) Then
                            oDos.aLines.Add(cText)
                            nUsed += 1
                        End If
                        cBlank = ""
                        For Each ch As Char In cText
                            cBlank &= IIf(ch = "|"c, "|", " ")
                        Next
                        If cLine.ToUpper.Contains("SUBSTR") Then
                            ' The rest of a long SUBSTR value goes on further lines, the other
                            ' terms printing as blanks.
                            Dim nOffset As Integer = nLin
                            lSubStr = True
                            lPrint = True
                            While lSubStr
                                Dim nWas As Integer = nOffset
                                cText = CStr(funct(cLine, i, "Dos Item Details", True, nOffset))
                                If lPrint Then
                                    oDos.aLines.Add(cText)
                                    nUsed += 1
                                Else
                                    lPrint = True
                                End If
                                ' A term that fails leaves the offset where it was; stop there.
                                If nOffset = nWas Then Exit While
                            End While
                            lSubStr = True
                        End If
                    Next
                    If Not chkLeaveItemDetailsSpace.Checked Then
                        If dtItems.Columns.Contains("ItemCode") AndAlso dtItems.Columns.Contains("LotNo") Then
                            If SectionText(6) & SectionText(7) & SectionText(8) <> "" Then
                                dtSubPurDet = Services.GetPurSubDet(nTransid, dtItems.Rows(i)("ItemCode"), dtItems.Rows(i)("LotNo").ToString, conn)
                                dtSubOutwardDet = Services.GetOutwardSubDet(nTransid, dtItems.Rows(i)("ItemCode"), dtItems.Rows(i)("LotNo").ToString, conn)
                                dtSubInwardDet = Services.GetInwardSubDet(nTransid, dtItems.Rows(i)("ItemCode"), dtItems.Rows(i)("LotNo").ToString, conn)
                            End If
                        End If
                        For nPart As Integer = 6 To 8
                            For Each aLine As String() In SubItemLines(nPart, True, Nothing)
                                oDos.aLines.Add(aLine(0))
                                nUsed += 1
                            Next
                        Next
                    End If
                    If nItemPrint > 0 AndAlso nUsed >= nItemPrint AndAlso i < dtItems.Rows.Count - 1 Then
                        DosSection(oDos, 4, i)
                        DosSection(oDos, 5, 0)
                        oDos.aLines.Add(Space(57) & "Continued on Next Page")
                        oDos.PageEject(0)
                        oDos.aLines.Add(Space(51) & "Continued from Previous Page")
                        DosSection(oDos, 1, 0)
                        DosSection(oDos, 3, 0)
                        nUsed = 0
                    End If
                Next
            End If
            Dim nLast As Integer = IIf(IsNothing(dtItems), 0, Math.Max(0, If(dtItems, New DataTable).Rows.Count - 1))
            Dim nBefore As Integer = oDos.aLines.Count
            DosSection(oDos, 10, nLast)
            nUsed += oDos.aLines.Count - nBefore
            Dim lAddLessRows As Boolean = cDetails.ToUpper.Contains(",TD,") OrElse cDetails.ToUpper.Contains(",ID,")
            If lAddLessRows AndAlso Not chkLeaveItemSpace.Checked Then nAddLess = DosAddLess(oDos)
            For m As Integer = 1 To nItemPrint - nUsed - nAddLess
                oDos.aLines.Add(cBlank)
            Next
            If lAddLessRows AndAlso chkLeaveItemSpace.Checked Then DosAddLess(oDos)
            If chkLeaveItemDetailsSpace.Checked Then
                For nPart As Integer = 6 To 8
                    For Each aLine As String() In SubItemLines(nPart, True, Nothing)
                        oDos.aLines.Add(aLine(0))
                    Next
                Next
            End If
            DosSection(oDos, 4, nLast)
            DosSection(oDos, 5, 0)
            oDos.PageEject(CInt(Val(txtPageEject.Text)))
        Catch ex As Exception
            Exceptions(ex.Message, "Dos Based Print")
            Return False
        End Try
        For n As Integer = 1 To copies
            If Not oDos.Print(lPrinter) Then Return False
        Next
        Return True
    End Function
#End Region

#Region "iif"
    ''' <summary>
    ''' Replaces each iif{[condition],[then],[else]} term of a line by the expansion of the branch
    ''' its condition picks; the text around it is expanded by conv as it stands.
    ''' </summary>
    Private Function ExpandIif(ByVal strSelect As String, ByVal conv As Func(Of String, String)) As String
        Dim nAt As Integer = strSelect.IndexOf("iif{", StringComparison.OrdinalIgnoreCase)
        If nAt < 0 Then Return conv(strSelect)
        Dim nEnd As Integer = strSelect.IndexOf("}", nAt)
        If nEnd < 0 Then Return conv(strSelect)
        Dim cInside As String = strSelect.Substring(nAt + 4, nEnd - nAt - 4).Trim
        Dim aArgs() As String = cInside.TrimStart("["c).TrimEnd("]"c).Split(New String() {"],["}, StringSplitOptions.None)
        Dim cChosen As String = ""
        If aArgs.Length = 3 Then cChosen = conv(IIf(IifCondition(aArgs(0), conv), aArgs(1), aArgs(2)))
        Return conv(strSelect.Substring(0, nAt)) & cChosen & ExpandIif(strSelect.Substring(nEnd + 1), conv)
    End Function

    ''' <summary>
    ''' A condition "a op b" (op one of &lt;&gt; &gt;= &lt;= = &gt; &lt;, outside quotes) compares
    ''' both expanded sides, as numbers when both are numbers; a condition without an operator is
    ''' true unless it expands to blank, 0, FALSE, NO or N.
    ''' </summary>
    Private Function IifCondition(ByVal cCond As String, ByVal conv As Func(Of String, String)) As Boolean
        For Each cOp As String In New String() {"<>", ">=", "<=", "=", ">", "<"}
            Dim nPos As Integer = -1
            Dim lQuoted As Boolean = False
            For k As Integer = 0 To cCond.Length - cOp.Length
                If cCond(k) = """"c Then lQuoted = Not lQuoted
                If Not lQuoted AndAlso cCond.Substring(k, cOp.Length) = cOp Then nPos = k : Exit For
            Next
            If nPos < 0 Then Continue For
            Dim cLeft As String = conv(cCond.Substring(0, nPos)).Trim
            Dim cRight As String = conv(cCond.Substring(nPos + cOp.Length)).Trim
            Dim nCmp As Integer
            If IsNumeric(cLeft) AndAlso IsNumeric(cRight) Then
                nCmp = CDbl(cLeft).CompareTo(CDbl(cRight))
            Else
                nCmp = String.Compare(cLeft, cRight, StringComparison.OrdinalIgnoreCase)
            End If
            Select Case cOp
                Case "<>" : Return nCmp <> 0
                Case ">=" : Return nCmp >= 0
                Case "<=" : Return nCmp <= 0
                Case "=" : Return nCmp = 0
                Case ">" : Return nCmp > 0
                Case Else : Return nCmp < 0
            End Select
        Next
        Dim cValue As String = conv(cCond).Trim.ToUpper
        Return Not (cValue = "" OrElse cValue = "0" OrElse cValue = "FALSE" OrElse cValue = "NO" OrElse cValue = "N")
    End Function
#End Region

End Class
