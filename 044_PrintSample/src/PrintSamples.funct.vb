' Builds the text for one print-layout line by splitting an expression on "+" and appending each
' piece's output in order. A piece can be a quoted literal, a text function (SPACE, REPLICATE,
' SUBSTR, PADR, PADL), a number function (STR), an amount-in-words function (RUPEESTOWORD) or a
' printer-control keyword. Field arguments name a column and a source code that picks one of the
' class's DataTables. Single-record tables are read at row 0 and detail tables at row j. Results
' also leave state in class fields (nDetail, lPrint, lSubStr, nLin), and the ByRef nLines carries
' a wrap offset from one call to the next, so a caller can print one long field over several lines
' by calling again with lBlank True.
Imports System.IO.StringReader
Imports MIVOTOR.Class1
Partial Public Class PrintSamples
    Inherits MIVOTOR.ParamDlg


    ''' <summary>
    ''' Declared without a return type, so it returns an Object holding the built string. j is the
    ''' detail row, and also the base of running sums and row blocks. frmFunct is used only in the
    ''' error message. lBlank puts SUBSTR into wrap mode and makes the other field functions print
    ''' spaces of their width. nLines is read and written by SUBSTR only.
    ''' </summary>
    Function funct(ByVal strSelect As String, ByVal j As Integer, Optional ByVal frmFunct As String = "", Optional ByRef lBlank As Boolean = False, Optional ByRef nLines As Integer = 0)
        Dim strVoc As String = ""
        Dim strExtract() As String
        Dim strParam() As String
        Dim strRupee() As String
        Dim tVal3() As String
        Dim tVal As String = ""
        Dim nPadRSubStrLen As Integer = 0
        Dim tVal1 As String = ""

        Try
            ' Splitting on "+" here, and later on "(" and ",", means a literal or argument cannot
            ' itself contain those characters. For example, "A+B" becomes two broken pieces.
            ' Surrounding spaces of each piece are trimmed.
            strExtract = strSelect.Split("+")
            For nRec As Integer = 0 To strExtract.Length - 1
                strExtract(nRec) = strExtract(nRec).Trim
                If strExtract(nRec).Length > 0 Then
                    ' A bare literal keeps its original case, because this runs before the
                    ' upper-casing below. Its first and last characters, the quotes, are dropped.
                    If strExtract(nRec).Substring(0, 1) = """" Then
                        strVoc += strExtract(nRec).Substring(1, strExtract(nRec).Length - 2)
                    End If
                    ' Upper-casing lets keywords match in any case. It also means quoted arguments
                    ' inside functions, such as PADR("total",...) or REPLICATE("x",...), are
                    ' printed in upper case.
                    strExtract(nRec) = strExtract(nRec).Trim.ToUpper
                    If strExtract(nRec).StartsWith("SPACE") Then

                        strParam = strExtract(nRec).Split("(")
                        ' Val reads the count after "(". For example, SPACE(5) gives five spaces,
                        ' and a non-numeric count gives Val 0 and adds nothing.
                        strVoc += Space(Val(strParam(1).Replace(")", "")))
                    ElseIf strExtract(nRec).StartsWith("PADR") OrElse strExtract(nRec).StartsWith("PADL") OrElse strExtract(nRec).StartsWith("REPLICATE") OrElse strExtract(nRec).StartsWith("SUBSTR") Then
                        strParam = strExtract(nRec).Split("(")
                        If strExtract(nRec).StartsWith("REPLICATE") Then
                            tVal3 = strParam(1).Split(",")
                            If lBlank = True Then
                                ' In blank mode the pattern is ignored and only the count is kept,
                                ' as spaces, so the column width is preserved.
                                strVoc += MIVOTOR.Class1.replicate(" ", Val(tVal3(1).Replace(")", "")))
                            Else
                                ' The pattern is the first argument with its quotes stripped and
                                ' the count is the second, as in REPLICATE("-",40). The trailing
                                ' ")" is removed before Val.
                                strVoc += MIVOTOR.Class1.replicate(tVal3(0).Substring(1, tVal3(0).Length - 2), Val(tVal3(1).Replace(")", "")))
                            End If
                        ElseIf strExtract(nRec).StartsWith("SUBSTR") Then
                            ' SUBSTR takes a field or quoted literal, a source code and a width.
                            ' The width is the third argument, with its ")" removed wherever it is
                            ' read.
                            strRupee = strParam(1).Split(",")
                            If strRupee(0).StartsWith("""") Then
                                tVal = strRupee(0).Substring(1, strRupee(0).Length - 2)
                            Else
                                ' The source code picks the table. M, JM, RM, PD and AC read row
                                ' 0, the other codes read row j, and any unlisted code reads
                                ' dtAddLess. TD, ID and RD also set nDetail to 1, 2 or 3.
                                If strRupee(1) = "M" Then
                                    tVal = MIVOTOR.Class1.Alltrim(dtMasters(0)(strRupee(0)))
                                ElseIf strRupee(1) = "TD" Then
                                    tVal = dtTransDetails(j)(strRupee(0))
                                    nDetail = 1
                                ElseIf strRupee(1) = "ID" Then
                                    tVal = dtInvDetails(j)(strRupee(0))
                                    nDetail = 2
                                ElseIf strRupee(1) = "S" Then
                                    tVal = dtSubPurDet(j)(strRupee(0))
                                ElseIf strRupee(1) = "OS" Then
                                    tVal = dtSubOutwardDet(j)(strRupee(0))
                                ElseIf strRupee(1) = "IS" Then
                                    tVal = dtSubInwardDet(j)(strRupee(0))
                                ElseIf strRupee(1) = "JM" Then
                                    tVal = dtJourMst(0)(strRupee(0))
                                ElseIf strRupee(1) = "JD" Then
                                    tVal = dtJourDet(j)(strRupee(0))
                                ElseIf strRupee(1) = "RM" Then
                                    tVal = dtRecPayMst(0)(strRupee(0))
                                ElseIf strRupee(1) = "PD" Then
                                    tVal = dtProduction(0)(strRupee(0))
                                ElseIf strRupee(1) = "SP" Then
                                    tVal = dtSalePurchDetSumm(j)(strRupee(0))
                                ElseIf strRupee(1) = "RD" Then
                                    ' RD is read only for j above 0. At j = 0 the value is empty,
                                    ' whereas PADR below reads row 0 as well.
                                    If j > 0 Then
                                        tVal = dtRecPayDet(j)(strRupee(0))
                                    Else
                                        tVal = ""
                                    End If
                                    nDetail = 3
                                ElseIf strRupee(1) = "AC" Then
                                    tVal = dtAccount(0)(strRupee(0))
                                Else
                                    tVal = dtAddLess(j)(strRupee(0))
                                End If
                            End If
                            ' Wrap mode prints the next width-sized slice starting after the
                            ' nLines characters already printed. For example, with 25 characters
                            ' and width 10: call 1 prints positions 1 to 10, call 2 prints 11 to
                            ' 20, and call 3 prints 21 to 25 padded to 10.
                            If lBlank = True Then
                                ' lPrint is cleared once the offset has reached or passed the end
                                ' of the text, signalling nothing is left to print.
                                If tVal.Length <= nLines Then
                                    lPrint = False
                                End If
                                ' This branch is the last slice, taken when the rest of the text
                                ' fits within the width. lSubStr False tells the caller the field
                                ' is finished.
                                If nLines + Val(strRupee(2).Replace(")", "")) > IIf(tVal Is DBNull.Value, "", tVal).ToString.Length Then
                                    lSubStr = False
                                    ' IIf evaluates both branches, so the Padr and SubString calls
                                    ' run even when CENTER_PRINT is chosen. CENTER_PRINT is
                                    ' matched against the original expression, which is not
                                    ' upper-cased, so it must be written in capitals there.
                                    strVoc += IIf(strSelect.Contains("CENTER_PRINT"), MIVOTOR.Class1.Alltrim(IIf(tVal Is DBNull.Value, "", tVal)), Padr(MIVOTOR.Class1.SubString(IIf(tVal Is DBNull.Value, "", tVal), nLines + 1, tVal.Length), Val(strRupee(2).Replace(")", ""))))
                                    ' The reset is followed by the width being added below, so
                                    ' after the last slice nLines leaves the call equal to the
                                    ' width, not 0.
                                    nLines = 0
                                Else
                                    ' lSubStr True tells the caller more text remains after this
                                    ' slice, so another call is needed.
                                    lSubStr = True
                                    strVoc += IIf(strSelect.Contains("CENTER_PRINT"), MIVOTOR.Class1.Alltrim(IIf(tVal Is DBNull.Value, "", tVal)), MIVOTOR.Class1.SubString(IIf(tVal Is DBNull.Value, "", tVal), nLines + 1, nLines + Val(strRupee(2).Replace(")", ""))))
                                End If
                                nLines += Val(strRupee(2).Replace(")", ""))
                            Else
                                ' In normal mode the whole value goes to Padr at the width. nLines
                                ' is still advanced by the width, so across a line it totals the
                                ' widths of the SUBSTR columns printed.
                                strVoc += IIf(strSelect.Contains("CENTER_PRINT"), MIVOTOR.Class1.Alltrim(IIf(tVal Is DBNull.Value, "", tVal)), Padr(IIf(tVal Is DBNull.Value, "", tVal), Val(strRupee(2).Replace(")", ""))))
                                nLines += Val(strRupee(2).Replace(")", ""))
                            End If
                            nPadRSubStrLen = Val(strRupee(2).Replace(")", ""))
                            tVal1 = tVal
                        ElseIf strExtract(nRec).StartsWith("PADR") Then
                            ' PADR takes a field or quoted literal, a source code and a width,
                            ' with the same source codes as SUBSTR. The M values are trimmed, and
                            ' & "" makes every other value a string.
                            tVal3 = strParam(1).Split(",")
                            If tVal3(0).StartsWith("""") Then
                                tVal = tVal3(0).Substring(1, tVal3(0).Length - 2)
                            Else
                                If tVal3(1) = "M" Then
                                    tVal = MIVOTOR.Class1.Alltrim(dtMasters(0)(tVal3(0)))
                                ElseIf tVal3(1) = "TD" Then
                                    tVal = dtTransDetails(j)(tVal3(0)) & ""
                                    nDetail = 1
                                ElseIf tVal3(1) = "ID" Then
                                    tVal = dtInvDetails(j)(tVal3(0)) & ""
                                    nDetail = 2
                                ElseIf tVal3(1) = "S" Then
                                    tVal = dtSubPurDet(j)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "OS" Then
                                    tVal = dtSubOutwardDet(j)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "IS" Then
                                    tVal = dtSubInwardDet(j)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "JM" Then
                                    tVal = dtJourMst(0)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "JD" Then
                                    tVal = dtJourDet(j)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "RM" Then
                                    tVal = dtRecPayMst(0)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "PD" Then
                                    tVal = dtProduction(0)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "SP" Then
                                    tVal = dtSalePurchDetSumm(j)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "AC" Then
                                    tVal = dtAccount(0)(tVal3(0)) & ""
                                ElseIf tVal3(1) = "RD" Then
                                    ' Unlike SUBSTR and RUPEESTOWORD, RD here reads row j for
                                    ' every j from 0 up.
                                    If j >= 0 Then
                                        tVal = dtRecPayDet(j)(tVal3(0)) & ""
                                    Else
                                        tVal = ""
                                    End If
                                    nDetail = 3
                                Else
                                    tVal = dtAddLess(j)(tVal3(0)) & ""
                                End If
                            End If
                            ' A null field reads as empty (& "" turns DBNull into ""). Blank mode
                            ' prints spaces of the field width instead of the value, so the columns
                            ' do not shift.
                            strVoc += IIf(strSelect.Contains("CENTER_PRINT"), MIVOTOR.Class1.Alltrim(IIf(tVal Is DBNull.Value, "", IIf(lBlank = True, "", tVal))), Padr(IIf(tVal Is DBNull.Value, "", IIf(lBlank = True, "", tVal)), Val(tVal3(2).Replace(")", ""))))
                        Else
                            ' PADL uses the same sources, converting each value with ToString. Its
                            ' result is always right-aligned with Padl, since CENTER_PRINT is not
                            ' checked here.
                            tVal3 = strParam(1).Split(",")
                            If tVal3(0).StartsWith("""") Then
                                tVal = tVal3(0).Substring(1, tVal3(0).Length - 2)
                            Else
                                If tVal3(1) = "M" Then
                                    tVal = dtMasters(0)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "TD" Then
                                    tVal = dtTransDetails(j)(tVal3(0)).ToString
                                    nDetail = 1
                                ElseIf tVal3(1) = "ID" Then
                                    tVal = dtInvDetails(j)(tVal3(0)).ToString
                                    nDetail = 2
                                ElseIf tVal3(1) = "S" Then
                                    tVal = dtSubPurDet(j)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "OS" Then
                                    tVal = dtSubOutwardDet(j)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "IS" Then
                                    tVal = dtSubInwardDet(j)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "JM" Then
                                    tVal = dtJourMst(0)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "JD" Then
                                    tVal = dtJourDet(j)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "PD" Then
                                    tVal = dtProduction(0)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "RM" Then
                                    tVal = dtRecPayMst(0)(tVal3(0)).ToString
                                ElseIf tVal3(1) = "RD" Then
                                    tVal = dtRecPayDet(j)(tVal3(0)).ToString
                                    nDetail = 3
                                ElseIf tVal3(1) = "SP" Then
                                    tVal = CStr(dtSalePurchDetSumm(j)(tVal3(0)))
                                ElseIf tVal3(1) = "AC" Then
                                    tVal = dtAccount(0)(tVal3(0)).ToString
                                Else
                                    tVal = dtAddLess(j)(tVal3(0)).ToString
                                End If
                            End If

                            ' In blank mode an empty string is padded, giving spaces of the column
                            ' width.
                            strVoc += Padl(IIf(tVal Is DBNull.Value, "", IIf(lBlank = True, "", tVal)), Val(tVal3(2).Replace(")", "")))
                        End If
                    ElseIf strExtract(nRec).StartsWith("STR") Then
                        ' STR takes a value, a source code, a width and optional decimals. The
                        ' first argument is either a quoted literal, a column prefixed with "&" to
                        ' be summed, or a plain column.
                        strParam = strExtract(nRec).Split("(")
                        tVal3 = strParam(1).Split(",")

                        If tVal3(0).StartsWith("""") Then
                            tVal = tVal3(0).Substring(1, tVal3(0).Length - 2)
                        ElseIf tVal3(0).StartsWith("&") Then
                            If tVal3(1) = "M" Then
                                tVal = dtMasters.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                            ElseIf tVal3(1) = "TD" Then
                                ' TD and ID sum the whole table, regardless of j.
                                tVal = dtTransDetails.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "")
                                nDetail = 1
                            ElseIf tVal3(1) = "ID" Then
                                tVal = dtInvDetails.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "")
                                nDetail = 2
                            ElseIf tVal3(1) = "S" Then
                                ' S sums a block of rows whose TAKA ROWNO lies above j and at most
                                ' j plus the number in txtSubItemPrintVert. With that number at 5,
                                ' j = 0 covers rows 1 to 5 and j = 5 covers rows 6 to 10. An empty
                                ' block sums to DBNull and prints as empty.
                                If dtSubPurDet.Compute("sum([" & tVal3(0).Substring(1, tVal3(0).Length - 1) & "])", "[TAKA ROWNO] > " & MIVOTOR.Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & MIVOTOR.Class1.Str(j + txtSubItemPrintVert.Text, 14, 0)) Is DBNull.Value Then
                                    tVal = ""
                                Else
                                    tVal = dtSubPurDet.Compute("sum([" & tVal3(0).Substring(1, tVal3(0).Length - 1) & "])", "[TAKA ROWNO] > " & MIVOTOR.Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & MIVOTOR.Class1.Str(j + txtSubItemPrintVert.Text, 14, 0))
                                End If

                            ElseIf tVal3(1) = "OS" Then
                                ' OS and IS take the same block of j plus txtSubItemPrintVert rows
                                ' as S, but key on the TAKANO column.
                                If dtSubOutwardDet.Compute("sum([" & tVal3(0).Substring(1, tVal3(0).Length - 1) & "])", "[TAKANO] > " & MIVOTOR.Class1.Str(j, 14, 0) & " and [TAKANO] <= " & MIVOTOR.Class1.Str(j + txtSubItemPrintVert.Text, 14, 0)) Is DBNull.Value Then
                                    tVal = ""
                                Else
                                    tVal = dtSubOutwardDet.Compute("sum([" & tVal3(0).Substring(1, tVal3(0).Length - 1) & "])", "[TAKANO] > " & MIVOTOR.Class1.Str(j, 14, 0) & " and [TAKANO] <= " & MIVOTOR.Class1.Str(j + txtSubItemPrintVert.Text, 14, 0))
                                End If
                            ElseIf tVal3(1) = "IS" Then
                                If dtSubInwardDet.Compute("sum([" & tVal3(0).Substring(1, tVal3(0).Length - 1) & "])", "[TAKANO] > " & MIVOTOR.Class1.Str(j, 14, 0) & " and [TAKANO] <= " & MIVOTOR.Class1.Str(j + txtSubItemPrintVert.Text, 14, 0)) Is DBNull.Value Then
                                    tVal = ""
                                Else
                                    tVal = dtSubInwardDet.Compute("sum([" & tVal3(0).Substring(1, tVal3(0).Length - 1) & "])", "[TAKANO] > " & MIVOTOR.Class1.Str(j, 14, 0) & " and [TAKANO] <= " & MIVOTOR.Class1.Str(j + txtSubItemPrintVert.Text, 14, 0))
                                End If
                            ElseIf tVal3(1) = "JM" Then
                                tVal = dtJourMst.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                            ElseIf tVal3(1) = "JD" Then
                                tVal = dtJourDet.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                            ElseIf tVal3(1) = "PD" Then
                                tVal = dtProduction.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                            ElseIf tVal3(1) = "RM" Then
                                tVal = dtRecPayMst.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                            ElseIf tVal3(1) = "RD" Then
                                tVal = dtRecPayDet.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                                nDetail = 3
                            ElseIf tVal3(1) = "SP" Then
                                tVal = dtSalePurchDetSumm.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                            ElseIf tVal3(1) = "AC" Then
                                tVal = dtAccount.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "SrNo <= " & MIVOTOR.Class1.Str(j + 1, 14, 0))
                            Else
                                ' Every other code, including "A", sums dtAddLess, and only when
                                ' it has rows. On an empty table tVal is not set here, which the
                                ' "A" check further down pairs with.
                                If dtAddLess.Rows.Count > 0 Then
                                    tVal = dtAddLess.Compute("sum(" & tVal3(0).Substring(1, tVal3(0).Length - 1) & ")", "")
                                End If
                            End If
                        Else
                            ' The plain-column form lists "A" for dtAddLess explicitly. A code
                            ' matching none of these leaves tVal as it was before this piece.
                            If tVal3(1) = "M" Then
                                tVal = dtMasters(0)(tVal3(0))
                            ElseIf tVal3(1) = "TD" Then
                                tVal = dtTransDetails(j)(tVal3(0))
                                nDetail = 1
                            ElseIf tVal3(1) = "ID" Then
                                tVal = dtInvDetails(j)(tVal3(0))
                                nDetail = 2
                            ElseIf tVal3(1) = "S" Then
                                tVal = dtSubPurDet(j)(tVal3(0))
                            ElseIf tVal3(1) = "OS" Then
                                tVal = dtSubOutwardDet(j)(tVal3(0))
                            ElseIf tVal3(1) = "IS" Then
                                tVal = dtSubInwardDet(j)(tVal3(0))
                            ElseIf tVal3(1) = "A" Then
                                tVal = dtAddLess(j)(tVal3(0))
                            ElseIf tVal3(1) = "JM" Then
                                tVal = dtJourMst(0)(tVal3(0))
                            ElseIf tVal3(1) = "JD" Then
                                tVal = dtJourDet(j)(tVal3(0))
                            ElseIf tVal3(1) = "PD" Then
                                tVal = dtProduction(0)(tVal3(0))
                            ElseIf tVal3(1) = "SP" Then
                                tVal = dtSalePurchDetSumm(j)(tVal3(0))
                            ElseIf tVal3(1) = "AC" Then
                                tVal = dtAccount(0)(tVal3(0))
                            ElseIf tVal3(1) = "RM" Then
                                tVal = dtRecPayMst(0)(tVal3(0))
                            ElseIf tVal3(1) = "RD" Then
                                tVal = dtRecPayDet(j)(tVal3(0))
                                nDetail = 3
                            End If
                        End If
                        ' Three arguments mean no decimals, so STR(AMT,TD,10) formats the value in
                        ' width 10 with 0 decimals. The width carries the ")" and has it stripped.
                        If tVal3.Length = 3 Then
                            strVoc += IIf(lBlank = True, Padr("", Val(tVal3(2).Replace(")", ""))), MIVOTOR.Class1.Str(Val(IIf(tVal Is DBNull.Value, 0, tVal)), Val(tVal3(2).Replace(")", "")), 0))
                        Else
                            ' With four arguments, STR(AMT,TD,12,2) gives width 12 and 2 decimals.
                            ' For source "A" with an empty dtAddLess, blank width is printed
                            ' instead of a number.
                            If tVal3(1) = "A" AndAlso dtAddLess.Rows.Count = 0 Then
                                strVoc += Padr("", Val(tVal3(2)))
                            Else
                                strVoc += IIf(lBlank = True, Padr("", Val(tVal3(2))), MIVOTOR.Class1.Str(Val(IIf(tVal Is DBNull.Value, 0, tVal)), Val(tVal3(2)), Val(tVal3(3).Replace(")", ""))))
                            End If
                        End If
                    ElseIf strExtract(nRec).StartsWith("PRN_BOLD_START") Then
                        ' The keywords below take no argument and each appends fixed printer
                        ' control characters, most of them starting with ESC (Chr(27)).
                        strVoc += Chr(27) & "E"
                    ElseIf strExtract(nRec).StartsWith("PRN_BOLD_END") Then
                        strVoc += Chr(27) & "F"
                    ElseIf strExtract(nRec).StartsWith("PRN_CONDENSE") Then
                        strVoc += Chr(27) & Chr(15)
                    ElseIf strExtract(nRec).StartsWith("PRN_NORMAL_C") Then
                        strVoc += Chr(18)
                    ElseIf strExtract(nRec).StartsWith("PRN_DBL_HT") Then
                        strVoc += Chr(14) & Chr(27) & "w" & "1"
                    ElseIf strExtract(nRec).StartsWith("PRN_NORMAL_DBL") Then
                        strVoc += Chr(20) & Chr(27) & "w" & "0"
                    ElseIf strExtract(nRec).StartsWith("PRN_ELITE") Then
                        strVoc += Chr(27) & "M"
                    ElseIf strExtract(nRec).StartsWith("PRN_NORMAL_EL") Then
                        ' PRN_NORMAL_EL has to stay tested ahead of PRN_NORMAL_E. A piece starting
                        ' with PRN_NORMAL_EL also starts with PRN_NORMAL_E and would otherwise get
                        ' the single character below.
                        strVoc += Chr(27) & "P"
                    ElseIf strExtract(nRec).StartsWith("PRN_NORMAL_E") Then
                        strVoc += Chr(20)
                    ElseIf strExtract(nRec).StartsWith("PRN_ENLARGE") Then
                        strVoc += Chr(27) & Chr(14)
                    ElseIf strExtract(nRec).StartsWith("BACKSPACE") Then
                        ' The backspace character moves the print position back one place, so the
                        ' next character prints over the previous one.
                        strVoc += Chr(8)
                    ElseIf strExtract(nRec).StartsWith("RUPEESTOWORD") Then
                        ' RUPEESTOWORD takes a field or quoted literal, a source code and optional
                        ' slice bounds. It uses the same source codes as SUBSTR, but values are
                        ' not trimmed.
                        strParam = strExtract(nRec).Split("(")
                        strRupee = strParam(1).Split(",")
                        If strRupee(0).StartsWith("""") Then
                            tVal = strRupee(0).Substring(1, strRupee(0).Length - 2)
                        Else
                            If strRupee(1) = "M" Then
                                tVal = dtMasters(0)(strRupee(0))
                            ElseIf strRupee(1) = "TD" Then
                                tVal = dtTransDetails(j)(strRupee(0))
                                nDetail = 1
                            ElseIf strRupee(1) = "ID" Then
                                tVal = dtInvDetails(j)(strRupee(0))
                                nDetail = 2
                            ElseIf strRupee(1) = "S" Then
                                tVal = dtSubPurDet(j)(strRupee(0))
                            ElseIf strRupee(1) = "OS" Then
                                tVal = dtSubOutwardDet(j)(strRupee(0))
                            ElseIf strRupee(1) = "IS" Then
                                tVal = dtSubInwardDet(j)(strRupee(0))
                            ElseIf strRupee(1) = "JM" Then
                                tVal = dtJourMst(0)(strRupee(0))
                            ElseIf strRupee(1) = "JD" Then
                                tVal = dtJourDet(j)(strRupee(0))
                            ElseIf strRupee(1) = "PD" Then
                                tVal = dtProduction(0)(strRupee(0))
                            ElseIf strRupee(1) = "AC" Then
                                tVal = dtAccount(0)(strRupee(0))
                            ElseIf strRupee(1) = "RM" Then
                                tVal = dtRecPayMst(0)(strRupee(0))
                            ElseIf strRupee(1) = "SP" Then
                                tVal = dtSalePurchDetSumm(j)(strRupee(0))
                            ElseIf strRupee(1) = "RD" Then
                                ' As in SUBSTR, RD is read only for j above 0.
                                If j > 0 Then
                                    tVal = dtRecPayDet(j)(strRupee(0))
                                Else
                                    tVal = ""
                                End If
                                nDetail = 3
                            Else
                                tVal = dtAddLess(j)(strRupee(0))
                            End If
                        End If
                        ' With six or more arguments, arguments 4 and 5 choose a slice of the
                        ' amount in words, so a long phrase can be split across lines. For
                        ' example, with 50 characters of words, start 40 and end 80 prints
                        ' characters 40 to 50 and then Space(30).
                        If strRupee.Length > 5 Then
                            ' The words are built up to three times in this branch: once for the
                            ' length and again for the slice. Val reads only leading digits, so an
                            ' end argument such as "80)" still gives 80.
                            Dim strRupeeVal As Integer = RupeesToWord(Val(tVal), "", "").ToString.Length
                            ' If the start lies beyond the words, only spaces fill the slice
                            ' width, end minus start.
                            If Val(strRupee(4)) > strRupeeVal Then
                                strVoc += Space(Val(strRupee(5)) - Val(strRupee(4)))
                            Else
                                If Val(strRupee(5)) > strRupeeVal Then
                                    strVoc += MIVOTOR.Class1.SubString(RupeesToWord(Val(tVal), "", "").ToString, Val(strRupee(4)), strRupeeVal) + Space(Val(strRupee(5)) - strRupeeVal)
                                Else
                                    strVoc += MIVOTOR.Class1.SubString(RupeesToWord(Val(tVal), "", "").ToString, Val(strRupee(4)), Val(strRupee(5)))
                                End If
                            End If
                        Else
                            ' With five or fewer arguments the full amount in words is appended,
                            ' unsliced.
                            strVoc += RupeesToWord(Val(tVal), "", "").ToString
                        End If
                    End If
                End If
            Next
            ' The final wrap offset is copied to nLin only when every piece succeeded. After an
            ' exception nLin keeps its earlier value.
            nLin = nLines
        Catch ex As Exception
            ' The message carries the whole expression and frmFunct. Execution then continues to
            ' the Return, so any pieces built before the failure are still returned.
            Exceptions(ex.Message, "Converts" + vbCrLf + strSelect + " From " + frmFunct)
        End Try
        Return strVoc
    End Function


End Class
