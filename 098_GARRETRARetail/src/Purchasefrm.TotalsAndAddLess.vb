' Maintains the purchase form's item-entry grid, its parallel totals grid and the add/less grid of
' extra charges and deductions, recomputing formulas, column totals and the net amount as rows are
' edited, inserted or removed. Entry rows are evaluated by EvaluatateFormulaAndTotals from
' per-column expressions kept in each column's UserData, and flx_ETotals shares column indexes
' with flx_Entry. Add/less rows are filled by SearchAddLessDescription from AddLessDSet, which
' also marks cells locked or editable by back color; FindNextEditableCol reads that color to move
' the cursor after each edit. Most add/less edits call CalculateNETAmount(True), and a False
' result sends the cursor back to the Description column.
Imports GARRETRA.Printing
Imports GARRETRA.Options
Imports GARRETRA.Common
Imports GARRETRA.Validator
Imports DevExpress.XtraEditors.Controls
Imports C1.Win.C1FlexGrid
Imports ExpressionEv
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Removes either every selected row, when mrRow is 0, or the single row mrRow. Row 0 is the
    ''' header, so 0 works as the "use the selection" flag. The Finally block runs even on the early
    ''' exit. It renumbers flx, then refreshes flx_Entry whichever grid was passed: every row is
    ''' re-evaluated with the net amount, or, with only the header left, the totals and net figures
    ''' are cleared.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            ' A count of 1 or less means only the header row is present, so nothing is removed,
            ' but the Finally refresh still happens.
            If flx.Rows.Count <= 1 Then Exit Sub

            If mrRow = 0 Then
                Me.Cursor = Cursors.WaitCursor
                With flx
                    .Redraw = False
                    For Each r As Row In .Rows.Selected
                        .Rows.Remove(r.Index)
                    Next
                    .Redraw = True
                End With
            Else
                flx.Rows.Remove(mrRow)
            End If

        Catch ex As Exception
            ' Redraw is turned back on here because an exception inside the bulk loop would
            ' otherwise leave the grid frozen.
            flx.Redraw = True
            DevExpress.XtraEditors.XtraMessageBox.Show("[RemoveSelectedRows]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
            If flx_Entry.Rows.Count > 1 Then
                For mmRow As Integer = 1 To flx_Entry.Rows.Count - 1
                    ' Each call re-sums whole totals columns, so the totals grid is correct once
                    ' the last row has been evaluated.
                    EvaluatateFormulaAndTotals(mmRow)
                    CalculateNETAmount(True)
                Next
            Else
                ' No item rows remain, so the totals row is blanked and NET_AMOUNT,
                ' ACTUAL_NET_AMOUNT and the net label are zeroed rather than recomputed.
                For I As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals.Item(0, I) = ""
                Next
                NET_AMOUNT = 0.0
                ACTUAL_NET_AMOUNT = 0.0
                Me.lbl_NetAmt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Scans right from currentCol for the first visible column whose cell in currentRow is not
    ''' painted _BCKCOLOR, the back color SearchAddLessDescription gives locked cells. When none is
    ''' found it returns -2 on the last row (the caller appends a row) or -3 otherwise (the caller
    ''' moves down); -1 survives only if an exception occurs first. Example: with columns 0 to 4,
    ''' currentCol 2, column 3 hidden and column 4 locked, it returns -2 on the last row and -3 on
    ''' any earlier row.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim iNextCol As Integer = -1
        Dim CellRng As C1.Win.C1FlexGrid.CellRange
        Try
            With flxGrd
                ' On the last column the scan is skipped and the -1 is remapped below.
                If currentCol = .Cols.Count - 1 Then
                    iNextCol = -1
                Else
                    For i As Integer = currentCol + 1 To .Cols.Count - 1
                        If .Cols(i).Visible = True Then
                            CellRng = flxGrd.GetCellRange(currentRow, i, currentRow, i)
                            If CellRng.StyleDisplay.BackColor <> _BCKCOLOR Then
                                iNextCol = i
                                Exit For
                            End If
                        End If
                    Next
                End If
                If iNextCol < 0 Then
                    If currentRow = .Rows.Count - 1 Then
                        iNextCol = -2
                    Else
                        iNextCol = -3
                    End If
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[FindNextEditableCol]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            CellRng = Nothing
        End Try
        Return iNextCol
    End Function
    ''' <summary>
    ''' Recomputes the formula columns of one entry row, then rebuilds every totalled column of
    ''' flx_ETotals by summing all entry rows. Each visible column's UserData is split on "|":
    ''' tmpArr(3) is the expression, tmpArr(2) = "1" marks the column for summing, and tmpArr(1) =
    ''' "0" zeroes Amount when Rate is not positive. UserData with fewer than four fields raises an
    ''' index error, which the Catch reports.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim tmpArr() As String = Nothing
        Try
            With flx_Entry
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 1 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If Not IsNothing(.Cols(i).UserData) Then
                            '' 'File|Amounts|Dependent?, 1-Yes, 0-No|IIF(x,x,x)
                            tmpArr = .Cols(i).UserData.ToString.Split("|")
                            ' An empty expression leaves the cell as typed, but the column can
                            ' still be totalled below.
                            If tmpArr(3).Trim.Length > 0 Then
                                ' Expressions beginning "IIF{" go to the multi-decision evaluator,
                                ' even for a Rate column. Other expressions go to
                                ' EvaluateExpression, except Rate, which ComputeItemVATRate
                                ' computes.
                                If Mid(tmpArr(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(i).Name.ToUpper = "Amount".ToUpper Then
                                        ' Amount is evaluated only when a Rate column exists and
                                        ' its value is positive. With no Rate column, Amount is
                                        ' left untouched.
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(flx_Entry(mRow, "Rate")) > 0 Then
                                                flx_Entry(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, tmpArr(3)), .Cols(i).Format)
                                            Else
                                                ' With Rate zero or blank, Amount is forced to 0
                                                ' only when tmpArr(1) is "0"; otherwise the existing
                                                ' Amount stays.
                                                If tmpArr(1) = "0" Then
                                                    flx_Entry(mRow, "Amount") = 0
                                                End If
                                            End If
                                        End If
                                    Else
                                        flx_Entry(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, tmpArr(3)), .Cols(i).Format)
                                    End If
                                ElseIf .Cols(i).Name.ToUpper = "Rate".ToUpper Then
                                    flx_Entry(mRow, i) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, i, "30/06/2017", 0), .Cols(i).Format)
                                ElseIf .Cols(i).Name.ToUpper = "Amount".ToUpper Then
                                    If FindColumn("RATE") >= 0 Then
                                        If Val(flx_Entry(mRow, "Rate")) > 0 Then
                                            flx_Entry(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, tmpArr(3), "", 0.0, 0.0, False), .Cols(i).Format)
                                        Else
                                            If tmpArr(1) = "0" Then
                                                flx_Entry(mRow, "Amount") = 0
                                            End If
                                        End If
                                    End If
                                Else
                                    flx_Entry(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, tmpArr(3), "", 0.0, 0.0, False), .Cols(i).Format)
                                End If
                            End If

                            ' The sum covers all rows, not just mRow, and is reformatted at each
                            ' step with the totals column format. Example: amounts 100.50 and
                            ' 49.50 give 150.00 under a two-decimal format.
                            If tmpArr(2) = "1" Then
                                flx_ETotals.Item(0, i) = 0.0
                                For x As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals.Item(0, i) = Format(Val(flx_ETotals(0, i)) + Val(.Item(x, i)), flx_ETotals.Cols(i).Format)
                                Next
                            Else
                                flx_ETotals.Item(0, i) = ""
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[EvaluatateFormulaAndTotals]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs even after an error, so the net label always mirrors the totals grid's amount
            ' cell.
            Me.lbl_NetAmt.Text = Val(flx_ETotals.GetDataDisplay(0, "amount")).ToString(COMPANY_DESIMALS_FORMAT)
            tmpArr = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub flx_Entry_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_Entry.KeyDown
        ' Insert appends a row. Shift+Delete passes 0 so the whole selection is removed; = binds
        ' tighter than And, so Shift is tested together with Delete.
        If e.KeyCode = Keys.Insert Then
            InsertNewRowAtLast(flx_Entry)
        End If
        If (e.Shift And e.KeyCode = Keys.Delete) Then
            RemoveSelectedRows(flx_Entry, 0)
        End If
    End Sub
    Private Sub flx_Entry_AfterResizeColumn(sender As Object, e As RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' Column indexes of flx_ETotals match flx_Entry, so copying the width keeps each total
            ' under its column.
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ResizeColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the edited add/less cell, refreshes the net amount, then moves the cursor.
    ''' Description edits and rejected values exit early and place the cursor themselves; other
    ''' edits fall through to FindNextEditableCol. The Finally block renumbers rows on every exit
    ''' path.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(sender As Object, e As RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                ' Edits on a header-only grid or on the header row are ignored.
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(True)
                ElseIf e.Col = flxALCols.Description Then
                    ' A filled description is looked up and copied into the row. On success the
                    ' cursor jumps straight to RateAmount, skipping the generic navigation below.
                    If .Item(e.Row, e.Col) <> "" And Not IsNothing(.Item(e.Row, e.Col)) Then
                        SearchAddLessDescription(.Item(e.Row, flxALCols.Description), e.Row)
                        If Not CalculateNETAmount(True) Then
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
                    ' Zero or negative values are rejected and the cursor stays on the cell.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    End If
                    ' For Percentage kinds, values above 100 are reset to 0, so 150 becomes 0
                    ' while 100 is accepted.
                    If .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                        If .Item(e.Row, e.Col) > 100 Then
                            .Item(e.Row, e.Col) = 0
                            MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                            .Col = e.Col
                            Exit Sub
                        End If

                        ' When CalculateNETAmount returns False, the cursor goes back to
                        ' Description so the row can be chosen again.
                        If Not CalculateNETAmount(True) Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    Else
                        If Not CalculateNETAmount(True) Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If

                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    If Not CalculateNETAmount(True) Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                End If
                ' -1 and -2 append a row and go to its Description. -3 moves to the next row's
                ' Description. Any other value is the next editable column in the same row.
                Dim mCol As Integer = FindNextEditableCol(flx_AddLess, e.Row, e.Col)
                Select Case mCol
                    Case -1, -2
                        InsertNewRowAtLast(flx_AddLess)
                        .Col = flxALCols.Description
                    Case -3
                        .Row = e.Row + 1
                        .Col = flxALCols.Description
                    Case Else
                        .Col = mCol
                End Select
                mCol = 0
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddLess_AfterEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            SetGrdSrNos(flx_AddLess)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the entry cursor on itcode in barcode mode and on desc1 otherwise, falling back to
    ''' column 1 when FindColumn returns a negative index.
    ''' </summary>
    Private Sub FocusToColumn()
        With flx_Entry
            If Not BARCODE_ENTRY Then
                .Col = IIf(FindColumn("desc1") < 0, 1, FindColumn("desc1"))
            Else
                .Col = IIf(FindColumn("itcode") < 0, 1, FindColumn("itcode"))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Returns True, after telling the user, when any other add/less row already holds
    ''' mDescription, compared without case. Row mRow and empty cells are skipped, so re-entering a
    ''' row's own text is not a duplicate. Only the first match is reported.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        Dim Result As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For iRow As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(iRow, flxALCols.Description)) Then
                        If Not iRow = mRow Then
                            If .Item(iRow, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                                Result = True
                                MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckDuplicateALDesc]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Fills add/less row mRow from the first AddLessDSet row whose ALDescptn equals the
    ''' description, and locks or unlocks its cells. Locked cells get _BCKCOLOR, which
    ''' FindNextEditableCol skips, so these styles decide where the cursor may go. A duplicate
    ''' description clears the cell instead.
    ''' </summary>
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        If CheckDuplicateALDesc(ALDescription, mRow) Then
            ClearCellData(flx_AddLess, mRow, flxALCols.Description)
            Exit Sub
        End If
        Dim dRows() As DataRow
        Dim ResultDset As New DataSet
        Dim strQry As String = ""
        Dim ResultDTab As DataTable = Nothing
        Dim EditableStyle, NonEditableStyle As C1.Win.C1FlexGrid.CellStyle
        NonEditableStyle = flx_AddLess.Styles.Add("NonEditable")
        NonEditableStyle.BackColor = _BCKCOLOR
        NonEditableStyle.ForeColor = Color.Black

        EditableStyle = flx_AddLess.Styles.Add("Editable")
        EditableStyle.BackColor = Color.White
        EditableStyle.ForeColor = Color.Black
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Apostrophes are doubled so the text stays a valid string literal in the DataTable
            ' filter. The match is exact apart from that.
            dRows = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")
            If dRows.Length > 0 Then
                With flx_AddLess
                    .Item(mRow, flxALCols.TransID) = dRows(0)("TrnasID")
                    .Item(mRow, flxALCols.Description) = dRows(0)("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = dRows(0)("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = dRows(0)("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = dRows(0)("ALSourceVal")
                    Dim tmpArr() As String = dRows(0)("ALFormula").ToString.Split(";")
                    Dim cr As C1.Win.C1FlexGrid.CellRange
                    ' OnAmount can be edited only when the first ";"-separated token of ALFormula
                    ' is OnAmount; otherwise it is locked.
                    If tmpArr(0).ToUpper = "OnAmount".ToUpper Then
                        cr = .GetCellRange(mRow, flxALCols.OnAmount)
                        cr.Style = .Styles.Item("Editable")
                    Else
                        cr = .GetCellRange(mRow, flxALCols.OnAmount)
                        cr.Style = .Styles.Item("NonEditable")
                    End If

                    ' TDS rows take their rate from _Services.GetTDSValue for the selected party,
                    ' company, bill date and the current NET_AMOUNT. When TableName comes back as
                    ' "1" the rate cell is locked; otherwise the user may change it.
                    If dRows(0)("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        Dim TableName As String = ""
                        .Item(mRow, flxALCols.RateAmount) = _Services.GetTDSValue(CInt(Val(lueParty.EditValue)), _COMPANYID, CDate(txtBDT.Text), NET_AMOUNT, _CONN, TableName)
                        If TableName = "1" Then
                            cr = .GetCellRange(mRow, flxALCols.RateAmount)
                            cr.Style = .Styles.Item("NonEditable")
                        Else
                            cr = .GetCellRange(mRow, flxALCols.RateAmount)
                            cr.Style = .Styles.Item("Editable")
                        End If
                    Else
                        .Item(mRow, flxALCols.RateAmount) = dRows(0)("RateAmount")
                    End If
                    .Item(mRow, flxALCols.Remarks) = dRows(0)("ALRemark")
                    .Item(mRow, flxALCols.ACTransID) = dRows(0)("AcTrnasID")
                    .Item(mRow, flxALCols.Kind) = dRows(0)("ALOutput")

                    cr = .GetCellRange(mRow, flxALCols.PostInAC)
                    ' For non-TDS rows, the posting box is editable and starts checked only when
                    ' ALAcPosting is "1". TDS rows always lock the cell and just show the stored
                    ' flag.
                    If dRows(0)("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                        If dRows(0)("ALAcPosting") = "1" Then
                            cr.Style = .Styles.Item("Editable")
                            cr.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                        Else
                            cr.Style = .Styles.Item("NonEditable")
                            cr.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If
                    Else
                        cr.Style = .Styles.Item("NonEditable")
                        If dRows(0)("ALAcPosting") = "1" Then
                            cr.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                        Else
                            cr.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If
                    End If

                    ' Output cells and the whole ALAmount column are always locked.
                    cr = .GetCellRange(mRow, flxALCols.OutPut)
                    cr.Style = .Styles.Item("NonEditable")

                    .Item(mRow, flxALCols.CalWithBill) = dRows(0)("ALCalWithBillAmt")

                    .Cols(flxALCols.ALAmount).Style = .Styles.Item("NonEditable")
                    cr = Nothing
                    tmpArr = Nothing
                End With
            Else
                ' No matching description leaves the row as it was, apart from what the user
                ' typed.
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SearchAddLessDescription]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dRows = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
