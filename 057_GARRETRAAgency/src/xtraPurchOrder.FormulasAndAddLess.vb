' Keeps the purchase order's item grid and add/less grid consistent while the user edits them.
' Per-column formulas kept in each column's UserData recompute a row and refresh the totals grid.
' Validation, next-column navigation and row appending keep the user moving through the editable
' cells. AfterEdit on the add/less grid recalculates the net amount, picks the next cell with
' MoveToNextCol, and appends a row through InsertNewRowAtLast, which validates every row first.
' Serial numbers are rewritten after each such step.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Partial Public Class xtraPurchOrder
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Functions "
    ''' <summary>
    ''' Recomputes every visible formula column of row mRow, then re-sums each column flagged for
    ''' totals into row 0 of flxTotal. UserData is split on "|", and parts 1, 2 and 3 are read, so
    ''' it needs at least four parts. For example, "x|0|1|Qty*Rate" reads as zero-amount flag "0",
    ''' totals flag "1" and formula "Qty*Rate". With fewer parts, the indexing error lands in the
    ''' Catch and stops the loop part-way.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim strarr() As String = Nothing
        Try
            With Me.flxEntry 'Entry Grid
                Me.Cursor = Cursors.WaitCursor

                For ctr As Integer = 1 To .Cols.Count - 1
                    If .Cols(ctr).Visible = True Then
                        If Not IsNothing(.Cols(ctr).UserData) Then
                            strarr = .Cols(ctr).UserData.ToString.Split("|"c)
                            If strarr(3).Trim.Length > 0 Then
                                ' A formula whose first four characters are "IIF{", in any case,
                                ' goes to the multi-decision evaluator. Any other formula goes to
                                ' the plain expression evaluator.
                                If Mid(strarr(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    ' Amount is only recalculated when a Rate column exists. With
                                    ' a positive rate the formula is applied. Otherwise Amount is
                                    ' forced to 0, but only if part 1 of UserData is "0"; any
                                    ' other value leaves the entered amount in place.
                                    If .Cols(ctr).Name.ToUpper = "Amount".ToUpper Then
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                .Item(mRow, ctr) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flxEntry, mRow, strarr(3)), .Cols(ctr).Format)
                                            Else
                                                If strarr(1) = "0" Then .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        .Item(mRow, ctr) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flxEntry, mRow, strarr(3)), .Cols(ctr).Format)
                                    End If
                                Else
                                    ' In the non-IIF branch, the Rate column ignores its own
                                    ' formula text and is filled by ComputeItemVATRate for this
                                    ' row and column.
                                    If .Cols(ctr).Name.ToUpper = "Rate".ToUpper Then
                                        .Item(mRow, ctr) = Format(EvaluatEv.ComputeItemVATRate(flxEntry, mRow, ctr, "30/06/2017", 0), .Cols(ctr).Format)
                                    ElseIf .Cols(ctr).Name.ToUpper = "Amount".ToUpper Then
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                .Item(mRow, ctr) = Format(EvaluatEv.EvaluateExpression(flxEntry, mRow, strarr(3), "", 0, 0, False), .Cols(ctr).Format)
                                            Else
                                                If strarr(1) = "0" Then .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        .Item(mRow, ctr) = Format(EvaluatEv.EvaluateExpression(flxEntry, mRow, strarr(3), "", 0, 0, False), .Cols(ctr).Format)
                                    End If
                                End If

                            End If
                            ' Totals are rebuilt from scratch on each call by summing Val of every
                            ' data row from row 1 on. Non-numeric cells add 0. The same column
                            ' index is used in flxTotal, so its columns must line up with
                            ' flxEntry. Columns not flagged "1" get a blank total.
                            If strarr(2) = "1" Then
                                flxTotal.Item(0, ctr) = 0.0
                                For rwCtr As Integer = 1 To .Rows.Count - 1
                                    flxTotal.Item(0, ctr) = Format(Val(flxTotal.Item(0, ctr)) + Val(.Item(rwCtr, ctr)), flxTotal.Cols(ctr).Format)
                                Next rwCtr
                            Else
                                flxTotal.Item(0, ctr) = ""
                            End If
                        End If
                    End If
                Next ctr
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[EvaluatateFormulaAndTotals]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The cursor is restored here so it is reset even when an evaluation throws.
            strarr = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive search by column name across all columns, including column 0. It returns
    ''' the first match, or -1 when nothing matches.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        Dim mResult As Integer = -1
        Try
            With Me.flxEntry
                For ctr As Integer = 0 To .Cols.Count - 1
                    If .Cols(ctr).Name.ToUpper = sColName.ToUpper Then
                        mResult = ctr
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FindColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mResult
    End Function

    ''' <summary>
    ''' Returns the next column after mccol that is visible and whose cell back color differs from
    ''' _BCKCOLOR. The last column acts as an end marker and is never returned. Reaching it gives -1
    ''' on the last row, so the caller appends a row, or -2 on any other row, so the caller moves
    ''' down. Example with columns 0–5 from column 2: if column 3 is hidden and column 4 is
    ''' editable, the result is 4. If columns 3 and 4 are both skipped, the result is -1 or -2.
    ''' Exceptions are swallowed, returning whatever was found so far.
    ''' </summary>
    Private Function MoveToNextCol(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        Dim mResult As Integer = 0
        Dim bSetVal As Boolean = False
        Dim oRng As CellRange
        Try
            With flx
                For Ctr As Integer = mccol + 1 To .Cols.Count - 1
                    If Ctr = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            mResult = -1
                        Else
                            mResult = -2
                        End If
                    Else
                        ' Skipped columns recurse from that column, but the loop still continues.
                        ' A later iteration therefore overwrites the recursive result unless an
                        ' Exit For is reached.
                        If .Cols(Ctr).Visible = False Then
                            mResult = MoveToNextCol(flx, mcrow, Ctr)
                        Else
                            oRng = .GetCellRange(mcrow, Ctr)
                            If oRng.StyleDisplay.BackColor <> _BCKCOLOR Then
                                mResult = Ctr
                                Exit For
                            Else
                                mResult = MoveToNextCol(flx, mcrow, Ctr)
                            End If
                            oRng = Nothing
                        End If
                    End If

                Next Ctr
            End With
        Catch ex As Exception
        End Try
        Return mResult
    End Function

    ''' <summary>
    ''' Appends a row only after every existing row passes validation. The grid is chosen by control
    ''' name: any grid not named FLXENTRY is treated as the add/less grid. The new row gets the
    ''' cursor in its description column.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim mRow As Integer = 0
        Try
            If flx.Name.ToUpper = "FLXENTRY" Then
                If ValBillEntryRow() = True Then
                    mRow = flx.Rows.Add.Index
                    flx.Row = mRow
                    flxEntry.Col = flxEntry.Cols("Desc1").Index
                    flxEntry.Focus()
                End If
            Else ' Add Less Grid
                If ValAddLessEntryRow() = True Then
                    mRow = flx.Rows.Add.Index
                    flx.Row = mRow
                    FLXADDLESS.Col = flxALCols.Description
                    FLXADDLESS.Focus()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRowAtLast]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Serial numbers are renumbered in Finally, so they are refreshed even when validation
            ' fails and no row is added.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks every data row of the item grid. Description must be non-blank, and Rate and Amount
    ''' must be non-zero. On the first failure it shows a message, moves the cursor to the offending
    ''' cell and returns False. Only the other columns' Case Else sets the result to True.
    ''' </summary>
    Private Function ValBillEntryRow() As Boolean
        Dim bValEntry As Boolean = False
        Try
            With flxEntry
                ' A count of 1 means only row 0 exists. Loops here start at row 1, so there is
                ' nothing to check.
                If .Rows.Count > 1 Then

                    For iRowIdx As Integer = 1 To .Rows.Count - 1
                        For iColIdx As Integer = 1 To .Cols.Count - 1
                            Select Case .Cols(iColIdx).Name.ToUpper
                                Case Is = "DESC1"
                                    If .GetDataDisplay(iRowIdx, iColIdx).Trim.Length = 0 Then
                                        bValEntry = False
                                        XtraMessageBox.Show("Product not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = iRowIdx
                                        .Col = iColIdx
                                        .Focus()
                                        Exit Function
                                    End If
                                Case Is = "RATE"
                                    If Val(.GetDataDisplay(iRowIdx, iColIdx)) = 0 Then
                                        bValEntry = False
                                        XtraMessageBox.Show("Product rate not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = iRowIdx
                                        .Col = iColIdx
                                        .Focus()
                                        Exit Function
                                    End If
                                Case Is = "AMOUNT"
                                    If Val(.GetDataDisplay(iRowIdx, iColIdx)) = 0 Then
                                        bValEntry = False
                                        XtraMessageBox.Show("Product amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = iRowIdx
                                        ' For a zero amount, focus goes to the Rate column when
                                        ' one exists, since Amount is derived from it during
                                        ' recalculation.
                                        If IsColumnExisted("rate") = False Then
                                            .Col = iColIdx
                                        Else
                                            .Col = .Cols("rate").Index
                                        End If

                                        .Focus()
                                        Exit Function
                                    End If
                                Case Else
                                    bValEntry = True
                            End Select
                        Next iColIdx
                    Next iRowIdx
                Else
                    bValEntry = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValBillEntryRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bValEntry
    End Function

    ''' <summary>
    ''' Same scheme as ValBillEntryRow, but for the add/less grid, matching columns by flxALCols
    ''' index rather than by name. It requires a non-blank description, a non-zero rate/amount and a
    ''' non-zero output amount.
    ''' </summary>
    Private Function ValAddLessEntryRow() As Boolean
        Dim bValEntry As Boolean = False
        Try
            With FLXADDLESS
                If .Rows.Count > 1 Then
                    For iRowIdx As Integer = 1 To .Rows.Count - 1
                        For iColIdx As Integer = 1 To .Cols.Count - 1
                            Select Case .Cols(iColIdx).Index
                                Case flxALCols.Description
                                    If .GetDataDisplay(iRowIdx, iColIdx).Trim.Length = 0 Then
                                        bValEntry = False
                                        XtraMessageBox.Show("Invalid Add/Less Description.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = iRowIdx
                                        .Col = iColIdx
                                        .Focus()
                                        Exit Function
                                    End If
                                Case flxALCols.RateAmount
                                    If Val(.GetDataDisplay(iRowIdx, iColIdx)) = 0 Then
                                        bValEntry = False
                                        XtraMessageBox.Show("Invalid Rate or Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = iRowIdx
                                        .Col = iColIdx
                                        .Focus()
                                        Exit Function
                                    End If
                                Case flxALCols.ALAmount
                                    If Val(.GetDataDisplay(iRowIdx, iColIdx)) = 0 Then
                                        bValEntry = False
                                        XtraMessageBox.Show("Invalid output Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Row = iRowIdx
                                        .Col = iColIdx
                                        .Focus()
                                        Exit Function
                                    End If
                                Case Else
                                    bValEntry = True
                            End Select
                        Next iColIdx
                    Next iRowIdx
                Else
                    bValEntry = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValAddLessEntryRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bValEntry
    End Function

    ''' <summary>
    ''' Writes 1-based, three-digit serials into the "srno" column. Row 7 gets "007"; row 1234 gets
    ''' "1234", because the format pads but never truncates. The grid must have a column named
    ''' "srno".
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flx
                'Set Grid Sr Nos
                For ctr As Integer = 1 To .Rows.Count - 1
                    .Item(ctr, "srno") = ctr.ToString("000")
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdSrNos]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region " Events Of FlexAddLess "
    ''' <summary>
    ''' Recalculates the net amount after an add/less cell is edited, then advances the cursor. A
    ''' False result from CalculateNETAmount leaves the cursor on the edited cell. A zero or
    ''' negative rate/amount shows a message and stops before any recalculation or navigation.
    ''' </summary>
    Private Sub flxAddLess_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXADDLESS.AfterEdit
        Dim mCol As Integer = -1
        Try
            With FLXADDLESS
                If .Rows.Count <= 1 Then Exit Sub
                Select Case e.Col
                    Case flxALCols.Description
                        ' The net amount is recalculated here only when GetAddLessMstEntries
                        ' returns False.
                        If GetAddLessMstEntries(e.Row) = False Then
                            If CalculateNETAmount(False) = False Then Exit Sub
                        End If

                    Case flxALCols.PostInAC
                        CalculateNETAmount(False)

                    Case flxALCols.RateAmount
                        If Val(.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                            MessageBox.Show("Invalid Rate/Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If CalculateNETAmount(False) = False Then
                            ' A failed recalculation after a rate change sends the user back to
                            ' the description column.
                            .Col = flxALCols.Description
                            Exit Sub
                        End If

                    Case flxALCols.OnAmount
                        If CalculateNETAmount(False) = False Then Exit Sub
                End Select
                mCol = MoveToNextCol(Me.FLXADDLESS, e.Row, e.Col)
                ' -2 means the edited row is not the last one, so the cursor drops to the next
                ' row's description. -1 means it is the last row, so a new row is appended once
                ' all rows validate.
                If mCol = -2 Then
                    .Row = e.Row + 1
                    .Col = flxALCols.Description
                ElseIf mCol = -1 Then
                    InsertNewRowAtLast(Me.FLXADDLESS)
                Else
                    .Col = mCol
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FLX-AL_AEDT]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            SetGrdSrNos(Me.FLXADDLESS)
        End Try

    End Sub

    ''' <summary>
    ''' Controls which add/less cells may be edited. Columns other than Description stay locked
    ''' until the row has a non-zero TransID, and columns whose display back color is _BCKCOLOR stay
    ''' locked too. A "TDS" behavior, in any case, then overrides both rules. PostInAC is locked and
    ''' every other column is unlocked, even on a row without a TransID.
    ''' </summary>
    Private Sub flxAddLess_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXADDLESS.BeforeEdit

        If e.Col <> flxALCols.Description Then
            If Val(Me.FLXADDLESS.GetDataDisplay(e.Row, flxALCols.TransID)) = 0 Then
                e.Cancel = True
            ElseIf Me.FLXADDLESS.Cols(e.Col).StyleDisplay.BackColor = Me._BCKCOLOR Then
                e.Cancel = True
            End If
        End If
        If Not IsNothing(FLXADDLESS.Item(e.Row, flxALCols.Behavior)) Then
            If FLXADDLESS.Item(e.Row, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                If e.Col = flxALCols.PostInAC Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter (character 13) while on the PostInAC column moves the cursor one column to
    ''' the right.
    ''' </summary>
    Private Sub flxAddLess_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FLXADDLESS.KeyPress

        If Asc(e.KeyChar) = 13 Then  'pressed enter
            If Me.FLXADDLESS.Col = flxALCols.PostInAC Then
                Me.FLXADDLESS.Col += 1
            End If

        End If
    End Sub

#End Region
End Class
