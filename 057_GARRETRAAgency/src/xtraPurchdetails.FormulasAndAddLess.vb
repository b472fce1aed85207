' Recalculates formula columns and column totals on the item grid, and drives data entry on both
' the item grid and the add/less grid: moving to the next editable cell, validating rows before a
' new one is added, and renumbering serial numbers. Each item-grid column carries its rules in
' UserData as a pipe-delimited string. Field 1 is a zero-amount flag, field 2 turns on the column
' total, and field 3 holds the formula. On the add/less grid, an edit triggers CalculateNETAmount
' and then MoveToNextCol. A -1 result appends a row through InsertNewRowAtLast, which first
' validates every existing row. Cells whose display back colour equals _BCKCOLOR are treated as
' locked, both when moving between cells and in BeforeEdit.
Imports DevExpress.XtraEditors

Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' For a single row, walks the visible columns from index 1 upward, writes each column's
    ''' evaluated formula value formatted with the column's Format, and then refreshes that column's
    ''' total in row 0 of flxTotal. Because columns are processed in index order, a formula sees
    ''' values already recomputed in this pass for columns to its left, but the old values for
    ''' columns to its right. Any exception shows a message and abandons the remaining columns.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim sArr As String()
        Try
            With flxEntry
                Me.Cursor = Cursors.WaitCursor
                For lc As Integer = 1 To .Cols.Count - 1
                    If .Cols(lc).Visible = True Then
                        If IsNothing(.Cols(lc).UserData) = False Then
                            ' The UserData string must split into at least four fields, because
                            ' indexes 1, 2 and 3 are read without a length check.
                            sArr = .Cols(lc).UserData.ToString().Split("|"c)
                            If sArr(3).Trim.Length > 0 Then
                                ' Formulas starting with "IIF{" (compared case-insensitively) go
                                ' to the multiple-decision evaluator; all other formulas are
                                ' chosen by column name below.
                                If Mid(sArr(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(lc).Name.ToUpper = "Amount".ToUpper Then
                                        ' Amount is only evaluated when a Rate column exists and
                                        ' the row's rate is positive. Otherwise, if field 1 is
                                        ' "0", the amount is forced to 0; if not, the existing
                                        ' amount is kept. With no Rate column at all, Amount is
                                        ' left untouched.
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                .Item(mRow, lc) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flxEntry, mRow, sArr(3)), .Cols(lc).Format)
                                            ElseIf sArr(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        .Item(mRow, lc) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flxEntry, mRow, sArr(3)), .Cols(lc).Format)
                                    End If
                                ' The Rate column does not evaluate its formula text here; it is
                                ' computed by ComputeItemVATRate using the bill date text. The
                                ' formula field still has to be non-empty to reach this branch.
                                ElseIf .Cols(lc).Name.ToUpper = "Rate".ToUpper Then
                                    .Item(mRow, lc) = Format(EvaluatEv.ComputeItemVATRate(flxEntry, mRow, lc, TXT_BIL_DT.Text, 0), .Cols(lc).Format)
                                ElseIf .Cols(lc).Name.ToUpper = "Amount".ToUpper Then
                                    If FindColumn("RATE") >= 0 Then
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            .Item(mRow, lc) = Format(EvaluatEv.EvaluateExpression(flxEntry, mRow, sArr(3), , , , False), .Cols(lc).Format)
                                        ElseIf sArr(1) = "0" Then
                                            .Item(mRow, "Amount") = 0
                                        End If
                                    End If
                                Else
                                    .Item(mRow, lc) = Format(EvaluatEv.EvaluateExpression(flxEntry, mRow, sArr(3), , , , False), .Cols(lc).Format)
                                End If
                            End If
                            ' When field 2 is "1", the total is rebuilt from zero over every data
                            ' row, not just mRow, so repeated calls do not accumulate. For
                            ' example, cells of 10.5 and 4.5 give 15, formatted with flxTotal's
                            ' column format. Val treats non-numeric text as 0. Columns without the
                            ' flag have their total cell blanked.
                            If sArr(2) = "1" Then
                                flxTotal.Item(0, lc) = 0.0
                                For nRow As Integer = 1 To .Rows.Count - 1
                                    flxTotal.Item(0, lc) = Format(Val(flxTotal.Item(0, lc)) + Val(.Item(nRow, lc)), flxTotal.Cols(lc).Format)
                                Next
                            Else
                                flxTotal.Item(0, lc) = ""
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[EvaluatateFormulaAndTotals]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            sArr = Nothing
            ' Runs in Finally so the wait cursor set at the start is cleared even after an error.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive linear search of the item grid's columns starting at index 0. The first
    ''' match wins, and -1 means no column has that name, which is why callers test for &gt;= 0.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        Dim ColNo As Integer = -1
        Try
            With flxEntry
                For lc As Integer = 0 To .Cols.Count - 1
                    If .Cols(lc).Name.ToUpper = sColName.ToUpper Then
                        ColNo = lc
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FindColumn]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return ColNo
    End Function

    ''' <summary>
    ''' Returns the first column to the right of mccol in row mcrow that is visible and whose cell
    ''' back colour differs from _BCKCOLOR. Reaching the last column returns -1 when mcrow is the
    ''' last row and -2 otherwise, and the last column itself is never returned as a target. Results
    ''' of the recursive calls are overwritten as the loop continues, so the outcome is either an
    ''' editable index or one of those two codes. Example: with columns 0 to 5 and mccol 2, a hidden
    ''' column 3 and a locked column 4 lead to column 5, giving -2 on a middle row. If mccol is
    ''' already the last column, the loop never runs and 0 is returned. Errors are swallowed
    ''' silently.
    ''' </summary>
    Private Function MoveToNextCol(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        Dim ccol As Integer = 0
        Try
            With flx
                For lc As Integer = mccol + 1 To .Cols.Count - 1
                    If lc = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            ccol = -1
                        Else
                            ccol = -2
                        End If
                    ElseIf .Cols(lc).Visible = False Then
                        ccol = MoveToNextCol(flx, mcrow, lc)
                    Else
                        With .GetCellRange(mcrow, lc)
                            If .StyleDisplay.BackColor <> _BCKCOLOR Then
                                ccol = lc
                                Exit For
                            Else
                                ccol = MoveToNextCol(flx, mcrow, lc)
                            End If
                        End With
                    End If
                Next
            End With
        Catch ex As Exception
        End Try
        Return ccol
    End Function

    ''' <summary>
    ''' Chooses the grid by its Name. Before adding a row it validates every existing row of that
    ''' grid, and on success it places the cursor on the description column of the new row. Serial
    ''' numbers are reapplied in Finally, whether or not a row was added.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim sRow As Integer = 0
        Try
            If flx.Name.ToUpper = "FLXENTRY" Then
                If ValBillEntryRow() = True Then
                    sRow = flx.Rows.Add().Index
                    flx.Row = sRow
                    flxEntry.Col = flxEntry.Cols("Desc1").Index
                    flxEntry.Focus()
                End If
            Else
                If ValAddLessEntryRow() Then
                    sRow = flx.Rows.Add.Index
                    flx.Row = sRow
                    FLXADDLESS.Col = flxALCols.Description
                    FLXADDLESS.Focus()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRowAtLast]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks every data row of the item grid. The first blank Desc1, zero Rate or zero Amount
    ''' shows a message, puts the cursor on the offending cell and leaves with False. Passing checks
    ''' do not change the result, so True comes only from Case Else, meaning some other column at
    ''' index 1 or above must be scanned. A grid holding only its header row passes.
    ''' </summary>
    Private Function ValBillEntryRow() As Boolean
        ValBillEntryRow = False
        Try
            With flxEntry
                If .Rows.Count > 1 Then
                    For irow As Integer = 1 To .Rows.Count - 1
                        For i As Integer = 1 To .Cols.Count - 1
                            Select Case .Cols(i).Name.ToUpper
                                Case "DESC1"
                                    If .GetDataDisplay(irow, i).Trim.Length = 0 Then
                                        ValBillEntryRow = False
                                        XtraMessageBox.Show("Product not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = irow
                                        .Col = i
                                        .Focus()
                                        Exit Try
                                    End If
                                Case "RATE"
                                    ' Val of a blank or non-numeric display gives 0, so an empty
                                    ' rate fails here as well.
                                    If Val(.GetDataDisplay(irow, i)) = 0 Then
                                        ValBillEntryRow = False
                                        XtraMessageBox.Show("Product rate not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = irow
                                        .Col = i
                                        .Focus()
                                        Exit Try
                                    End If
                                Case "AMOUNT"
                                    If Val(.GetDataDisplay(irow, i)) = 0 Then
                                        ValBillEntryRow = False
                                        XtraMessageBox.Show("Product amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = irow
                                        ' A zero amount sends the cursor to the rate column when
                                        ' one exists, because Amount is only evaluated when Rate
                                        ' is positive.
                                        If IsColumnExisted("rate") = True Then
                                            .Col = .Cols("rate").Index
                                        Else
                                            .Col = i
                                        End If
                                        .Focus()
                                        Exit Try
                                    End If
                                Case Else
                                    ValBillEntryRow = True
                            End Select
                        Next
                    Next
                Else
                    ValBillEntryRow = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValBillEntryRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Mirrors ValBillEntryRow for the add/less grid, matching columns by their flxALCols index
    ''' instead of by name. A blank description or a zero rate/amount or output amount fails with
    ''' focus on that cell, and True again comes only from Case Else.
    ''' </summary>
    Private Function ValAddLessEntryRow() As Boolean
        ValAddLessEntryRow = False
        Try
            With FLXADDLESS
                If .Rows.Count > 1 Then
                    For irow As Integer = 1 To .Rows.Count - 1
                        For i As Integer = 1 To .Cols.Count - 1
                            Select Case .Cols(i).Index
                                Case flxALCols.Description
                                    If .GetDataDisplay(irow, i).Trim.Length = 0 Then
                                        ValAddLessEntryRow = False
                                        XtraMessageBox.Show("Invalid Add/Less Description.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = irow
                                        .Col = i
                                        .Focus()
                                        Exit Try
                                    End If
                                Case flxALCols.RateAmount
                                    If Val(.GetDataDisplay(irow, i)) = 0 Then
                                        ValAddLessEntryRow = False
                                        XtraMessageBox.Show("Invalid Rate or Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = irow
                                        .Col = i
                                        .Focus()
                                        Exit Try
                                    End If
                                Case flxALCols.ALAmount
                                    If Val(.GetDataDisplay(irow, i)) = 0 Then
                                        ValAddLessEntryRow = False
                                        XtraMessageBox.Show("Invalid output Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = irow
                                        .Col = i
                                        .Focus()
                                        Exit Try
                                    End If
                                Case Else
                                    ValAddLessEntryRow = True
                            End Select
                        Next
                    Next
                Else
                    ValAddLessEntryRow = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValAddLessEntryRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Writes 1-based serial numbers padded to at least three digits into the "srno" column, so row
    ''' 7 gets "007" and row 1234 gets "1234". A grid without that column raises an error that is
    ''' shown as a message.
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flx
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, "srno") = i.ToString("000")
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdSrNos]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After an add/less cell is edited, recalculates the net amount in a way that depends on the
    ''' column, then moves to the next editable cell. When CalculateNETAmount returns False, the
    ''' handler exits and the cursor stays put, although Finally still renumbers the rows.
    ''' </summary>
    Private Sub flxAddLess_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXADDLESS.AfterEdit
        Dim mccol As Integer = -1
        Try
            With FLXADDLESS
                If .Rows.Count > 1 Then
                    Select Case e.Col
                        Case flxALCols.Description
                            ' CalculateNETAmount only runs when GetAddLessMstEntries returns
                            ' False; a True result skips straight to moving the cursor.
                            If GetAddLessMstEntries(e.Row) = False Then
                                If CalculateNETAmount(False) = False Then
                                    Exit Sub
                                End If
                            End If
                        Case flxALCols.PostInAC
                            CalculateNETAmount(False)
                        Case flxALCols.RateAmount
                            ' A rate or amount of zero or less shows a message and keeps the
                            ' cursor on the cell without recalculating.
                            If Val(.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                                MessageBox.Show("Invalid Rate/Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            Else
                                If CalculateNETAmount(False) = False Then
                                    .Col = flxALCols.Description
                                    Exit Sub
                                End If
                            End If
                        Case flxALCols.OnAmount
                            If CalculateNETAmount(False) = False Then
                                Exit Sub
                            End If
                    End Select
                    ' A -2 result means the last column of a non-last row was reached, so e.Row +
                    ' 1 exists and the cursor wraps to its Description. A -1 result on the last
                    ' row appends a row only if every existing row validates.
                    mccol = MoveToNextCol(FLXADDLESS, e.Row, e.Col)
                    If mccol = -2 Then
                        .Row = e.Row + 1
                        .Col = flxALCols.Description
                    ElseIf mccol = -1 Then
                        InsertNewRowAtLast(FLXADDLESS)
                    Else
                        .Col = mccol
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FLX-AL_AEDT]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            SetGrdSrNos(FLXADDLESS)
        End Try
    End Sub

    ''' <summary>
    ''' Cells other than Description stay locked until the row has a nonzero TransID, or while the
    ''' column's own back colour equals _BCKCOLOR. This checks the column style, whereas
    ''' MoveToNextCol checks the cell style.
    ''' </summary>
    Private Sub flxAddLess_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXADDLESS.BeforeEdit
        If e.Col <> flxALCols.Description Then
            If Val(FLXADDLESS.GetDataDisplay(e.Row, flxALCols.TransID)) = 0 Then
                e.Cancel = True
            ElseIf FLXADDLESS.Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                e.Cancel = True
            End If
        End If
        ' The Behavior cell is tested for Nothing before ToString. For a TDS row, PostInAC is
        ' always refused and every other column is allowed, overriding the TransID and colour
        ' checks above.
        If IsNothing(FLXADDLESS.Item(e.Row, flxALCols.Behavior)) = False Then
            If FLXADDLESS.Item(e.Row, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                If e.Col = flxALCols.PostInAC Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End If
        End If
    End Sub

    Private Sub flxAddLess_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FLXADDLESS.KeyPress
        ' Character 13 is Enter. On the PostInAC column it moves the cursor one column to the
        ' right; Enter anywhere else is left to the grid's default handling.
        If Asc(e.KeyChar) = 13 Then
            If FLXADDLESS.Col = flxALCols.PostInAC Then
                With FLXADDLESS
                    .Col += 1
                End With
            End If
        End If
    End Sub

End Class
