' Prints a transaction in window-based layout from a template in the RichText column of dtPrit's
' first row, split on ô into sections picked by index. Each section is cut into lines on line
' feeds; each line is filled in by WindowBasedConverts and drawn by SubPrintWB, which reads
' ChrW(162)-separated tokens and switches bold and size on control tokens. lBold, nFontSize and
' oPrint.nLine are shared by all these methods, so a style set on one line carries into the next
' and each printed line moves nLine down. WindowsBasedItemDetails drives the body: rows, page
' breaks, totals, blank padding and sub-details.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms

Partial Public Class PrintSamples
    Inherits MIVOTOR.ParamDlg

    ''' <summary>
    ''' Prints template section 1 one line at a time at the current nLine, passing 0 as the index
    ''' argument to WindowBasedConverts.
    ''' </summary>
    Private Sub WindowsBasedHeader(ByVal oPrint As MIVOTOR.SLPrint)
        Try
            ' Substring(7, len - 8) drops the first seven characters and the last one of section
            ' 1; e.g. a 20-character section leaves the 12 characters from index 7. A template
            ' with fewer than two sections, or a section shorter than eight characters, throws and
            ' is reported by the catch below.
            Dim strArr As String = dtPrit(0)("RichText").ToString().Split("ô")(1).Substring(7, dtPrit(0)("RichText").ToString().Split("ô")(1).Length - 8)
            If strArr = "" Then
            Else
                Dim strPrint As String = ""
                ' Split always returns at least one element, so a section without a line feed is
                ' still printed by the loop as a single line.
                If strArr.Split(vbLf).Length > 0 Then
                    For i As Integer = 0 To strArr.Split(vbLf).Length - 1
                        strPrint = WindowBasedConverts(strArr.Split(vbLf)(i), 0, "Window Based Header", oPrint)
                        SubPrintWB(strPrint, oPrint, strArr.Split(vbLf)(i))
                        ' Each printed line moves nLine down by 0.5 when the current size is the
                        ' condensed 8 and by 0.75 otherwise; the size tested is whatever the last
                        ' token set, so a line ending in PRN_CONDENSE makes the next step a half
                        ' one.
                        oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                    Next
                Else
                    If strArr.Contains("CENTER_PRINT") Then
                        oPrint.Center(strArr, oPrint.nLine, lBold, nFontSize)
                    Else
                        oPrint.printText(strArr, oPrint.nLine, 1, lBold, nFontSize)
                    End If
                    oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Window Based Header")
        End Try
    End Sub

    ''' <summary>
    ''' Prints section 10 the same way as the header and returns how many template lines it handled,
    ''' which the item-detail method adds to its line count to size the blank padding. j is passed
    ''' through to WindowBasedConverts as its index argument. If anything throws, the catch reports
    ''' it and the function returns 0, the default for Integer.
    ''' </summary>
    Public Function WindowsBasedItemTotal(ByVal oPrint As MIVOTOR.SLPrint, Optional ByVal j As Integer = 0) As Integer
        Try
            ' Drops the first ten characters and the last one of section 10.
            Dim strArr As String = dtPrit(0)("RichText").ToString().Split("ô")(10).Substring(10, dtPrit(0)("RichText").ToString().Split("ô")(10).Length - 11)
            Dim nIndex As Integer = 0
            If strArr = "" Then
            Else
                Dim strPrint As String = ""
                If strArr.Split(vbLf).Length > 0 Then
                    For i As Integer = 0 To strArr.Split(vbLf).Length - 1
                        strPrint = WindowBasedConverts(strArr.Split(vbLf)(i), j, "Windows Based Item Total", oPrint)
                        SubPrintWB(strPrint, oPrint, strArr.Split(vbLf)(i))
                        oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                        ' nIndex counts template lines, not physical rows, and includes lines that
                        ' convert to blank text.
                        nIndex = nIndex + 1
                    Next
                Else
                    If strArr.Contains("CENTER_PRINT") Then
                        oPrint.Center(strArr, oPrint.nLine, lBold, nFontSize)
                    Else
                        oPrint.printText(strArr, oPrint.nLine, 1, lBold, nFontSize)
                    End If
                    oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                    nIndex = nIndex + 1
                End If
            End If
            Return nIndex

        Catch ex As Exception
            Exceptions(ex.Message, "Windows Based Item Total")
        End Try
    End Function

    ''' <summary>
    ''' Draws one converted line. cPrint is split on ChrW(162); tokens matching a PRN_ control name
    ''' only change lBold or nFontSize, and every other token is printed. cStrSelect is the
    ''' unconverted template line and only decides centering. Because lBold and nFontSize are not
    ''' local, a style switched on here stays on for later lines until a matching end or normal
    ''' token.
    ''' </summary>
    Private Sub SubPrintWB(ByVal cPrint As String, ByVal oPrint As MIVOTOR.SLPrint, ByVal cStrSelect As String)
        Try
            If cPrint.Split(ChrW(162)).Length = 0 Then
                If cPrint.Contains("CENTER_PRINT") Then
                    oPrint.Center(cPrint, oPrint.nLine, lBold, nFontSize)
                Else
                    oPrint.printText(cPrint, oPrint.nLine, 1, lBold, nFontSize)
                End If
            Else
                ' k is the column of the next text token; it starts at 1 and advances by one less
                ' than each token's length. Example: tokens "AB", PRN_BOLD_START, "CDE" print "AB"
                ' at column 1, k becomes 2, then "CDE" at column 3 because bold adds one, and k
                ' ends at 4.
                Dim k As Integer = 1
                Dim nTextSize() As String = cPrint.Split(ChrW(162))
                For j As Integer = 0 To nTextSize.Length - 1
                    If nTextSize(j) = "PRN_BOLD_START" Then
                        lBold = True
                    ElseIf nTextSize(j) = "PRN_BOLD_END" Then
                        lBold = False
                    ElseIf nTextSize(j) = "PRN_CONDENSE" Then
                        nFontSize = 8
                    ElseIf nTextSize(j) = "PRN_NORMAL_C" Then
                        ' All the PRN_NORMAL tokens and PRN_ELITE return to nFont; only
                        ' PRN_CONDENSE (8), PRN_ENLARGE (14) and PRN_DBL_HT (18) set fixed sizes.
                        nFontSize = nFont
                    ElseIf nTextSize(j) = "PRN_DBL_HT" Then
                        nFontSize = 18
                    ElseIf nTextSize(j) = "PRN_NORMAL_DBL" Then
                        nFontSize = nFont
                    ElseIf nTextSize(j) = "PRN_ELITE" Then
                        nFontSize = nFont
                    ElseIf nTextSize(j) = "PRN_NORMAL_E" Then
                        nFontSize = nFont
                    ElseIf nTextSize(j) = "PRN_ENLARGE" Then
                        nFontSize = 14
                    ElseIf nTextSize(j) = "PRN_NORMAL_EL" Then
                        nFontSize = nFont
                    Else
                        ' A centered template line centers each text token separately after
                        ' Alltrim, all on the same nLine, and k does not affect where they go.
                        If cStrSelect.Contains("CENTER_PRINT") Then
                            oPrint.Center(MIVOTOR.Class1.Alltrim(nTextSize(j)), oPrint.nLine, lBold, nFontSize)
                        Else
                            oPrint.printText(nTextSize(j), oPrint.nLine, IIf(lBold = True, k + 1, k), lBold, nFontSize)
                        End If
                        k = k + ((nTextSize(j).Length) - 1)
                    End If
                Next
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SubPrintWB")
        End Try
    End Sub

    ''' <summary>
    ''' Prints section 3 the same way as the header, after dropping its first ten characters and its
    ''' last one.
    ''' </summary>
    Private Sub WindowsBasedItemHeader(ByVal oPrint As MIVOTOR.SLPrint)
        Try
            Dim strArr As String = dtPrit(0)("RichText").ToString().Split("ô")(3).Substring(10, dtPrit(0)("RichText").ToString().Split("ô")(3).Length - 11)
            If strArr = "" Then
            Else
                Dim strPrint As String = ""
                If strArr.Split(vbLf).Length > 0 Then
                    For i As Integer = 0 To strArr.Split(vbLf).Length - 1
                        strPrint = WindowBasedConverts(strArr.Split(vbLf)(i), 0, "Window Based Item Header", oPrint)
                        SubPrintWB(strPrint, oPrint, strArr.Split(vbLf)(i))
                        oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                    Next
                Else
                    If strPrint.Contains("CENTER_PRINT") Then
                        oPrint.Center(strPrint, oPrint.nLine, lBold, nFontSize)
                    Else
                        oPrint.printText(strPrint, oPrint.nLine, 1, lBold, nFontSize)
                    End If
                    oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Window Based Item Header")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the item body: for every row of the chosen detail table and every line of section 2
    ''' it prints an optional distinct line and the item line, handles SUBSTR continuation lines and
    ''' sub-details, breaks pages when the printed count reaches txtItemPrint, then prints the total
    ''' section, pads with blank ruled lines to the row limit and, when sub-details are grouped,
    ''' prints them once at the end.
    ''' </summary>
    Private Sub WindowsBasedItemDetails(ByVal oPrint As MIVOTOR.SLPrint)
        Dim dtnew As DataTable = New DataTable
        Dim strSelect As String = ""
        ' Holds the line count returned by WindowsBasedAddLess and is subtracted from the padding;
        ' it stays 0 for templates without the ",TD," or ",ID," marker.
        Dim nAddLess As Integer = 0
        Dim strSeek As String = ""
        Dim lSubStract As Boolean = False
        Dim strSelDistinctItem As String = ""
        Try
            Dim strArr As String = dtPrit(0)("RichText").ToString().Split("ô")(2).Substring(8, dtPrit(0)("RichText").ToString().Split("ô")(2).Length - 9)
            ' Section 11 is read only when the template has at least twelve sections; a non-empty
            ' one turns on distinct-line printing through lSubStract.
            If dtPrit(0)("RichText").ToString().Split("ô").Length > 11 Then
                ' Drops the first twelve characters and the last one of section 11.
                strSelDistinctItem = dtPrit(0)("RichText").ToString().Split("ô")(11).Substring(12, dtPrit(0)("RichText").ToString().Split("ô")(11).Length - 12 - 1)
                If strSelDistinctItem = "" Then
                Else
                    lSubStract = True
                End If
            End If

            If strArr = "" Then
            Else
                Dim strPrint As String = "", k As Integer = 1, nTotalItemloop As Integer = 0
                If strArr.Split(vbLf).Length > 0 Then
                    dtnew.Clear()
                    ' The marker in the item template picks the data: ",TD," takes dtTransDetails
                    ' with nDetail 1, ",ID," dtInvDetails with 2, ",JD," dtJourDet leaving nDetail
                    ' unchanged, ",RD," dtRecPayDet with 3. With no marker nTotalItemloop stays 0,
                    ' so the row loop still runs once against the empty dtnew.
                    If strArr.Contains(",TD,") Then
                        ' nTotalItemloop is the last row index; an empty table gives -1 and the
                        ' row loop prints nothing.
                        nTotalItemloop = dtTransDetails.Rows.Count - 1
                        nDetail = 1
                        dtnew = dtTransDetails
                    ElseIf strArr.Contains(",ID,") Then
                        nTotalItemloop = dtInvDetails.Rows.Count - 1
                        nDetail = 2
                        dtnew = dtInvDetails
                    ElseIf strArr.Contains(",JD,") Then
                        nTotalItemloop = dtJourDet.Rows.Count - 1
                        dtnew = dtJourDet
                    ElseIf strArr.Contains(",RD,") Then
                        nTotalItemloop = dtRecPayDet.Rows.Count - 1
                        nDetail = 3
                        dtnew = dtRecPayDet
                    End If
                    ' From here k counts template lines handled on the current page, including
                    ' ones skipped as blank, while nItemInfo counts only lines actually printed;
                    ' the page break tests nItemInfo and the padding uses k.
                    k = 0
                    Dim nItemInfo As Integer = 0
                    For i As Integer = 0 To nTotalItemloop
                        For j As Integer = 0 To strArr.Split(vbLf).Length - 1
                            ' Distinct lines use the j-th line of section 11, so it needs at least
                            ' as many lines as section 2 or the index throws and the catch ends
                            ' the body. A distinct line prints for the first row and afterwards
                            ' only when its converted text differs from the previous row's, so a
                            ' value shared by rows 3 and 4 prints once, above row 3.
                            If lSubStract = True Then
                                If i = 0 Then
                                    strPrint = WindowBasedConverts(strSelDistinctItem.Split(vbLf)(j), i, "Windows Based Distinct Item Details", oPrint)
                                    ' With chkTrim checked, a line whose converted text is blank
                                    ' is not printed and does not move nLine, though k still
                                    ' counts it.
                                    If strPrint.Trim = "" AndAlso chkTrim.Checked = True Then
                                    Else
                                        nItemInfo = nItemInfo + 1
                                        SubPrintWB(strPrint, oPrint, strSelDistinctItem.Split(vbLf)(j))
                                        oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                                    End If
                                    k = k + 1
                                ElseIf WindowBasedConverts(strSelDistinctItem.Split(vbLf)(j), i, "Windows Based Item Distinct Details", oPrint) <> WindowBasedConverts(strSelDistinctItem.Split(vbLf)(j), i - 1, "Windows Based Item Distinct Details", oPrint) Then
                                    strPrint = WindowBasedConverts(strSelDistinctItem.Split(vbLf)(j), i, "Windows Based Distinct Item Details", oPrint)
                                    If strPrint.Trim = "" AndAlso chkTrim.Checked = True Then
                                    Else
                                        nItemInfo = nItemInfo + 1
                                        SubPrintWB(strPrint, oPrint, strSelDistinctItem.Split(vbLf)(j))
                                        oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                                    End If
                                    k = k + 1
                                End If
                            End If
                            strPrint = WindowBasedConverts(strArr.Split(vbLf)(j), i, "Windows Based Item Details", oPrint)
                            If strPrint.Trim = "" AndAlso chkTrim.Checked = True Then
                            Else
                                nItemInfo = nItemInfo + 1
                                SubPrintWB(strPrint, oPrint, strArr.Split(vbLf)(j))
                                oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                            End If
                            k = k + 1
                            ' The While loop ends only once lSubStr is False, and no statement
                            ' inside it assigns lSubStr; a pass where lPrint is False prints
                            ' nothing and flips lPrint to True. Since the loop can only exit with
                            ' lSubStr False, the flip after it leaves lSubStr True for the next
                            ' SUBSTR line.
                            If strArr.Split(vbLf)(j).Contains("SUBSTR") Then
                                While lSubStr = True
                                    strSeek = strArr.Split(vbLf)(j)
                                    strPrint = WindowBasedfunct(strSeek, i, "Item Detials 1 ", oPrint, True, nLin)
                                    If lPrint = True Then
                                        SubPrintWB(strPrint, oPrint, strSeek)
                                        oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                                        k = k + 1
                                    Else
                                        lPrint = Not lPrint
                                    End If
                                End While
                                lSubStr = Not lSubStr
                            End If
                            ' When the checkbox is clear, sub-details are fetched and printed
                            ' after every template line of every row: sections 6, 7 and 8 each
                            ' gate one Services lookup for nTransid and the row's ItemCode and
                            ' LotNo, and a blank section leaves the previous table in place.
                            If chkLeaveItemDetailsSpace.Checked = False Then
                                strSeek = dtPrit(0)("RichText").ToString().Split("ô")(6).Substring(14, dtPrit(0)("RichText").ToString().Split("ô")(6).Length - 15)
                                If Not strSeek = "" Then dtSubPurDet = Services.GetPurSubDet(nTransid, dtnew(i)("ItemCode"), dtnew(i)("LotNo"), conn)
                                strSeek = dtPrit(0)("RichText").ToString().Split("ô")(7).Substring(11, dtPrit(0)("RichText").ToString().Split("ô")(7).Length - 12)
                                If Not strSeek = "" Then dtSubOutwardDet = Services.GetOutwardSubDet(nTransid, dtnew(i)("ItemCode"), dtnew(i)("LotNo"), conn)
                                strSeek = dtPrit(0)("RichText").ToString().Split("ô")(8).Substring(14, dtPrit(0)("RichText").ToString().Split("ô")(8).Length - 15)
                                If Not strSeek = "" Then dtSubInwardDet = Services.GetInwardSubDet(nTransid, dtnew(i)("ItemCode"), dtnew(i)("LotNo"), conn)
                                WindowsBasedSubItemHeader(oPrint)
                                WindowsBasedSubItemDetails(oPrint)
                                WindowsBasedSubItemFooter(oPrint)
                            End If
                            ' The page break fires once the printed-line count reaches the row
                            ' limit (a distinct line and an item line can pass it together), with
                            ' a limit of 0 meaning no break, and never after the last item, so the
                            ' final page always ends with the totals instead of a continuation
                            ' notice.
                            If txtItemPrint.Text > 0 AndAlso nItemInfo >= txtItemPrint.Text AndAlso i <> nTotalItemloop Then
                                ' nAddLess is taken here at a break only when chkLeaveItemSpace is
                                ' checked, and after the last item only when it is clear, so
                                ' add/less lines print once per page or once at the end.
                                If chkLeaveItemSpace.Checked = True Then
                                    If strArr.Contains(",TD,") OrElse strArr.Contains(",ID,") Then nAddLess = WindowsBasedAddLess(oPrint)
                                End If
                                WindowsBasedFooterDetail(oPrint, i)
                                WindowsBasedTermsCond(oPrint)
                                oPrint.printText("", oPrint.nLine, 1, lBold, nFontSize)
                                oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                                oPrint.printText("Continued on Next Page", oPrint.nLine, 58, True, 8)
                                oPrint.PageEject()
                                If Not (txtPath.Text.Trim = "") Then
                                    oPrint.Images(txtPath.Text, 30, 10, dtImageSize.Rows(0)(0), dtImageSize.Rows(0)(1))
                                    oPrint.nLine = 8
                                Else
                                    oPrint.nLine = IIf(nFontSize = 8, 0.5, 0.75)
                                End If
                                oPrint.printText("Continued from Previous Page", oPrint.nLine, 52, True, 8)
                                WindowsBasedHeader(oPrint)
                                WindowsBasedItemHeader(oPrint)
                                ' Both counters restart so the next page gets its own row limit
                                ' and padding.
                                k = 0
                                nItemInfo = 0
                            End If
                        Next
                    Next
                    ' k is passed as the j argument of WindowsBasedItemTotal, and the number of
                    ' total lines it handles is added to k.
                    k = k + WindowsBasedItemTotal(oPrint, k)
                    If chkLeaveItemSpace.Checked = False Then
                        If strArr.Contains(",TD,") OrElse strArr.Contains(",ID,") Then nAddLess = WindowsBasedAddLess(oPrint)
                    End If
                    ' The filler row copies the last converted item line with every character
                    ' except "|" turned into a space, keeping the column separators; e.g. "A|BC|"
                    ' gives " |  |". A blank last line gives an empty filler.
                    For i As Integer = 0 To strPrint.Length - 1
                        strSelect += IIf(strPrint.Substring(i, 1) = "|", "|", " ")
                    Next
                    ' Pads to the limit: txtItemPrint minus lines used minus add/less lines, e.g.
                    ' limit 20, k 12 and nAddLess 3 print five filler lines, and a result of zero
                    ' or less prints none. txtItemPrint.Text is converted to a number here, so
                    ' non-numeric text throws into the catch.
                    For m As Integer = 0 To txtItemPrint.Text - k - 1 - nAddLess
                        oPrint.printText(strSelect, oPrint.nLine, 1, lBold, nFontSize)
                        oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                    Next
                    ' When checked, sub-details print once for the whole body. A non-empty section
                    ' 7 collects every non-empty UID into a list such as "(5,9,12)", or "(-1)"
                    ' when none is set, and passes it to GetQuery as SalePurchSumDet with flag 1.
                    If chkLeaveItemDetailsSpace.Checked Then
                        If dtnew.Columns.Contains("ItemCode") Then
                            If dtPrit(0)("RichText").ToString().Split("ô").Length > 7 Then
                                strSeek = dtPrit(0)("RichText").ToString().Split("ô")(7).Substring(11, dtPrit(0)("RichText").ToString().Split("ô")(7).Length - 12)
                                If Not strSeek = "" Then
                                    Dim strPurchase As String = ""
                                    Dim dtisFirstRecord As Boolean = False
                                    For i As Int16 = 0 To dtnew.Rows.Count - 1
                                        If dtnew.Rows(i)("UID") <> "" Then
                                            If dtisFirstRecord = False Then
                                                strPurchase = "(" + dtnew.Rows(i)("UID")
                                                dtisFirstRecord = True
                                            Else
                                                strPurchase += "," + dtnew.Rows(i)("UID")
                                            End If
                                        End If
                                    Next
                                    If Not strPurchase = "" Then
                                        strPurchase = strPurchase & ")"
                                    Else
                                        strPurchase = "(-1)"
                                    End If
                                    dtSalePurchDetSumm = GetQuery(strPurchase, conn, "SalePurchSumDet", 1)
                                End If
                            End If
                        End If
                        WindowsBasedSubItemHeader(oPrint)
                        WindowsBasedSubItemDetails(oPrint)
                        WindowsBasedSubItemFooter(oPrint)
                    End If
                Else
                    If strPrint.Contains("CENTER_PRINT") Then
                        oPrint.Center(strArr, oPrint.nLine, lBold, nFontSize)
                    Else
                        oPrint.printText(strArr, oPrint.nLine, 1, lBold, nFontSize)
                    End If
                End If
            End If
            ' lAddLess is set only when a ",TD," or ",ID," template has got this far without an
            ' exception.
            If strArr.Contains(",TD,") OrElse strArr.Contains(",ID,") Then lAddLess = True
        Catch ex As Exception
            Exceptions(ex.Message, "Windows Based Item Details")
        End Try
    End Sub

End Class
