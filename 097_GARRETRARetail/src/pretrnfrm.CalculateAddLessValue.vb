' Recomputes one row of the add/less grid flx_AddLess from the row's stored expression, filling in
' the row's base amount (OnAmount), its own add/less amount (ALAmount) and its running output
' (OutPut). The expression's first ';'-separated token picks the base: the gross amount in
' flx_ETotals, total pieces, total quantity, a value from CalculateTDSOnAmount, or the ALAmount of
' an add/less row named by its description. Rows chain together, because each row after the first
' takes the OutPut stored in the row above as its running input. The figures come from
' EvaluatEv.EvaluateExpression and EvaluatEv.GetAddLessOutPut, and each result is formatted with
' COMPANY_DESIMALS_FORMAT before it is stored in the grid.
Imports GARRETRA.Constants
Imports NordeZa.Common.Methods

Imports System.Runtime.InteropServices

Imports GARRETRA.Shared
Imports GARRETRA.BusinessLogic

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports NordeZa.SQLDb
Imports NordeZa.Common
Imports NordeZa.DBEngine
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports GARRETRA.Validator
Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True once the row's ALAmount and OutPut are written. Returns False when the
    ''' expression is malformed, when a required base is missing (the row's Description, Remarks,
    ''' TransID and RateAmount are then cleared), or when any exception is raised.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' This default result means the malformed-expression path and the Catch path both end in
        ' False without an explicit Return.
        CalculateAddLessValue = False
        Dim objExpr() As String = Nothing
        Dim lCancel As Boolean = False

        Try
            ' The wait cursor covers the whole evaluation, and the Finally block restores the
            ' default cursor on every exit, including the early Returns.
            Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' Splitting "OnAmount;x" on ';' gives two parts, and objExpr(0) chooses the branch
                ' below. If the Expression cell is null, ToString throws, the Catch handles it and
                ' the function returns False.
                objExpr = .Item(mRow, flxALCols.Expression).ToString.Split(";"c)
                ' A lone token such as "OnAmount" with no ';' has length 1 and is rejected as
                ' invalid. objExpr.Length is also passed on to GetAddLessOutPut.
                If objExpr.Length > 1 Then
                    ' Both sides are upper-cased, so the comparison ignores case. "On Pieces" and
                    ' "On Quantity" must still match with their spaces; "OnPieces" would fall into
                    ' Case Else and be looked up as a row description.
                    Select Case objExpr(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' Row 1 reads no earlier row, so its running input is the gross
                            ' amount. Every later row chains off the OutPut of the row above.
                            If mRow = 1 Then
                                ' Val turns a blank or non-numeric gross total into 0, which is
                                ' handled exactly like a real zero and blocks the calculation.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    ' The message reads the description before the next step
                                    ' blanks it, so the user sees which entry failed.
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    ' Clearing the description makes the user choose the entry
                                    ' again, rather than leaving a named row whose amounts were
                                    ' wiped.
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    ' OnAmount is defaulted only when its displayed value is
                                    ' blank, zero or negative, so a base the user typed survives
                                    ' recalculation. For example, a gross of 1000 with a blank
                                    ' OnAmount gives OnAmount 1000.
                                    If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    ' On a TDS row, an ALAmount that is already non-zero is kept
                                    ' as entered and only a zero triggers evaluation. The final
                                    ' True argument tells EvaluateExpression that this is the TDS
                                    ' case.
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                        If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then
                                            .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                             .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, _
                                                                             mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                        End If
                                    Else
                                        ' Non-TDS rows are re-evaluated every time, so any
                                        ' manually entered ALAmount is overwritten whenever the
                                        ' row is recalculated.
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                 .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, _
                                                                 mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' OutPut combines the gross amount, as the running input, with
                                    ' this row's ALAmount, Behavior and CalWithBill. The next row
                                    ' reads this OutPut as its own input.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                        flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), _
                                                        .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), _
                                                        objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                    Return True
                                End If
                            Else
                                ' For example, if row 2 holds OutPut 1180 and row 3 has a blank
                                ' OnAmount, row 3 takes 1180 as its base.
                                If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = Val(.Item((mRow - 1), flxALCols.OutPut))
                                End If
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                         .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, _
                                                                         mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                    End If
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                             .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, _
                                                             mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                End If

                                ' No gross-amount check is made here: a later row relies only on
                                ' the OutPut already stored above it, so that row has to be
                                ' calculated first.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                        .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), _
                                                        .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                Return True
                            End If

                        ' Piece-based and quantity-based rows have no TDS branch, so their
                        ' ALAmount is re-evaluated on every call.
                        Case "On Pieces".ToUpper
                            ' When no base count has been entered, GetTotalPcs supplies the
                            ' default.
                            If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalPcs()

                            End If
                            ' ALAmount is written before the row-1 gross check. If row 1 then
                            ' fails, it keeps this new ALAmount even though its Description,
                            ' Remarks, TransID and RateAmount are cleared.
                            .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                    .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)

                            ' Only row 1 needs a non-zero gross amount, because only row 1 uses it
                            ' as the running input for OutPut.
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                        flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), _
                                                        .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                ' A later row chains from the OutPut of the previous row, just as
                                ' in the OnAmount case.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                    .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), _
                                                    .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            Return True

                        ' This follows the same flow as On Pieces, with GetTotalQty supplying the
                        ' default base.
                        Case "On Quantity".ToUpper
                            If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalQty()
                            End If
                            .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                   .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)

                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                        flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), _
                                                        .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                    .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), _
                                                    .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            Return True

                        ' Unlike the other cases, this gross-amount check applies to every row,
                        ' not only row 1, and it runs before anything is written.
                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                ' Moving the grid's current column back to Description puts the
                                ' user on the field that was just cleared.
                                .Col = flxALCols.Description
                                Return False
                            End If

                            ' Here the default base comes from CalculateTDSOnAmount, applied to
                            ' the whole grid and the gross amount, rather than from the gross
                            ' amount directly.
                            If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, _
                                                        Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                            End If

                            ' The same TDS rule applies as above: a non-zero ALAmount on a TDS row
                            ' is left unchanged.
                            If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                     .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, _
                                                                     mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                         .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, _
                                                         mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                            End If

                            ' Row 1 uses its own OnAmount, not the gross amount, as the running
                            ' input to OutPut.
                            If mRow = 1 Then
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                        .Item(mRow, flxALCols.OnAmount), .Item(mRow, flxALCols.ALAmount), _
                                                        .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                Return True
                            Else
                                ' OnAmount was filled just above when it was empty, so this test
                                ' is true only if CalculateTDSOnAmount returned zero or less. In
                                ' either case, the assignment that follows sets the final OutPut.
                                If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                            .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), _
                                                            .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                                ' For rows after the first, the stored OutPut is the one computed
                                ' here against the running OutPut of the row above, since this
                                ' assignment always runs last.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                        .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), _
                                                        .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                Return True
                            End If

                        ' Any other first token is treated as the Description of an add/less row,
                        ' whose ALAmount becomes this row's base.
                        Case Else
                            ' The search walks upward from the current row to row 1, so the
                            ' nearest match wins. The current row is included, so a row that names
                            ' its own description uses its own ALAmount.
                            For intCnt As Integer = mRow To 1 Step -1
                                ' The match compares the full description text and ignores case.
                                If .Item(intCnt, flxALCols.Description).ToString.ToUpper = objExpr(0).ToUpper Then
                                    lCancel = True
                                    ' For example, if row 2 is "Discount" with ALAmount 50 and row
                                    ' 4's expression starts with "Discount;", a blank OnAmount on
                                    ' row 4 becomes 50.
                                    If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = _
                                                .Item(intCnt, flxALCols.ALAmount)
                                    End If
                                    ' As in the other cases, row 1 chains from the gross amount
                                    ' and later rows from the OutPut above. In this case the gross
                                    ' amount is not checked for zero.
                                    If mRow = 1 Then
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                    .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                            flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), _
                                                            .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                        Return True
                                    Else
                                        ' Each branch returns True on the first match, so only the
                                        ' nearest matching row is ever used.
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, _
                                                                    .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objExpr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, _
                                                               .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), _
                                                               .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objExpr.Length), COMPANY_DESIMALS_FORMAT)
                                        Return True
                                    End If
                                End If
                            Next
                            ' Execution gets here only when no row from mRow up to row 1 carries
                            ' the named description.
                            If Not lCancel Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                ' The message names the missing description, so the user knows
                                ' which entry has to appear at or above this row.
                                MessageBox.Show("Evaluation Failed. " & objExpr(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                Else
                    ' There is no explicit Return here, so the function returns the False set at
                    ' its start.
                    XtraMessageBox.Show("Invalid Add/Less Description", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End With
        Catch ex As Exception
            ' Any exception during evaluation, including one raised inside EvaluatEv, is reported
            ' and the function returns False. Grid cells written before the failure keep their new
            ' values.
            XtraMessageBox.Show("[AddLess_AfterEdit]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            objExpr = Nothing
            ' This runs on every exit path, including the early Returns inside the With block.
            Cursor = Cursors.Default
        End Try
    End Function

End Class
