' Fills the flx grid with detail rows and total rows. GenerateRegister appends one grid row per
' DataRow and formats each cell by its DataTable column type. SetGrpTotal_1 and SetGrpTotal_2 each
' append a subtotal row aggregated from the DataRow array passed in, while SetGrandTotal appends a
' row aggregated over the whole DTBLE_LEDGER table. All four share pLastRow by reference as the
' index of the last grid row written, so each call must receive the value left by the one before.
' Each column's aggregate and its number format come from _SETTINGS, looked up by the grid
' column's name.
Imports System.Data.OleDb
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Reports.[interface]
Imports GARRETRA.Validator.[Interface]

Partial Public Class itemledgrform
    Inherits XtraForm

#Region "Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Appends one subtotal row after the rows already in the grid and returns its index through
    ''' pLastRow. Each column is aggregated over pdRow only, so the caller decides the group by
    ''' which DataRows it passes.
    ''' </summary>
    Private Sub SetGrpTotal_1(ByVal pdRow() As DataRow, ByRef pLastRow As Integer)
        Dim dAmount As Double = 0
        Dim sCalType As String = ""

        Try
            With flx
                ' pLastRow is overwritten with the new row's index before any cell is filled, so
                ' after an exception it still points at this partly filled row.
                pLastRow = .Rows.Add.Index

                For col As Integer = 0 To .Cols.Count - 1
                    dAmount = 0
                    sCalType = _SETTINGS.GetColumnCalulationType(.Cols(col).Name)

                    ' Columns with no calculation type configured are left empty in the total row.
                    If sCalType.Trim.Length > 0 Then
                        'Valid Function

                        Select Case Mid(sCalType, 1, 3).ToUpper
                            Case "CON"
                                'CONCAT
                                .Item(pLastRow, col) = ""
                                ' Continue For skips the number formatting below, so the cell
                                ' stays an empty string rather than "0".
                                Continue For
                            Case "AVG"
                                'AVG
                                dAmount = 0
                                For i As Integer = 0 To pdRow.Count - 1
                                    ' Val reads the leading numeric part of the value's text and
                                    ' gives 0 when there is none, so non-numeric cells add nothing
                                    ' to the total.
                                    dAmount += Val(pdRow(i).Item(.Cols(col).Name))
                                Next
                                ' Example: values 10, 20 and 30 give 60 / 3 = 20.
                                dAmount = dAmount / (pdRow.Count)
                            Case "COU"
                                'COUNT
                                dAmount = pdRow.Count
                            ' Any calculation type that is not CON, AVG or COU is treated as a
                            ' sum.
                            Case Else
                                'SUM
                                For i As Integer = 0 To pdRow.Count - 1
                                    dAmount += Val(pdRow(i).Item(.Cols(col).Name))
                                Next
                        End Select

                        ' The format is chosen from the data type held in _SETTINGS, not from the
                        ' DataTable column type. Double and decimal types use the company decimal
                        ' format, and every other type is rounded to a whole number by the "0"
                        ' format.
                        Select Case Mid(_SETTINGS.GetColumnDataType(.Cols(col).Name), 1, 3).ToUpper
                            Case "DOU", "DEC"
                                .Item(pLastRow, col) = dAmount.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                .Item(pLastRow, col) = dAmount.ToString("0")
                        End Select
                    End If
                Next

                ' Turning off merging keeps the total row from merging with equal values in the
                ' detail row above it.
                .Rows(pLastRow).AllowMerging = False
                ' Horizontal borders on the last detail row and on the total row set the total
                ' apart. Bold 10-point, right-aligned text then styles the total row only.
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End With

        Catch ex As Exception
            ' Errors are shown in a message box titled with the application and method name and
            ' are not rethrown, so the caller carries on with the current pLastRow.
            System.Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.Title & " - " & "SetGrpTotal_1", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Performs the same aggregation and styling as SetGrpTotal_1 over the DataRows passed in. Only
    ''' the method name in the error message title differs.
    ''' </summary>
    Private Sub SetGrpTotal_2(ByVal pdRow() As DataRow, ByRef pLastRow As Integer)
        Dim dAmount As Double = 0
        Dim sCalType As String = ""

        Try
            With flx
                pLastRow = .Rows.Add.Index

                For col As Integer = 0 To .Cols.Count - 1
                    dAmount = 0
                    sCalType = _SETTINGS.GetColumnCalulationType(.Cols(col).Name)

                    If sCalType.Trim.Length > 0 Then
                        'Valid Function

                        Select Case Mid(sCalType, 1, 3).ToUpper
                            Case "CON"
                                'CONCAT
                                .Item(pLastRow, col) = ""
                                Continue For
                            Case "AVG"
                                'AVG
                                dAmount = 0
                                For i As Integer = 0 To pdRow.Count - 1
                                    dAmount += Val(pdRow(i).Item(.Cols(col).Name))
                                Next
                                dAmount = dAmount / (pdRow.Count)
                            Case "COU"
                                'COUNT
                                dAmount = pdRow.Count
                            Case Else
                                'SUM
                                For i As Integer = 0 To pdRow.Count - 1
                                    dAmount += Val(pdRow(i).Item(.Cols(col).Name))
                                Next
                        End Select

                        Select Case Mid(_SETTINGS.GetColumnDataType(.Cols(col).Name), 1, 3).ToUpper
                            Case "DOU", "DEC"
                                .Item(pLastRow, col) = dAmount.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                .Item(pLastRow, col) = dAmount.ToString("0")
                        End Select
                    End If
                Next

                .Rows(pLastRow).AllowMerging = False
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End With

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.Title & " - " & "SetGrpTotal_2", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Appends a grand total row aggregated over every row of DTBLE_LEDGER rather than a passed-in
    ''' array, and returns its index through pLastRow.
    ''' </summary>
    Private Sub SetGrandTotal(ByRef pLastRow As Integer)
        Dim LastRow As Integer = pLastRow
        Dim dAmount As Double = 0
        Dim dAmount_D As Double = 0
        Dim sCalType As String = ""

        Try
            With flx
                pLastRow = .Rows.Add.Index
                For col As Integer = 0 To .Cols.Count - 1
                    dAmount = 0
                    sCalType = _SETTINGS.GetColumnCalulationType(.Cols(col).Name)

                    If sCalType.Trim.Length > 0 Then
                        'Valid Function

                        Select Case Mid(sCalType, 1, 3).ToUpper
                            ' CON columns are blanked here too. Every other type goes straight to
                            ' DataTable.Compute.
                            Case "CON"
                                'CONCAT
                                .Item(pLastRow, col) = ""
                                Continue For
                            Case Else
                                ' The whole calculation setting is used as the aggregate function
                                ' name, not just its first three letters. Example: setting "Sum"
                                ' on column Qty builds "Sum([Qty])". The brackets allow column
                                ' names with spaces, and the empty filter includes all rows.
                                dAmount = CDbl(DTBLE_LEDGER.Compute(sCalType & "([" & .Cols(col).Name & "])", ""))
                        End Select

                        ' Formats the computed value in the same way as the group totals do, based
                        ' on the data type in _SETTINGS.
                        Select Case Mid(_SETTINGS.GetColumnDataType(.Cols(col).Name), 1, 3).ToUpper
                            Case "DOU", "DEC"
                                .Item(pLastRow, col) = dAmount.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                .Item(pLastRow, col) = dAmount.ToString("0")
                        End Select
                    End If
                Next

                .Rows(pLastRow).AllowMerging = False
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End With

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.Title & " - " & "SetGrandTotal", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Appends one grid row per DataRow and fills each grid column from the DataRow field of the
    ''' same name. Returns True only when at least one row was written without error. An empty array
    ''' returns False and leaves the grid unchanged.
    ''' </summary>
    Private Function GenerateRegister(ByVal pDROW() As DataRow, ByRef pLastRow As Integer) As Boolean
        Dim bRtn As Boolean = False

        Try

            If pDROW.Length > 0 Then

                With flx
                    ' All rows are added at once, and pLastRow is then advanced into them. It must
                    ' therefore hold the index of the grid's current last row on entry, or values
                    ' land in the wrong rows.
                    .Rows.Add(pDROW.Length)

                    For row As Integer = 0 To pDROW.Length - 1

                        pLastRow = pLastRow + 1
                        ' Each data row gets a fixed height of 36.
                        .Rows(pLastRow).Height = 36

                        For col As Integer = 0 To .Cols.Count - 1

                            ' From the second DataRow on, only columns whose repeat mode is set
                            ' are filled, so other columns show their value once at the top of the
                            ' block and are blank below it.
                            If row > 0 Then
                                If _SETTINGS.GetColumnRepeatMode(.Cols(col).Name) Then

                                    ' Switches on the first three letters of the .NET type name,
                                    ' uppercased: Double and Decimal give DOU and DEC,
                                    ' Int16/Int32/Int64 give INT, DateTime gives DAT and String
                                    ' gives STR. Columns of any other type are left empty.
                                    Select Case Mid(pDROW(row).Table.Columns.Item(.Cols(col).Name).DataType.Name.ToUpper, 1, 3)
                                        Case "DOU", "DEC"
                                            .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                            ' Numbers are right-aligned and passed through Val
                                            ' before formatting, using the company decimal format
                                            ' for fractional types and a whole number for
                                            ' integers.
                                            .Item(pLastRow, col) = Val(pDROW(row).Item(.Cols(col).Name)).ToString(COMPANY_DESIMALS_FORMAT)
                                        Case "INT"
                                            .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                            .Item(pLastRow, col) = Val(pDROW(row).Item(.Cols(col).Name)).ToString("0")
                                        Case "DAT"
                                            .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                            ' Dates keep only the first ten characters of their
                                            ' text form, which drops the time part shown after the
                                            ' date.
                                            .Item(pLastRow, col) = Mid(pDROW(row).Item(.Cols(col).Name).ToString, 1, 10)

                                        Case "VAR", "CHA", "STR"
                                            .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                            .Cols(col).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                                            Select Case .Cols(col).Name.ToUpper
                                                Case "REFAC"
                                                    If pDROW(row).Item(.Cols(col).Name).ToString.Contains("§") Then
                                                        ' A REFAC value holding "§" is split into two lines:
                                                        ' the trimmed text before it, then, if the text
                                                        ' after it is not blank, a line break and that text
                                                        ' in proper case. Example: "A1 § paid" becomes "A1",
                                                        ' a new line and " Paid", because the second part is
                                                        ' not trimmed. Any text after a second "§" is
                                                        ' dropped.
                                                        .Item(pLastRow, col) = pDROW(row).Item(.Cols(col).Name).ToString.Split("§"c)(0).Trim + IIf(pDROW(row).Item(.Cols(col).Name).ToString.Split("§"c)(1).Trim.Length = 0, "", vbCrLf & StrConv(pDROW(row).Item(.Cols(col).Name).ToString.Split("§"c)(1), vbProperCase))
                                                    Else
                                                        .Item(pLastRow, col) = pDROW(row).Item(.Cols(col).Name).ToString.Trim
                                                    End If
                                                Case "TALLIED"
                                                    ' TALLIED is shown as a check box that is ticked
                                                    ' only when the stored text is exactly "1".
                                                    If pDROW(row).Item(.Cols(col).Name).ToString = "1" Then
                                                        .SetCellCheck(pLastRow, col, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                                    Else
                                                        .SetCellCheck(pLastRow, col, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                                    End If
                                                Case Else
                                                    .Item(pLastRow, col) = pDROW(row).Item(.Cols(col).Name).ToString.Trim
                                            End Select
                                    End Select
                                End If
                            Else
                                ' The first DataRow fills every column, whatever its repeat mode,
                                ' with the same type rules as above.
                                Select Case Mid(pDROW(row).Table.Columns.Item(.Cols(col).Name).DataType.Name.ToUpper, 1, 3)
                                    Case "DOU", "DEC"
                                        .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                        .Item(pLastRow, col) = Val(pDROW(row).Item(.Cols(col).Name)).ToString(COMPANY_DESIMALS_FORMAT)
                                    Case "INT"
                                        .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                                        .Item(pLastRow, col) = Val(pDROW(row).Item(.Cols(col).Name)).ToString("0")
                                    Case "DAT"
                                        .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                        .Item(pLastRow, col) = Mid(pDROW(row).Item(.Cols(col).Name).ToString, 1, 10)
                                    Case "VAR", "CHA", "STR"
                                        .Cols(col).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                                        .Cols(col).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                                        Select Case .Cols(col).Name.ToUpper
                                            Case "REFAC"
                                                If pDROW(row).Item(.Cols(col).Name).ToString.Contains("§") Then
                                                    .Item(pLastRow, col) = pDROW(row).Item(.Cols(col).Name).ToString.Split("§"c)(0).Trim + IIf(pDROW(row).Item(.Cols(col).Name).ToString.Split("§"c)(1).Trim.Length = 0, "", vbCrLf & StrConv(pDROW(row).Item(.Cols(col).Name).ToString.Split("§"c)(1), vbProperCase))
                                                Else
                                                    .Item(pLastRow, col) = pDROW(row).Item(.Cols(col).Name).ToString.Trim
                                                End If
                                            Case "TALLIED"
                                                If pDROW(row).Item(.Cols(col).Name).ToString = "1" Then
                                                    .SetCellCheck(pLastRow, col, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                                Else
                                                    .SetCellCheck(pLastRow, col, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                                End If
                                            Case Else
                                                .Item(pLastRow, col) = pDROW(row).Item(.Cols(col).Name).ToString.Trim
                                        End Select
                                End Select
                            End If


                        Next
                    Next
                    ' This point is reached only after every DataRow has been written.
                    bRtn = True
                End With
            End If

        Catch ex As Exception
            ' Any error during filling returns False after the message box, and the rows already
            ' added stay in the grid.
            bRtn = False
            System.Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.Title & " - " & "GenerateRegister", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try

        Return bRtn
    End Function

#End Region

End Class
