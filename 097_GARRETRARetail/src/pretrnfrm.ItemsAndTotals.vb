' Code-behind for a retail entry form that keeps three C1FlexGrid grids in step: item lines in
' flx_Entry, a one-row totals strip in flx_ETotals, and add/less charges in flx_AddLess. A product
' code is looked up through _Services and copied into an entry row. Per-column formulas are then
' evaluated and column sums written to the totals strip. Row removal and add/less edits both end
' by calling CalculateNETAmount, so the net amount label follows every change. FindNextEditableCol
' drives keyboard navigation by returning either a column index or a negative code telling the
' caller to add a row or move down.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports ExpressionEv

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Fills grid row mRow from the purchase record for pCode. Returns True if at least one
    ''' returned record was accepted into the row, and False for an empty code, an unknown code,
    ''' declined stock prompts or any error. When several records come back, each accepted one
    ''' overwrites the same row, so the last accepted record wins.
    ''' </summary>
    Private Function GetItemData(ByVal mRow As Integer, ByVal pCode As String) As Boolean

        GetItemData = False
        Dim sqlDt As New DataTable
        Dim mSQL_Query As String = ""
        Try
            Cursor = Cursors.WaitCursor

            ' The Finally block still runs after this Exit Function, so the cursor is restored and
            ' the empty table disposed.
            If pCode.Trim.Length = 0 Then
                XtraMessageBox.Show("Product Code not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' A 10-character code is left-padded with six zeros to 16 characters, e.g.
            ' "1234567890" becomes "0000001234567890"; codes of any other length are passed on
            ' unchanged.
            If pCode.Length = 10 Then
                pCode = Replace(Space(6), " ", "0") & pCode
            End If

            sqlDt = _Services.GetRetailPurchaseData(pCode, _COMPANYID, _CONN)

            If sqlDt.Rows.Count > 0 Then
                For Each sqlRow As DataRow In sqlDt.Rows
                    ' When BALANCE is below QTY the user must confirm with Yes (No is the default
                    ' button). Declining leaves the row untouched and does not set the result for
                    ' this record.
                    If Val(sqlRow("BALANCE")) < Val(sqlRow("QTY")) Then
                        If XtraMessageBox.Show("Out of Stock. Do you want to continue?", My.Application.Info.Title & " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                            For Each dtCol As DataColumn In sqlDt.Columns
                                ' Only result columns accepted by SearchColumns are copied; the
                                ' rest of the record is ignored apart from PARTYID below.
                                If SearchColumns(dtCol.ColumnName) Then

                                    Select Case dtCol.ColumnName.ToUpper

                                        Case Is = "UID"
                                            flx_Entry(mRow, dtCol.ColumnName) = sqlRow("TRNASID")

                                        Case Is = "PUR_BAL_MTRS"
                                            flx_Entry(mRow, dtCol.ColumnName) = sqlRow("BALANCE")

                                        Case Is = "PUR_BILL_ID"
                                            flx_Entry(mRow, dtCol.ColumnName) = sqlRow("BILLTRANSID")

                                        ' Whichever of RATE or ACITEMRATE is met, both grid cells
                                        ' are written together, taking PRATE when it is non-zero
                                        ' and the record's RATE otherwise.
                                        Case Is = "RATE", "ACITEMRATE"
                                            If Val(sqlRow("PRATE")) <> 0 Then
                                                flx_Entry(mRow, "ACITEMRATE") = sqlRow("PRATE")
                                                flx_Entry(mRow, "RATE") = sqlRow("PRATE")
                                            Else
                                                flx_Entry(mRow, "ACITEMRATE") = sqlRow("RATE")
                                                flx_Entry(mRow, "RATE") = sqlRow("RATE")
                                            End If

                                        ' A new line always starts at a quantity of 1, whatever
                                        ' the record's QTY holds.
                                        Case Is = "QTY"
                                            flx_Entry(mRow, dtCol.ColumnName) = 1

                                        Case Else
                                            flx_Entry(mRow, dtCol.ColumnName) = sqlRow(dtCol.ColumnName)
                                    End Select

                                End If
                            Next

                            ' The party picker gets the record's party in both EditValue and Tag.
                            lueParty.EditValue = sqlRow("PARTYID")
                            lueParty.Tag = sqlRow("PARTYID")
                            GetItemData = True
                        End If
                    Else
                        For Each dtCol As DataColumn In sqlDt.Columns
                            If SearchColumns(dtCol.ColumnName) Then

                                Select Case dtCol.ColumnName.ToUpper

                                    Case Is = "UID"
                                        flx_Entry(mRow, dtCol.ColumnName) = sqlRow("TRNASID")

                                    Case Is = "PUR_BAL_MTRS"
                                        flx_Entry(mRow, dtCol.ColumnName) = sqlRow("BALANCE")

                                    Case Is = "PUR_BILL_ID"
                                        flx_Entry(mRow, dtCol.ColumnName) = sqlRow("BILLTRANSID")

                                    Case Is = "RATE", "ACITEMRATE"
                                        If Val(sqlRow("PRATE")) <> 0 Then
                                            flx_Entry(mRow, "ACITEMRATE") = sqlRow("PRATE")
                                            flx_Entry(mRow, "RATE") = sqlRow("PRATE")
                                        Else
                                            flx_Entry(mRow, "ACITEMRATE") = sqlRow("RATE")
                                            flx_Entry(mRow, "RATE") = sqlRow("RATE")
                                        End If

                                    Case Is = "QTY"
                                        flx_Entry(mRow, dtCol.ColumnName) = 1

                                    Case Else
                                        flx_Entry(mRow, dtCol.ColumnName) = sqlRow(dtCol.ColumnName)
                                End Select

                            End If
                        Next

                        lueParty.EditValue = sqlRow("PARTYID")
                        lueParty.Tag = sqlRow("PARTYID")
                        GetItemData = True
                    End If
                Next
            Else
                XtraMessageBox.Show("Product Code does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetItemData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            sqlDt.Dispose()
            Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Removes either every selected row (mrRow left at 0, which is the header row and so never a
    ''' real target) or the single row mrRow. It then recomputes the dependent figures.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            ' With only the header row left there is nothing to remove, but the Finally block
            ' still runs and resets the totals.
            If flx.Rows.Count <= 1 Then Exit Sub

            If mrRow = 0 Then
                Cursor = Cursors.WaitCursor

                With flx
                    ' Redraw is suspended while rows are removed in bulk and turned back on in the
                    ' Catch as well, so the grid is not left frozen after an error.
                    .Redraw = False
                    For Each lrSelected As C1.Win.C1FlexGrid.Row In .Rows.Selected
                        .Rows.Remove(lrSelected.Index)
                    Next
                    .Redraw = True
                End With
            Else
                flx.Rows.Remove(mrRow)
            End If

        Catch ex As Exception
            flx.Redraw = True
            XtraMessageBox.Show("[RemoveSelectedRows]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            'Additional Code Lines.
            SetGrdSrNos(flx)
            Cursor = Cursors.Default
            ' The recalculation always walks flx_Entry, whichever grid was passed in. Every
            ' remaining row is re-evaluated and the net amount recomputed after each row.
            If flx_Entry.Rows.Count > 1 Then
                For i As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(i)
                    CalculateNETAmount(True)
                Next
            Else
                ' With no item rows left, each totals cell is blanked and both net amounts and the
                ' label are reset to zero.
                For j As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals(0, j) = ""
                Next
                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                lbl_NetAmt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Looks right of currentCol for the first visible cell whose displayed back colour differs
    ''' from _BCKCOLOR, which marks non-editable cells. It returns that column index, or -2 when
    ''' none is found on the last row, or -3 when none is found on an earlier row.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        ' -1 is replaced by -2 or -3 below, so it only survives to the return when an exception is
        ' raised first.
        Dim mNextCol As Integer = -1
        With flxGrd
            Try
                If currentCol = .Cols.Count - 1 Then
                    mNextCol = -1
                Else

                    For j As Integer = currentCol + 1 To .Cols.Count - 1
                        If .Cols(j).Visible = True Then
                            ' Example with columns 0 to 4 and currentCol 2: if column 3 is hidden
                            ' and column 4 is visible with another colour, the result is 4.
                            If flxGrd.GetCellRange(currentRow, j).StyleDisplay.BackColor <> _BCKCOLOR Then
                                mNextCol = j
                                Exit For
                            End If
                        End If
                    Next
                End If

                If mNextCol < 0 Then
                    If currentRow = .Rows.Count - 1 Then
                        mNextCol = -2
                    Else
                        ' -3 for Row+1
                        mNextCol = -3
                    End If
                End If

            Catch ex As Exception
                XtraMessageBox.Show("[FindNextEditableCol]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
            End Try
        End With
        Return mNextCol
    End Function


    ''' <summary>
    ''' Recomputes the formula columns of row mRow and rebuilds every total in the totals strip.
    ''' Each column's UserData must hold at least four "|"-separated parts: part 1 controls zeroing
    ''' of Amount, part 2 set to "1" marks the column for summing, and part 3 is the formula.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim userData() As String = Nothing
        Try

            With flx_Entry
                Cursor = Cursors.WaitCursor

                ' Columns are processed left to right against the grid itself, so a formula that
                ' reads a column to its left sees the value computed earlier in this same pass.
                For j As Integer = 1 To .Cols.Count - 1
                    If .Cols(j).Visible Then
                        ' A column without UserData is skipped entirely, so its totals cell is
                        ' neither summed nor cleared.
                        If Not IsNothing(.Cols(j).UserData) Then
                            userData = .Cols(j).UserData.ToString.Split("|")

                            If userData(3).Trim.Length > 0 Then

                                ' Formulas starting with "IIF{" (any case) are treated as decision
                                ' expressions; all other formulas go to EvaluateExpression, except
                                ' on the Rate column.
                                If Mid(userData(3).ToString, 1, 4).ToUpper = "IIF{" Then

                                    If .Cols(j).Name.ToUpper = "Amount".ToUpper Then

                                        ' Amount is only calculated when the grid has a RATE
                                        ' column and this row's Rate is above zero. Otherwise it
                                        ' is forced to 0 when part 1 is "0" and left as it was in
                                        ' every other case.
                                        If FindColumn("RATE") >= 0 Then
                                            'IF RATE VALUE ='O' THE SKIP AMOUNT COLUMN CALCULATION.

                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry(mRow, j) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, userData(3)), .Cols(j).Format)
                                            Else
                                                If userData(1) = "0" Then
                                                    .Item(mRow, "Amount") = 0
                                                End If
                                            End If

                                        End If
                                    Else
                                        flx_Entry(mRow, j) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, userData(3)), .Cols(j).Format)
                                    End If
                                Else
                                    If .Cols(j).Name.ToUpper = "Rate".ToUpper Then

                                        ' For a non-IIF formula the Rate column is computed by
                                        ' ComputeItemVATRate rather than by its formula text.
                                        flx_Entry(mRow, j) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, j, "30/06/2017", 0), .Cols(j).Format)

                                    ElseIf .Cols(j).Name.ToUpper = "Amount".ToUpper Then

                                        If FindColumn("RATE") >= 0 Then
                                            'IF RATE VALUE ='O' THE SKIP AMOUNT COLUMN CALCULATION.

                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry(mRow, j) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, userData(3), "", 0, 0, False), .Cols(j).Format)
                                            Else
                                                If userData(1) = "0" Then
                                                    .Item(mRow, "Amount") = 0
                                                End If
                                            End If

                                        End If
                                    Else
                                        flx_Entry(mRow, j) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, userData(3), "", 0, 0, False), .Cols(j).Format)
                                    End If

                                End If

                            End If

                            ' The total is rebuilt from zero over every data row, not only mRow,
                            ' and formatted with the totals column's format; e.g. row values 10
                            ' and 2.5 give 12.5.
                            If userData(2) = "1" Then
                                flx_ETotals(0, j) = 0.0#
                                For r As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals(0, j) = Format(Val(flx_ETotals(0, j)) + Val(.Item(r, j)), flx_ETotals.Cols(j).Format)
                                Next
                            Else
                                flx_ETotals(0, j) = ""
                            End If

                        End If
                    End If
                Next

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[EvaluatateFormulaAndTotals]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs even after an error, so the label always shows the current Amount total (or 0
            ' when that cell is blank).
            lbl_NetAmt.Text = Val(flx_ETotals.GetDataDisplay(0, "amount")).ToString(COMPANY_DESIMALS_FORMAT)
            userData = Nothing
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown

        ' Insert appends a new item row.
        If e.KeyCode = Windows.Forms.Keys.Insert Then InsertNewRowAtLast(flx_Entry)

        ' Shift+Delete removes the selected item rows.
        If e.Shift And e.KeyCode = Windows.Forms.Keys.Delete Then
            RemoveSelectedRows(flx_Entry)
        End If

    End Sub

    Private Sub flx_Entry_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' Keeps the totals strip column the same width as the entry column above it, which
            ' relies on both grids having matching column indexes.
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            XtraMessageBox.Show("[ResizeColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Validates an edited add/less cell, recalculates the net amount and then moves focus. Edits
    ''' on the header row, or while only the header exists, are ignored.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub

                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(True)
                ElseIf e.Col = flxALCols.Description Then
                    ' A non-empty description is looked up and then recalculated. Focus goes back
                    ' to Description if CalculateNETAmount fails, or on to RateAmount if it
                    ' succeeds, skipping the general navigation below.
                    If .Item(e.Row, e.Col) <> "" And Not IsNothing(.Item(e.Row, e.Col)) Then
                        SearchAddLessDescription(.Item(e.Row, flxALCols.Description), e.Row)
                        If CalculateNETAmount(True) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        Else
                            .Col = flxALCols.RateAmount
                            Exit Sub
                        End If
                    Else
                        MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                ElseIf e.Col = flxALCols.RateAmount Then
                    ' Zero or negative values are rejected and focus stays on the cell.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    ' For Percentage rows the value is capped at 100: 100 is accepted, while 150
                    ' is reset to 0 and rejected.
                    ElseIf .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                        If .Item(e.Row, e.Col) > 100 Then
                            .Item(e.Row, e.Col) = 0
                            MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                            .Col = e.Col
                            Exit Sub
                        Else
                            If CalculateNETAmount(True) = False Then
                                .Col = flxALCols.Description
                                Exit Sub
                            End If
                        End If
                    Else
                        If CalculateNETAmount(True) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    If CalculateNETAmount(True) = False Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                End If

                ' Reached only after a successful edit, or after an edit to a column not handled
                ' above, and picks the next cell from FindNextEditableCol's result.
                Dim nextEditableCol As Integer = -1
                nextEditableCol = FindNextEditableCol(flx_AddLess, e.Row, e.Col)
                Select Case nextEditableCol
                    ' -1 (only after an error in the search) and -2 (last row) both append a row
                    ' and start it at Description.
                    Case -1
                        InsertNewRowAtLast(flx_AddLess)
                        .Col = flxALCols.Description

                    Case -2
                        InsertNewRowAtLast(flx_AddLess)
                        .Col = flxALCols.Description

                    ' -3 means no editable cell remains on this row, so focus moves to Description
                    ' on the next row.
                    Case -3
                        .Row = e.Row + 1
                        .Col = flxALCols.Description

                    Case Else
                        .Col = nextEditableCol

                End Select
                nextEditableCol = 0

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[AddLess_AfterEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Serial numbers are reapplied on every exit path, including the early Exit Sub calls.
            SetGrdSrNos(flx_AddLess)

        End Try
    End Sub

    ''' <summary>
    ''' Puts the entry grid's focus on the desc1 column for manual entry, or on the uid column in
    ''' barcode mode, and falls back to column 1 when that column is not found.
    ''' </summary>
    Private Sub FocusToColumn()
        With flx_Entry
            If BARCODE_ENTRY = False Then
                .Col = IIf(FindColumn("desc1") < 0, 1, FindColumn("desc1"))
            Else
                .Col = IIf(FindColumn("uid") < 0, 1, FindColumn("uid"))
            End If
        End With
    End Sub

End Class
