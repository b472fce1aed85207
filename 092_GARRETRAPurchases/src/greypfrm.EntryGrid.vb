' Handles the item-entry grid of the purchase form. It builds combo lists, sets column types,
' controls which cells can be edited, moves the cursor after an edit, renumbers rows, validates
' rows, and recomputes formula columns and column totals. Each edit runs in two steps: BeforeEdit
' saves the row's Rate in RateColEditValue, and AfterEdit compares Rate against that saved value.
' AfterEdit then runs renumbering, formula evaluation and CalculateNETAmount in that order.
' Formulas and totals are driven by each column's UserData, a pipe-separated string: field 1
' controls zeroing of Amount, field 2 marks the column for totalling, and field 3 holds the
' formula.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports GARRETRA.Common.CommonExecutables
Imports GARRETRA.Common
Imports ExpressionEv.ComputeExpressions
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports C1.Win
Imports GARRETRA.Master
Imports GARRETRA.Options
Imports RaldaDor.Services
Imports Microsoft.VisualBasic
Imports accountLister
Imports millout
Imports sales
Imports printdilog
Imports sysmanage
Imports RaldaDor.Ralvobex.Extensions


Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    '#######################################
    '############### FORM Declarations
    '#######################################


    ''' <summary>
    ''' Method to get a Column's initial Info and fill that info into combolists
    ''' </summary>
    ''' <param name="pfldName"></param>
    ''' <returns></returns>
    ''' <remarks>this is common full procedure in both accounts and stock transaction forms</remarks>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        ' Each value is followed by a pipe after a leading pipe, so values A and B give "|A|B|";
        ' if the lookup fails, the list built so far is returned, at least "|".
        Dim TotalList As String = "|"
        Try
            For Each mRow As DataRow In Services.GetColComboList("btrans", pfldName, conn, _mnuType).Rows
                TotalList = TotalList & mRow.Item(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try

        Return TotalList
    End Function

    Private Function SearchColumns(ByVal fldName As String) As Boolean
        SearchColumns = False
        ' Always searches flx_Entry, whichever grid the caller is evaluating, and compares trimmed
        ' names without regard to case.
        For mRow As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(mRow).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True
                Exit Function
            End If
        Next
    End Function

    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            ' Only the first three letters of the type name are checked, so "integer" maps to
            ' Int32, "double" to Double and "tinyint" to a Boolean checkbox column; any other type
            ' becomes a left-aligned string.
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    ' Builds one zero per decimal place, so pDecimals 2 gives "0.00" and pDecimals
                    ' 0 gives "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    'Keep the totals grid column width in step with the entry grid
    Private Sub flx_Entry_AfterResizeColumn(sender As Object, e As RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' Columns are matched by position, so the totals grid must have the same column layout
            ' as the entry grid.
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            ' Row 0 is the fixed header and is left to the grid's default behaviour.
            If e.Row = 0 Then Exit Sub

            With flx_Entry
                ' Saved before any edit so that AfterEdit can tell whether Rate actually changed.
                RateColEditValue = .Item(e.Row, "Rate")

                ' Desc1 is always editable; any other cell is blocked if its column is painted
                ' _bckColor, or if the row has no description or its item code is zero.
                Select Case .Cols(e.Col).Name.Trim.ToUpper
                    Case "Desc1".ToUpper
                    Case Else
                        If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                            e.Cancel = True
                        ElseIf .Cols("Desc1").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0 Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # " & "BE")
        Finally

        End Try
    End Sub
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        Try
            Dim ID As Integer
            With flx_Entry

                Select Case .Cols(e.Col).Name.Trim.ToUpper
                    Case "desc1".ToUpper
                        ' When takawise purchasing is on, editing a description opens the taka
                        ' entry and exits, skipping navigation, renumbering and totals; if the
                        ' row's taka value is zero, the grid's current row is passed instead.
                        If TAKAWISE_PURCHASE_ENABLED Then
                            If .GetDataDisplay(e.Row, "desc1").Trim.Length > 0 Then
                                ShowTakaEntry(
                                    True,
                                    flx_Entry.GetDataDisplay(e.Row, "desc1"),
                                    IIf(Val(flx_Entry.GetDataDisplay(e.Row, "taka")) = 0, flx_Entry.Row, flx_Entry.GetDataDisplay(e.Row, "taka")),
                                    flx_Entry.GetDataDisplay(e.Row, "ITEMCODE"))
                            End If
                            Exit Sub
                        End If
                    Case "Rate".ToUpper
                        ' Only a changed Rate is copied into AcItemRate, so re-entering the same
                        ' rate leaves AcItemRate as it was.
                        If RateColEditValue = Val(.Item(e.Row, "Rate")) Then
                            'do nothing but don't do execute below statement
                        Else
                            .Item(e.Row, "AcItemRate") = .Item(e.Row, "Rate")
                        End If

                End Select


                ' The result is a column index, -1 when the row has no further editable column, or
                ' -2 when the last row has been reached.
                ID = FindNextEditableCol(flx_Entry, e.Row, e.Col)

                If ID = -2 Then ' means last row is reached
                    InsertNewRowAtLast(flx_Entry)
                    .Col = 1

                ElseIf ID = -1 Then 'No futher columns are there making it available for editing
                    ' From the last row a new row is appended; otherwise the cursor moves down one
                    ' row, and in both cases goes to column 1, the first data column.
                    If e.Row = .Rows.Count - 1 Then
                        InsertNewRowAtLast(flx_Entry)
                    Else
                        .Row = e.Row + 1
                    End If
                    .Col = 1
                Else
                    .Col = ID
                End If

                ID = Nothing

            End With

            ' Renumbers after a possible row insertion, then recomputes formulas and totals before
            ' the net amount, which is calculated last.
            SetGrdSrNos(flx_Entry)

            EvaluatateFormulaAndTotals(e.Row, flx_Entry)

            CalculateNETAmount(True)

        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # " & "AE")
        Finally

        End Try
    End Sub

    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Try
            ' A grid holding only its header row has nothing to number.
            If Not flx.Rows.Count > 1 Then Exit Sub
            For mRow As Integer = 1 To flx.Rows.Count - 1
                ' Writes a two-digit label into fixed column 0, so row 3 becomes "03." and row 12
                ' becomes "12.".
                flx(mRow, 0) = IIf(mRow <= 9, "0" + mRow.ToString, mRow.ToString) & "."
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub
    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        ValidateRow = False
        Try
            ' A grid with only its header row counts as valid.
            If flx.Rows.Count = 1 Then
                ValidateRow = True
                Exit Function
            End If
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    With flx
                        For mRow As Integer = 1 To .Rows.Count - 1
                            ' The loop stops at the first bad row, so the result is True only if
                            ' every row passes.
                            If IsDBNull(.Item(mRow, "Amount")) And IsDBNull(.Item(mRow, "Qty")) Then
                                MessageBox.Show("Invalid Item/Quality Data Row.  Amount and Quantity or Pieces etc. should be Greater than Zero." + vbCrLf + _
                                                "Provide correct Item/Quality Data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ValidateRow = False
                                Exit For
                            End If

                            ' A row passes when either value is positive, so Amount 0 with Qty 5
                            ' is accepted.
                            If Val(.Item(mRow, "Amount")) > 0 Or Val(.Item(mRow, "Qty")) > 0 Then
                                ValidateRow = True
                            Else
                                MessageBox.Show("Invalid Item/Quality Data Row.  Amount and Quantity or Pieces etc. should be Greater than Zero." + vbCrLf + _
                                                "Provide correct Item/Quality Data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ValidateRow = False
                                Exit For
                            End If
                        Next
                    End With
                Case "flx_AddLess".ToUpper
                    With flx
                        For mRow As Integer = 1 To .Rows.Count - 1
                            ' Add/less rows are stricter than entry rows: both RateAmount and
                            ' OnAmount must be present and greater than zero.
                            If IsDBNull(.Item(mRow, flxALCols.RateAmount)) Or IsDBNull(.Item(mRow, flxALCols.OnAmount)) Then
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." + vbCrLf + _
                                                "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ValidateRow = False
                                Exit For
                            End If

                            If Val(.Item(mRow, flxALCols.RateAmount)) > 0 And Val(.Item(mRow, flxALCols.OnAmount)) > 0 Then
                                ValidateRow = True
                            Else
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." + vbCrLf + _
                                                "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ValidateRow = False
                                Exit For
                            End If

                        Next
                    End With
                ' Any other grid leaves the result False.
                Case Else
            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "ValidateRow")
        End Try
    End Function

    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer, ByVal flx As C1FlexGrid)
        Dim UserDatas() As String = Nothing

        Me.Cursor = Cursors.WaitCursor

        Try
            With flx
                ' Only visible columns that carry UserData are evaluated; each one is split on "|"
                ' and needs at least four fields.
                For adjCol As Integer = 1 To .Cols.Count - 1
                    If .Cols(adjCol).Visible Then
                        If Not IsNothing(.Cols(adjCol).UserData) Then
                            UserDatas = CType(CType(.Cols(adjCol).UserData, Object).ToString.Split("|"), String())
                            If UserDatas(3).Trim.Length > 0 Then
                                ' Formulas that start with "IIF{" go to the multiple-decision
                                ' evaluator; any other formula goes to EvaluateExpression.
                                If Mid(CStr(UserDatas(3).ToString), 1, 4).ToUpper = "IIF{" Then
                                    ' Amount is computed only when Rate is positive; otherwise it
                                    ' is set to 0 when field 1 is "0", and left as entered in
                                    ' every other case.
                                    If .Cols(adjCol).Name.ToUpper = "Amount".ToUpper Then
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx(mRow, adjCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, UserDatas(3)), COMPANY_DESIMALS_FORMAT)
                                        Else
                                            If UserDatas(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    ' Qty is recomputed unless flx_Entry has a WASTE column; in
                                    ' that case it is recomputed only when the grid being
                                    ' evaluated is the taka grid.
                                    ElseIf .Cols(adjCol).Name.ToUpper = "qty".ToUpper Then
                                        If Not SearchColumns("WASTE") Then
                                            flx(mRow, adjCol) = EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, UserDatas(3))
                                        Else
                                            If flx.Name.ToUpper = "FLX_TAKA_ENTRY" Then
                                                flx(mRow, adjCol) = EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, UserDatas(3))
                                            End If
                                        End If
                                    Else
                                        flx(mRow, adjCol) = EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, UserDatas(3))
                                    End If
                                Else
                                    ' Rate is never recomputed here, and VAT is calculated from
                                    ' numeric column data through ComputeVATAmount rather than
                                    ' from the formula text.
                                    If .Cols(adjCol).Name.ToUpper = "Rate".ToUpper Then
                                        'Structure assignment is being done above in row entering event
                                    ElseIf .Cols(adjCol).Name.ToUpper = "vatAmt".ToUpper Then
                                        'remember UserData column contains numbers for easy calculations
                                        flx(mRow, adjCol) = Format(EvaluatEv.ComputeVATAmount(flx, mRow, adjCol), COMPANY_DESIMALS_FORMAT)
                                    ElseIf .Cols(adjCol).Name.ToUpper = "Amount".ToUpper Then
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx(mRow, adjCol) = Format(EvaluatEv.EvaluateExpression(flx, mRow, UserDatas(3), "", 0, 0, False), COMPANY_DESIMALS_FORMAT)
                                        Else
                                            If UserDatas(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx(mRow, adjCol) = Format(EvaluatEv.EvaluateExpression(flx, mRow, UserDatas(3), "", 0, 0, False), COMPANY_DESIMALS_FORMAT)
                                    End If
                                End If
                            Else
                                If .Cols(adjCol).Name.ToUpper = "Rate".ToUpper Then
                                End If
                            End If

                            ' Column totals are kept only for the entry grid and are written to
                            ' row 0 of flx_ETotals.
                            If flx.Name.ToUpper = "FLX_ENTRY" Then

                                'Add the column values by columns and show
                                With flx

                                    ' Columns with field 2 set to "1" are summed over every data
                                    ' row; all other columns get a blank total.
                                    If UserDatas(2) = "1" Then
                                        ' Reset first, because each step reads the previous
                                        ' formatted total back through Val; for example, Amount
                                        ' values 100 and 250.5 with format "0.00" give "350.50".
                                        flx_ETotals(0, adjCol) = CDbl(0)
                                        For adjRow As Integer = 1 To flx.Rows.Count - 1
                                            flx_ETotals(0, adjCol) = Format(CDbl(Val(flx_ETotals(0, adjCol)) + _
                                                    Val(.Item(adjRow, adjCol))), flx_ETotals.Cols(adjCol).Format)
                                        Next
                                    Else
                                        flx_ETotals(0, adjCol) = ""
                                    End If

                                End With

                            End If

                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            UserDatas = Nothing
            ' The default cursor is restored in Finally, so it also comes back after an error.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


End Class
