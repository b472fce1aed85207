' Expands one print-template expression into a line of text for window-based printing. The
' expression is split on "+" into tokens. Each token is either a quoted literal or a call such as
' SPACE, PADR, PADL, REPLICATE, SUBSTR, STR, RUPEESTOWORD, LINE or a PRN_ marker, and each call's
' text is appended to the result. Arguments name a column and a source code that selects one of
' the form's data tables, read at row 0 or at the detail row j. Besides the returned text, it sets
' the shared form fields nDetail, lPrint, lSubStr and nLin, and it draws lines and moves the line
' counter on the SLPrint object it is given. To wrap a long field with SUBSTR, callers pass lBlank
' and the same nLines variable on successive calls, so each call prints the next slice.
Imports MIVOTOR
Imports RaldaDor
Imports System.Runtime.InteropServices
Partial Public Class PrintSamples
    Inherits ParamDlg

#Region "Function Based"
    ''' <summary>
    ''' j is the detail row for row-indexed sources and the base of the STR sum ranges. frmFunct
    ''' only labels error reports. lBlank is read but never written here, while nLines is read,
    ''' advanced by SUBSTR and copied to nLin at the end.
    ''' </summary>
    Private Function WindowBasedfunct(strSelect As String, j As Integer, frmFunct As String, oPrint As SLPrint,
                                      Optional ByRef lBlank As Boolean = False,
                                      Optional ByRef nLines As Integer = 0) As String
        ' The function-name variable accumulates the output, so if a later token throws, the text
        ' built from earlier tokens is still returned after the error is reported.
        WindowBasedfunct = ""
        Dim sName() As String, sNames() As String, sPrint() As String
        Dim sfld As String = ""
        Dim nLen As Integer = 0

        Dim sPadStr As String = ""
        Try
            ' Tokens are separated by "+", so a "+" inside a quoted literal or an argument splits
            ' it into separate tokens.
            sName = strSelect.Split("+")
            For i As Integer = 0 To sName.Length - 1
                sName(i) = sName(i).Trim
                If sName(i).Length > 0 Then
                    ' A token that starts with a double quote is a literal, and the characters
                    ' between its first and last are appended. This happens before the uppercasing
                    ' below, so standalone literals keep their case, while literals inside
                    ' function arguments are parsed after uppercasing and come out in capitals.
                    If sName(i).Substring(0, 1) = Chr(34) Then
                        WindowBasedfunct &= sName(i).Substring(1, sName(i).Length - 2)
                    End If
                    ' Uppercasing makes function names and source codes case-insensitive in
                    ' templates. Column names reach DataRow lookups uppercased as well, which
                    ' works because DataTable column lookup by name ignores case.
                    sName(i) = sName(i).Trim.ToUpper
                    If sName(i).StartsWith("SPACE") Then
                        sNames = sName(i).Split("(")
                        ' SPACE(n): Val reads the leading number of "5)" as 5, giving five spaces,
                        ' and a non-numeric count gives none.
                        WindowBasedfunct &= Space(Val(sNames(1).Replace(")", "")))
                    ElseIf sName(i).StartsWith("PADR") OrElse sName(i).StartsWith("PADL") OrElse
                                                    sName(i).StartsWith("REPLICATE") OrElse sName(i).StartsWith("SUBSTR") Then
                        ' Splitting on "(" leaves the argument list in sNames(1) with the closing
                        ' ")" still attached to its last argument, which is why counts below
                        ' remove ")" before Val.
                        sNames = sName(i).Split("(")

                        If sName(i).StartsWith("REPLICATE") Then
                            ' REPLICATE("x",n): sPrint(0) is the quoted pattern and sPrint(1) the
                            ' count.
                            sPrint = sNames(1).Split(",")
                            ' With lBlank set, a single space is passed in place of the pattern
                            ' with the same count, so the field keeps its width without showing
                            ' the pattern.
                            If lBlank Then
                                WindowBasedfunct &= Class1.replicate(" ", Val(sPrint(1).Replace(")", "")))
                            Else
                                ' The first and last characters of the pattern argument are
                                ' dropped as its quotes, so the pattern must be quoted.
                                WindowBasedfunct &= Class1.replicate(sPrint(0).Substring(1, sPrint(0).Length - 2), Val(sPrint(1).Replace(")", "")))
                            End If
                        ElseIf sName(i).StartsWith("SUBSTR") Then
                            ' SUBSTR(field,source,width). Argument parts are compared exactly, so
                            ' a space after a comma leaves the source code unmatched and the
                            ' lookup falls through to dtAddLess.
                            sPrint = sNames(1).Split(",")
                            If sPrint(0).StartsWith("""") Then
                                sfld = sPrint(0).Substring(1, sPrint(0).Length - 2)
                            Else
                                ' Source codes M, JM, PD, AC and RM read row 0. TD, ID, S, OS, IS,
                                ' JD, SP, RD and any unlisted code read row j, the unlisted ones
                                ' from dtAddLess. TD, ID and RD also set the shared nDetail to 1,
                                ' 2 and 3.
                                If sPrint(1) = "M" Then
                                    ' Only the masters value is trimmed with Class1.Alltrim here;
                                    ' other sources keep their spacing.
                                    sfld = Class1.Alltrim(dtMasters(0).Item(sPrint(0)))
                                ElseIf sPrint(1) = "TD" Then
                                    sfld = dtTransDetails(j).Item(sPrint(0))
                                    nDetail = 1
                                ElseIf sPrint(1) = "ID" Then
                                    sfld = dtInvDetails(j)(sPrint(0))
                                    nDetail = 2
                                ElseIf sPrint(1) = "S" Then
                                    sfld = dtSubPurDet(j)(sPrint(0))
                                ElseIf sPrint(1) = "OS" Then
                                    sfld = dtSubOutwardDet(j)(sPrint(0))
                                ElseIf sPrint(1) = "IS" Then
                                    sfld = dtSubInwardDet(j)(sPrint(0))
                                ElseIf sPrint(1) = "JM" Then
                                    sfld = dtJourMst(0).Item(sPrint(0))
                                ElseIf sPrint(1) = "JD" Then
                                    sfld = dtJourDet(j)(sPrint(0))
                                ElseIf sPrint(1) = "PD" Then
                                    sfld = dtProduction(0)(sPrint(0))
                                ElseIf sPrint(1) = "AC" Then
                                    sfld = dtAccount(0)(sPrint(0))
                                ElseIf sPrint(1) = "RM" Then
                                    sfld = dtRecPayMst(0)(sPrint(0))
                                ElseIf sPrint(1) = "SP" Then
                                    sfld = dtSalePurchDetSumm(j)(sPrint(0))
                                ElseIf sPrint(1) = "RD" Then
                                    sfld = dtRecPayDet(j)(sPrint(0))
                                    nDetail = 3
                                Else
                                    sfld = dtAddLess(j)(sPrint(0))
                                End If
                            End If
                            ' In lBlank mode SUBSTR prints the field in slices of width
                            ' characters, with nLines counting the characters already printed by
                            ' earlier calls. lPrint is cleared once nothing remains beyond nLines.
                            If lBlank Then
                                If sfld.Length <= nLines Then
                                    lPrint = False
                                End If
                                ' Example with a 25-character field and width 10: nLines 0 takes
                                ' positions 1 to 10 and leaves 10; nLines 10 takes 11 to 20 and
                                ' leaves 20; nLines 20 takes this branch, passes 21 to 25 to Padr
                                ' with width 10, clears lSubStr and resets nLines, which the
                                ' addition below then raises to 10.
                                If nLines + Val(sPrint(2).Replace(")", "")) > IIf(sfld Is System.DBNull.Value, "", sfld).ToString.Length Then
                                    lSubStr = False
                                    ' When CENTER_PRINT appears anywhere in the whole expression,
                                    ' the entire trimmed field is appended instead of a slice, in
                                    ' both branches.
                                    WindowBasedfunct += IIf(strSelect.Contains("CENTER_PRINT"), Class1.Alltrim(IIf(sfld Is System.DBNull.Value, "", sfld)),
                                                            Padr(Class1.SubString(IIf(sfld Is System.DBNull.Value, "", sfld), nLines + 1, sfld.Length), Val(sPrint(2).Replace(")", ""))))
                                    nLines = 0
                                Else
                                    ' lSubStr set to True tells the caller that more of the field
                                    ' remains for a later call.
                                    lSubStr = True
                                    WindowBasedfunct += IIf(strSelect.Contains("CENTER_PRINT"), Class1.Alltrim(IIf(sfld Is System.DBNull.Value, "", sfld)),
                                                            Class1.SubString(IIf(sfld Is System.DBNull.Value, "", sfld), nLines + 1, nLines + Val(sPrint(2).Replace(")", ""))))
                                End If
                                ' nLines advances by the width on both branches, so after the last
                                ' slice it holds the width rather than 0.
                                nLines = nLines + Val(sPrint(2).Replace(")", ""))
                            Else
                                ' Without lBlank the field is printed once at the given width, and
                                ' nLines still advances by that width.
                                WindowBasedfunct += IIf(strSelect.Contains("CENTER_PRINT"), Class1.Alltrim(IIf(sfld Is System.DBNull.Value, "", sfld)),
                                                        Padr(IIf(sfld Is System.DBNull.Value, "", sfld), Val(sPrint(2).Replace(")", ""))))
                                nLines = nLines + Val(sPrint(2).Replace(")", ""))
                            End If
                            nLen = Val(sPrint(2).Replace(")", ""))
                            sPadStr = sfld
                        ElseIf sName(i).StartsWith("PADR") Then
                            ' PADR(field,source,width) uses the same source codes as SUBSTR, and &
                            ' "" turns each value into a string.
                            sPrint = sNames(1).Split(",")
                            If sPrint(0).StartsWith("""") Then
                                sfld = sPrint(0).Substring(1, sPrint(0).Length - 2)
                            Else
                                If sPrint(1) = "M" Then
                                    sfld = dtMasters(0).Item(sPrint(0)) & ""
                                ElseIf sPrint(1) = "TD" Then
                                    sfld = dtTransDetails(j).Item(sPrint(0)) & ""
                                    nDetail = 1
                                ElseIf sPrint(1) = "ID" Then
                                    sfld = dtInvDetails(j)(sPrint(0)) & ""
                                    nDetail = 2
                                ElseIf sPrint(1) = "S" Then
                                    sfld = dtSubPurDet(j)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "OS" Then
                                    sfld = dtSubOutwardDet(j)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "IS" Then
                                    sfld = dtSubInwardDet(j)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "JM" Then
                                    sfld = dtJourMst(0).Item(sPrint(0)) & ""
                                ElseIf sPrint(1) = "JD" Then
                                    sfld = dtJourDet(j)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "SP" Then
                                    sfld = dtSalePurchDetSumm(j)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "PD" Then
                                    sfld = dtProduction(0)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "AC" Then
                                    sfld = dtAccount(0)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "RM" Then
                                    sfld = dtRecPayMst(0)(sPrint(0)) & ""
                                ElseIf sPrint(1) = "RD" Then
                                    sfld = dtRecPayDet(j)(sPrint(0)) & ""
                                    nDetail = 3
                                Else
                                    sfld = dtAddLess(j)(sPrint(0)) & ""
                                End If
                            End If
                            ' DBNull prints as empty (& "" turns it into ""), and blank mode drops
                            ' the value, so only padding of the given width is added.
                            WindowBasedfunct &= Padr(IIf(sfld is Global.System.DBNull.Value, "", IIf(lBlank, "", sfld)), Val(sPrint(2).Replace(")", "")))
                        Else
                            ' PADL(field,source,width) looks the value up the same way as PADR but
                            ' passes it to Padl.
                            sPrint = sNames(1).Split(",")
                            If sPrint(0).StartsWith("""") Then
                                sfld = sPrint(0).Substring(1, sPrint(0).Length - 2)
                            Else
                                If sPrint(1) = "M" Then
                                    ' The PADL branch converts every value with ToString. Here
                                    ' invoice details are selected by D or ID.
                                    sfld = dtMasters(0).Item(sPrint(0)).ToString
                                ElseIf sPrint(1) = "TD" Then
                                    sfld = dtTransDetails(j).Item(sPrint(0)).ToString
                                    nDetail = 1
                                ElseIf sPrint(1) = "D" OrElse sPrint(1) = "ID" Then
                                    sfld = dtInvDetails(j)(sPrint(0)).ToString
                                    nDetail = 2
                                ElseIf sPrint(1) = "S" Then
                                    sfld = dtSubPurDet(j)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "OS" Then
                                    sfld = dtSubOutwardDet(j)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "IS" Then
                                    sfld = dtSubInwardDet(j)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "SP" Then
                                    sfld = dtSalePurchDetSumm(j)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "JM" Then
                                    sfld = dtJourMst(0).Item(sPrint(0)).ToString
                                ElseIf sPrint(1) = "JD" Then
                                    sfld = dtJourDet(j)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "PD" Then
                                    sfld = dtProduction(0)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "AC" Then
                                    sfld = dtAccount(0)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "RM" Then
                                    sfld = dtRecPayMst(0)(sPrint(0)).ToString
                                ElseIf sPrint(1) = "RD" Then
                                    sfld = dtRecPayDet(j)(sPrint(0)).ToString
                                    nDetail = 3
                                Else
                                    sfld = dtAddLess(j)(sPrint(0)).ToString
                                End If
                            End If
                            ' As in PADR, lBlank replaces the value with an empty string, leaving
                            ' only the width.
                            WindowBasedfunct &= Padl(IIf(sfld Is Global.System.DBNull.Value, "", IIf(lBlank, "", sfld)), Val(sPrint(2).Replace(")", "")))
                        End If
                    ElseIf sName(i).StartsWith("STR") Then
                        ' STR(field,source,width[,decimals]) prints a number. A field name
                        ' prefixed with "&" asks for a column sum instead of one row's value.
                        sPrint = sName(i).Split("(")
                        sNames = sPrint(1).Split(",")
                        If sNames(0).StartsWith("""") Then
                            sfld = sNames(0).Substring(1, sNames(0).Length - 2)
                        Else
                            ' "&COL" sums the column with DataTable.Compute, using the name after
                            ' the "&".
                            If sNames(0).StartsWith("&") Then
                                If sNames(1) = "M" Then
                                    ' M and the JM, JD, PD, AC, RM and RD codes sum rows whose
                                    ' SrNo is at most j+1, a running total to the current row; for
                                    ' j 2 the filter is SrNo <= 3. TD and ID sum the whole table.
                                    sfld = dtMasters.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "SrNo <= " & Class1.Str(j + 1, 14, 0))
                                ElseIf sNames(1) = "TD" Then
                                    sfld = dtTransDetails.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "")
                                    nDetail = 1
                                ElseIf sNames(1) = "ID" Then
                                    sfld = dtInvDetails.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "")
                                    nDetail = 2
                                ElseIf sNames(1) = "S" Then
                                    ' S, IS and SP sum rows whose [TAKA ROWNO] is above j and at
                                    ' most j plus the number in txtSubItemPrintVert, the text
                                    ' being added numerically. For j 4 and a text of 5, that is
                                    ' rows 5 to 9. The brackets are needed because the column
                                    ' names hold spaces. Compute gives DBNull when no row matches,
                                    ' which becomes an empty field.
                                    If dtSubPurDet.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKA ROWNO] > " & Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0)) Is DBNull.Value Then
                                        sfld = ""
                                    Else
                                        sfld = dtSubPurDet.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKA ROWNO] > " & Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0))
                                    End If
                                ElseIf sNames(1) = "OS" Then
                                    ' OS applies the same row window to its [TAKANO] column.
                                    If dtSubOutwardDet.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKANO] > " & Class1.Str(j, 14, 0) & " and [TAKANO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0)) Is DBNull.Value Then
                                        sfld = ""
                                    Else
                                        sfld = dtSubOutwardDet.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKANO] > " & Class1.Str(j, 14, 0) & " and [TAKANO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0))
                                    End If
                                ElseIf sNames(1) = "IS" Then
                                    If dtSubInwardDet.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKA ROWNO] > " & Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0)) Is DBNull.Value Then
                                        sfld = ""
                                    Else
                                        sfld = dtSubInwardDet.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKA ROWNO] > " & Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0))
                                    End If
                                ElseIf sNames(1) = "SP" Then
                                    If dtSalePurchDetSumm.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKA ROWNO] > " & Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0)) Is DBNull.Value Then
                                        sfld = ""
                                    Else
                                        sfld = dtSalePurchDetSumm.Compute("sum([" & sNames(0).Substring(1, sNames(0).Length - 1) & "])", "[TAKA ROWNO] > " & Class1.Str(j, 14, 0) & " and [TAKA ROWNO] <= " & Class1.Str(j + txtSubItemPrintVert.Text, 14, 0))
                                    End If
                                ElseIf sNames(1) = "JM" Then
                                    sfld = dtJourMst.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "SrNo <= " & Class1.Str(j + 1, 14, 0))
                                ElseIf sNames(1) = "JD" Then
                                    sfld = dtJourDet.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "SrNo <= " & Class1.Str(j + 1, 14, 0))
                                ElseIf sNames(1) = "PD" Then
                                    sfld = dtProduction.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "SrNo <= " & Class1.Str(j + 1, 14, 0))
                                ElseIf sNames(1) = "AC" Then
                                    sfld = dtAccount.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "SrNo <= " & Class1.Str(j + 1, 14, 0))
                                ElseIf sNames(1) = "RM" Then
                                    sfld = dtRecPayMst.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "SrNo <= " & Class1.Str(j + 1, 14, 0))
                                ElseIf sNames(1) = "RD" Then
                                    sfld = dtRecPayDet.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "SrNo <= " & Class1.Str(j + 1, 14, 0))
                                    nDetail = 3
                                Else
                                    ' dtAddLess is summed over all its rows, and only when it has
                                    ' rows.
                                    If dtAddLess.Rows.Count > 0 Then
                                        sfld = dtAddLess.Compute("sum(" & sNames(0).Substring(1, sNames(0).Length - 1) & ")", "")
                                    End If
                                End If
                            Else
                                ' Without "&" the value is read from a single row, with the same
                                ' source codes as the other functions.
                                If sNames(1) = "M" Then
                                    sfld = dtMasters(0).Item(sNames(0))
                                ElseIf sNames(1) = "TD" Then
                                    sfld = dtTransDetails(j).Item(sNames(0))
                                    nDetail = 1
                                ElseIf sNames(1) = "ID" Then
                                    sfld = dtInvDetails(j)(sNames(0))
                                    nDetail = 2
                                ElseIf sNames(1) = "S" Then
                                    sfld = dtSubPurDet(j)(sNames(0))
                                ElseIf sNames(1) = "OS" Then
                                    sfld = dtSubOutwardDet(j)(sNames(0))
                                ElseIf sNames(1) = "IS" Then
                                    sfld = dtSubInwardDet(j)(sNames(0))
                                ElseIf sNames(1) = "SP" Then
                                    sfld = dtSalePurchDetSumm(j)(sNames(0))
                                ElseIf sNames(1) = "JM" Then
                                    sfld = dtJourMst(0).Item(sNames(0)).ToString
                                ElseIf sNames(1) = "JD" Then
                                    sfld = dtJourDet(j)(sNames(0)).ToString
                                ElseIf sNames(1) = "PD" Then
                                    sfld = dtProduction(0)(sNames(0)).ToString
                                ElseIf sNames(1) = "AC" Then
                                    sfld = dtAccount(0)(sNames(0)).ToString
                                ElseIf sNames(1) = "RM" Then
                                    sfld = dtRecPayMst(0)(sNames(0)).ToString
                                ElseIf sNames(1) = "RD" Then
                                    sfld = dtRecPayDet(j)(sNames(0)).ToString
                                    nDetail = 3
                                Else
                                    sfld = dtAddLess(j)(sNames(0))
                                End If
                            End If
                        End If
                        ' Three arguments mean STR(field,source,width) with 0 decimals. Val turns
                        ' the value into a number, so an empty or non-numeric field prints as 0.
                        ' Val also reads "10)" as 10, which is why some widths skip the ")"
                        ' removal.
                        If sNames.Length = 3 Then
                            ' For source A with an empty dtAddLess, only blanks of the given width
                            ' are added, so the column stays empty instead of showing a number.
                            If sNames(1) = "A" AndAlso dtAddLess.Rows.Count = 0 Then
                                WindowBasedfunct &= Padr("", Val(sNames(2)))
                            Else
                                ' lBlank likewise gives only blanks of the width in place of the
                                ' number.
                                WindowBasedfunct += IIf(lBlank, Padr("", Val(sNames(2))),
                                                        Class1.Str(Val(IIf(sfld Is System.DBNull.Value, 0,
                                                                    IIf(lBlank, "", sfld))), Val(sNames(2).Replace(")", "")), 0))
                            End If
                        Else
                            If sNames(1) = "A" AndAlso dtAddLess.Rows.Count = 0 Then
                                WindowBasedfunct &= Padr("", Val(sNames(2)))
                            Else
                                ' In the four-argument form, such as STR(AMT,ID,12,2), width 12
                                ' and 2 decimals are passed to Class1.Str, and the ")" is removed
                                ' from the decimals.
                                WindowBasedfunct += IIf(lBlank, Padr("", Val(sNames(2))),
                                                        Class1.Str(Val(IIf(sfld Is System.DBNull.Value, 0,
                                                                    IIf(lBlank, "", sfld))), Val(sNames(2)), Val(sNames(3).Replace(")", ""))))
                            End If
                        End If
                    ElseIf sName(i).StartsWith("LINE") Then
                        ' LINE(a,b,c,d): cutting five characters from the front and one from the
                        ' end leaves the four comma-separated arguments, which are passed as text
                        ' to oPrint.LineDraw. This token adds nothing to the returned string.
                        sName(i) = sName(i).Substring(5, sName(i).Length - 6)
                        sPrint = sName(i).Split(",")
                        oPrint.LineDraw(sPrint(0), sPrint(1), sPrint(2), sPrint(3))
                    ElseIf sName(i).StartsWith("PRN_BOLD_START") Then
                        ' PRN_ tokens add markers enclosed in "¢" to the returned text; no printer
                        ' command is sent from here.
                        WindowBasedfunct &= "¢PRN_BOLD_START¢"
                    ElseIf sName(i).StartsWith("PRN_BOLD_END") Then
                        WindowBasedfunct &= "¢PRN_BOLD_END¢"
                    ElseIf sName(i).StartsWith("PRN_CONDENSE") Then
                        WindowBasedfunct &= "¢PRN_CONDENSE¢"
                    ElseIf sName(i).StartsWith("PRN_NORMAL_C") Then
                        WindowBasedfunct &= "¢PRN_NORMAL_C¢"
                    ElseIf sName(i).StartsWith("PRN_DBL_HT") Then
                        WindowBasedfunct &= "¢PRN_DBL_HT¢"
                    ElseIf sName(i).StartsWith("PRN_NORMAL_DBL") Then
                        WindowBasedfunct &= "¢PRN_NORMAL_DBL¢"
                    ElseIf sName(i).StartsWith("PRN_ELITE") Then
                        WindowBasedfunct &= "¢PRN_ELITE¢"
                    ElseIf sName(i).StartsWith("PRN_NORMAL_E") AndAlso Not sName(i).StartsWith("PRN_NORMAL_EL") Then
                        WindowBasedfunct &= "¢PRN_NORMAL_E¢"
                    ElseIf sName(i).StartsWith("PRN_ENLARGE") Then
                        WindowBasedfunct &= "¢PRN_ENLARGE¢"
                    ElseIf sName(i).StartsWith("PRN_NORMAL_EL") Then
                        WindowBasedfunct &= "¢PRN_NORMAL_EL¢"
                    ElseIf sName(i).StartsWith("BACKSPACE") Then
                        ' BACKSPACE adds no text and only decrements the printer object's nLine
                        ' counter.
                        oPrint.nLine -= 1
                    ElseIf sName(i).StartsWith("RUPEESTOWORD") Then
                        ' RUPEESTOWORD(field,source,...) converts Val of the field with
                        ' Class1.RupeesToWord, so a non-numeric field is converted as 0.
                        sPrint = sName(i).Split("(")
                        sNames = sPrint(1).Split(",")
                        If sNames(0).StartsWith("""") Then
                            sfld = sNames(0).Substring(1, sNames(0).Length - 2)
                        Else
                            ' Here any code whose first letter is M reads dtMasters, while the
                            ' other functions need exactly "M".
                            If sNames(1).Substring(0, 1) = "M" Then
                                sfld = dtMasters(0).Item(sNames(0))
                            ElseIf sNames(1) = "TD" Then
                                sfld = dtTransDetails(j).Item(sNames(0))
                                nDetail = 1
                            ElseIf sNames(1) = "ID" Then
                                sfld = dtInvDetails(j)(sNames(0))
                                nDetail = 2
                            ElseIf sNames(1) = "S" Then
                                sfld = dtSubPurDet(j)(sNames(0))
                            ElseIf sNames(1) = "OS" Then
                                sfld = dtSubOutwardDet(j)(sNames(0))
                            ElseIf sNames(1) = "IS" Then
                                sfld = dtSubInwardDet(j)(sNames(0))
                            ElseIf sNames(1) = "SP" Then
                                sfld = dtSalePurchDetSumm(j)(sNames(0))
                            ElseIf sNames(1) = "JM" Then
                                sfld = dtJourMst(0).Item(sNames(0)).ToString
                            ElseIf sNames(1) = "JD" Then
                                sfld = dtJourDet(j)(sNames(0)).ToString
                            ElseIf sNames(1) = "PD" Then
                                sfld = dtProduction(0)(sNames(0)).ToString
                            ElseIf sNames(1) = "AC" Then
                                sfld = dtAccount(0)(sNames(0)).ToString
                            ElseIf sNames(1) = "RM" Then
                                sfld = dtRecPayMst(0)(sNames(0)).ToString
                            ElseIf sNames(1) = "RD" Then
                                sfld = dtRecPayDet(j)(sNames(0)).ToString
                                nDetail = 3
                            Else
                                sfld = dtAddLess(j)(sNames(0))
                            End If
                        End If
                        ' With six or more arguments, the fifth is a start position and the
                        ' sixth an end position into the amount in words. If the start lies past the
                        ' end of the words, only spaces of the start's count are printed. If the
                        ' end position runs past the end, the text is filled out with spaces to it.
                        If sNames.Length > 5 Then
                            ' Example with a 30-character word text: start 5 and end 40 give the
                            ' slice from 5 to 30 followed by 10 spaces, and start 35 gives 35
                            ' spaces.
                            Dim nLenRup As Integer = Class1.RupeesToWord(Val(sfld), "", "").ToString.Length
                            If Val(sNames(4)) > nLenRup Then
                                WindowBasedfunct &= Space(Val(sNames(4)))
                            Else
                                If Val(sNames(5)) > nLenRup Then
                                    WindowBasedfunct &= Class1.SubString(Class1.RupeesToWord(Val(sfld), "", "").ToString, Val(sNames(4)), nLenRup) & Space(Val(sNames(5)) - nLenRup)
                                Else
                                    WindowBasedfunct &= Class1.SubString(Class1.RupeesToWord(Val(sfld), "", "").ToString, Val(sNames(4)), Val(sNames(5)))
                                End If
                            End If
                        Else
                            ' With five or fewer arguments, the whole word text is appended.
                            WindowBasedfunct &= Class1.RupeesToWord(Val(sfld), "", "").ToString
                        End If
                    End If
                End If
            Next
            ' The running slice offset is copied to the shared field nLin so it is available after
            ' this call.
            nLin = nLines
        Catch ex As Exception
            ' Any error is reported through Exceptions along with the expression and frmFunct, and
            ' the text built so far is returned.
            Exceptions(ex.Message, "Windows Based Function" & vbCrLf & strSelect & " From " & frmFunct)
        End Try
    End Function
#End Region

End Class
