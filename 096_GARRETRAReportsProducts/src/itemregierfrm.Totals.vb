' Fills the flx grid of itemregierfrm with register rows and appends bold summary rows beneath
' them. GenerateRegister writes one grid row per DataRow, formatting each cell by its column's
' data type and, after the first row of a batch, filling only the columns that _SETTINGS marks for
' repeating. SetGrpTotal_1 and SetGrpTotal_2 append a subtotal row computed from the DataRow array
' they are given, while SetGrandTotal aggregates the whole DTBLE_LEDGER table. All of them share
' pLastRow ByRef and leave it on the last grid row they wrote, so calls must be chained in the
' order the rows should appear. Errors are caught and shown in a message box rather than passed to
' the caller.
Imports C1.Win.C1FlexGrid

Imports GARRETRA.Common
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Reports.interface

Imports DevExpress.XtraBars


Partial Public Class itemregierfrm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Appends one subtotal row and fills only the columns that have a calculation type in
    ''' _SETTINGS. Each value is aggregated from pdRow, not read back from the grid.
    ''' </summary>
    Private Sub SetGrpTotal_1(ByVal pdRow() As DataRow, ByRef pLastRow As Integer)
        Dim pTotal As Double = 0
        Dim pType As String = ""
        Try
            With flx
                ' The new row's index is handed back through pLastRow, so the next writer
                ' continues below this total.
                pLastRow = .Rows.Add.Index
                For i As Integer = 0 To .Cols.Count - 1 Step 1
                    pTotal = 0
                    pType = _SETTINGS.GetColumnCalulationType(.Cols(i).Name)
                    If pType.Trim.Length > 0 Then
                        ' Only the first three letters count, in any case. "Avg" or "AVERAGE"
                        ' averages, "Count" counts rows, and any other non-blank type, such as
                        ' "Sum", falls to the summing branch.
                        Select Case Mid$(pType, 1, 3).ToUpper
                            Case "CON"
                                .Item(pLastRow, i) = ""
                            Case "AVG"
                                pTotal = 0
                                For j As Integer = 0 To pdRow.Count - 1 Step 1
                                    ' Val reads only the leading numeric part of the text. For
                                    ' example, "12.5kg" adds 12.5, and text that starts with no
                                    ' digits adds 0.
                                    pTotal += Val(pdRow(j).Item(.Cols(i).Name))
                                Next
                                ' The sum is divided by the row count, so three rows holding 2, 4
                                ' and 9 give 5. With an empty pdRow this is a Double 0/0, which
                                ' yields NaN rather than raising an error.
                                pTotal = pTotal / pdRow.Count
                            Case "COU"
                                ' Counts rows regardless of cell content, so four DataRows give 4
                                ' even if some cells are blank.
                                pTotal = pdRow.Count
                            Case Else
                                For j As Integer = 0 To pdRow.Count - 1 Step 1
                                    pTotal += Val(pdRow(j).Item(.Cols(i).Name))
                                Next
                        End Select
                        ' Formatting depends on the column's configured type, not on the computed
                        ' value. Double and Decimal columns use the company decimals format; every
                        ' other type is rounded to a whole number, so an average of 7.4 shows as
                        ' "7".
                        Select Case Mid$(_SETTINGS.GetColumnDataType(.Cols(i).Name), 1, 3).ToUpper
                            Case "DOU", "DEC"
                                .Item(pLastRow, i) = pTotal.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                .Item(pLastRow, i) = pTotal.ToString("0")
                        End Select
                    End If
                Next

                ' Merging is turned off so the total row never merges with a data row above that
                ' shows the same text.
                .Rows(pLastRow).AllowMerging() = False
                ' The border is also applied to the row above, the last data row, so the group is
                ' visibly closed off from its total.
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                ' The total row is set apart in bold 10-point text in the form's font family, and
                ' every cell is right-aligned.
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.RightCenter

            End With
        Catch ex As Exception
            ' The caption names the method so the source can be told apart. pLastRow may already
            ' point at the new, partly filled row.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpTotal_1", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as SetGrpTotal_1, including the three-letter type match and the
    ''' data-type formatting. Only the error caption differs.
    ''' </summary>
    Private Sub SetGrpTotal_2(ByVal pdRow() As DataRow, ByRef pLastRow As Integer)
        Dim pTotal As Double = 0
        Dim pType As String = ""
        Try
            With flx
                pLastRow = .Rows.Add.Index
                For i As Integer = 0 To .Cols.Count - 1 Step 1
                    pTotal = 0
                    pType = _SETTINGS.GetColumnCalulationType(.Cols(i).Name)
                    If pType.Trim.Length > 0 Then
                        Select Case Mid$(pType, 1, 3).ToUpper
                            Case "CON"
                                .Item(pLastRow, i) = ""
                            Case "AVG"
                                pTotal = 0
                                For j As Integer = 0 To pdRow.Count - 1 Step 1
                                    pTotal += Val(pdRow(j).Item(.Cols(i).Name))
                                Next
                                ' The divisor is the number of rows passed in, not the number of
                                ' non-empty cells, so blank cells pull the average down.
                                pTotal = pTotal / pdRow.Count
                            Case "COU"
                                pTotal = pdRow.Count
                            Case Else
                                For j As Integer = 0 To pdRow.Count - 1 Step 1
                                    pTotal += Val(pdRow(j).Item(.Cols(i).Name))
                                Next
                        End Select
                        Select Case Mid$(_SETTINGS.GetColumnDataType(.Cols(i).Name), 1, 3).ToUpper
                            Case "DOU", "DEC"
                                .Item(pLastRow, i) = pTotal.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                .Item(pLastRow, i) = pTotal.ToString("0")
                        End Select
                    End If
                Next

                .Rows(pLastRow).AllowMerging() = False
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.RightCenter

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpTotal_2", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the grand-total row by running DataTable.Compute over every row of DTBLE_LEDGER,
    ''' instead of looping over a DataRow array as the group totals do.
    ''' </summary>
    Private Sub SetGrandTotal(ByRef pLastRow As Integer)
        Dim pZeroLastRow As Integer
        Dim pTotalVal As Double = 0
        Dim pTotalCost As Double = 0
        Dim pType As String = ""

        pZeroLastRow = pLastRow
        Try
            With flx
                pLastRow = .Rows.Add.Index
                For i As Integer = 0 To .Cols.Count - 1 Step 1
                    pTotalVal = 0
                    pType = _SETTINGS.GetColumnCalulationType(.Cols(i).Name)
                    If pType.Trim.Length > 0 Then
                        Select Case Mid$(pType, 1, 3).ToUpper
                            Case "CON"
                                .Item(pLastRow, i) = ""
                            Case Else
                                ' The full calculation-type text is used as the aggregate function
                                ' name, so "Sum" on column Amount becomes "Sum([Amount])". The
                                ' empty filter means all table rows are included. A type that is
                                ' not a valid DataTable aggregate makes Compute throw, which lands
                                ' in the Catch below.
                                Dim pComputed As Object = DTBLE_LEDGER.Compute(pType & "([" & .Cols(i).Name & "])", "")
                                ' Compute returns DBNull when there are no rows or only null
                                ' values, and that case is shown as 0.
                                pTotalVal = If(IsDBNull(pComputed), 0, Convert.ToDouble(pComputed))
                                ' Uses the same rule as the group totals: decimals format for
                                ' Double or Decimal columns, a whole number otherwise.
                                Select Case Mid$(_SETTINGS.GetColumnDataType(.Cols(i).Name), 1, 3).ToUpper
                                    Case "DOU", "DEC"
                                        .Item(pLastRow, i) = pTotalVal.ToString(COMPANY_DESIMALS_FORMAT)
                                    Case Else
                                        .Item(pLastRow, i) = pTotalVal.ToString("0")
                                End Select
                        End Select
                    End If
                Next

                .Rows(pLastRow).AllowMerging() = False
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.RightCenter

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrandTotal", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when pDROW is non-empty and every row was written. An empty array adds no
    ''' rows and returns False.
    ''' </summary>
    Private Function GenerateRegister(ByVal pDROW() As DataRow, ByRef pLastRow As Integer) As Boolean
        GenerateRegister = False
        Try
            If pDROW.Length > 0 Then
                With flx
                    ' All rows are added up front, and the loop then steps pLastRow into them.
                    ' pLastRow must therefore enter as the index of the grid's current last row.
                    ' For example, if rows 0 to 5 exist and pLastRow is 5, three DataRows fill
                    ' rows 6 to 8 and pLastRow ends at 8.
                    .Rows.Add(pDROW.Length)
                    For rowCount As Integer = 0 To pDROW.Length - 1
                        pLastRow += 1
                        ' The taller height leaves room for the two-line REFAC text built below.
                        .Rows(pLastRow).Height = 36
                        For i As Integer = 0 To .Cols.Count - 1 Step 1
                            ' The first row of each batch writes every column. Later rows write a
                            ' column only when its repeat mode is on, and otherwise leave the cell
                            ' blank, so a non-repeating value appears once per batch.
                            If rowCount > 0 Then

                                If _SETTINGS.GetColumnRepeatMode(.Cols(i).Name) Then
                                    ' The type is taken from the DataTable column's .NET type
                                    ' name, so Double, Decimal, Int32, DateTime and String map to
                                    ' the cases by their first three letters. A type that matches
                                    ' no case leaves the cell empty.
                                    Select Case Mid$(pDROW(rowCount).Table.Columns(.Cols(i).Name).DataType.Name.ToUpper, 1, 3)
                                        Case "DOU", "DEC"
                                            ' Alignment is set on the whole column style, so it is
                                            ' reapplied for every row but still holds one setting
                                            ' per column.
                                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                                            .Item(pLastRow, i) = Val(pDROW(rowCount).Item(.Cols(i).Name)).ToString(COMPANY_DESIMALS_FORMAT)
                                        Case "INT"
                                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                                            .Item(pLastRow, i) = Val(pDROW(rowCount).Item(.Cols(i).Name)).ToString("0")
                                        Case "DAT"
                                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                                            ' Keeps only the first ten characters of the value's
                                            ' text, which drops the time part when the date text
                                            ' itself is ten characters long.
                                            .Item(pLastRow, i) = Mid$(pDROW(rowCount).Item(.Cols(i).Name).ToString, 1, 10)
                                        Case "VAR", "CHA", "STR"
                                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                                            .Cols(i).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                                            Select Case .Cols(i).Name.ToUpper
                                                Case "REFAC"
                                                    If pDROW(rowCount).Item(.Cols(i).Name).ToString.Contains("§") Then
                                                        ' The text before the first "§" is trimmed and kept.
                                                        ' If the part after it is not blank, it is added on
                                                        ' a new line in proper case, so "A1§north yard"
                                                        ' shows "A1" over "North Yard". Any text after a
                                                        ' second "§" is dropped.
                                                        .Item(pLastRow, i) = pDROW(rowCount).Item(.Cols(i).Name).ToString.Split("§")(0).Trim + IIf(pDROW(rowCount).Item(.Cols(i).Name).ToString.Split("§")(1).Trim.Length = 0, "", Chr(13) & Chr(10) & StrConv(pDROW(rowCount).Item(.Cols(i).Name).ToString.Split("§")(1), VbStrConv.ProperCase))
                                                    Else
                                                        .Item(pLastRow, i) = pDROW(rowCount).Item(.Cols(i).Name).ToString.Trim
                                                    End If


                                                Case "TALLIED"
                                                    ' Only the exact text "1" ticks the box. Values such
                                                    ' as "True", "0" or a blank leave it unchecked.
                                                    If pDROW(rowCount).Item(.Cols(i).Name).ToString = "1" Then
                                                        .SetCellCheck(pLastRow, i, CheckEnum.Checked)
                                                    Else
                                                        .SetCellCheck(pLastRow, i, CheckEnum.Unchecked)
                                                    End If

                                                Case Else
                                                    .Item(pLastRow, i) = pDROW(rowCount).Item(.Cols(i).Name).ToString.Trim
                                            End Select
                                    End Select
                                End If
                            Else
                                ' The first row of a batch uses the same type mapping as the
                                ' repeat branch, but without the repeat-mode check.
                                Select Case Mid$(pDROW(rowCount).Table.Columns(.Cols(i).Name).DataType.Name.ToUpper, 1, 3)
                                    Case "DOU", "DEC"
                                        .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                                        .Item(pLastRow, i) = Val(pDROW(rowCount).Item(.Cols(i).Name)).ToString(COMPANY_DESIMALS_FORMAT)
                                    Case "INT"
                                        .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                                        .Item(pLastRow, i) = Val(pDROW(rowCount).Item(.Cols(i).Name)).ToString("0")
                                    Case "DAT"
                                        .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                                        .Item(pLastRow, i) = Mid$(pDROW(rowCount).Item(.Cols(i).Name).ToString, 1, 10)
                                    Case "VAR", "CHA", "STR"
                                        .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                                        .Cols(i).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                                        Select Case .Cols(i).Name.ToUpper
                                            Case "REFAC"
                                                If pDROW(rowCount).Item(.Cols(i).Name).ToString.Contains("§") Then
                                                    .Item(pLastRow, i) = pDROW(rowCount).Item(.Cols(i).Name).ToString.Split("§")(0).Trim + IIf(pDROW(rowCount).Item(.Cols(i).Name).ToString.Split("§")(1).Trim.Length = 0, "", Chr(13) & Chr(10) & StrConv(pDROW(rowCount).Item(.Cols(i).Name).ToString.Split("§")(1), VbStrConv.ProperCase))
                                                Else
                                                    .Item(pLastRow, i) = pDROW(rowCount).Item(.Cols(i).Name).ToString.Trim
                                                End If
                                            Case "TALLIED"
                                                If pDROW(rowCount).Item(.Cols(i).Name).ToString = "1" Then
                                                    .SetCellCheck(pLastRow, i, CheckEnum.Checked)
                                                Else
                                                    .SetCellCheck(pLastRow, i, CheckEnum.Unchecked)
                                                End If
                                            Case Else
                                                .Item(pLastRow, i) = pDROW(rowCount).Item(.Cols(i).Name).ToString.Trim
                                        End Select
                                End Select
                            End If
                        Next
                    Next
                    ' Set only after the loops finish, so a failure on any row leaves the result
                    ' False.
                    GenerateRegister = True
                End With
            End If
        Catch ex As Exception
            ' Rows already added stay in the grid, and pLastRow reflects how far the loop got
            ' before the error.
            GenerateRegister = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GenerateRegister", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function


End Class
