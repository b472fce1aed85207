' Computes a sale form's net bill amount from its gross total and a grid of Add/Less rows.
' CalculateNETAmount walks the grid top to bottom and has CalculateAddLessValue evaluate each
' active row. It then adds or subtracts each row's amount into two totals: the net shown to the
' user, and an actual amount that skips rows that are both posted in accounts and calculated with
' the bill. CalculateAddLessValue reads a row's semicolon-separated expression to pick a base
' amount, which is the gross total, the previous row's output, or the amount of a row found by
' description. It fills the row's cells through EvaluatEv. Rows can feed later rows, so the
' top-down order matters, and the results are left in NET_AMOUNT, ACTUAL_NET_AMOUNT and
' lbl_NetAmount.
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports ClsMain.Temp

Imports ERP.ConversionClass

Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

#Region " Add Less Calculation Tab "

    ''' <summary>
    ''' Returns True only when every step finished. ForceToALCalculation is not read here, so every
    ''' active row is recalculated on each call.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        ' The totals are zeroed first, so an early exit or an exception leaves NET_AMOUNT and
        ' ACTUAL_NET_AMOUNT at 0 rather than at a stale value.
        CalculateNETAmount = False
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try
            Cursor = Cursors.WaitCursor
            ' The function returns False here with both totals still 0, and the Finally block
            ' still restores the cursor.
            If IsNothing(flx_ETotals(0, "Amount")) Then MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Function
            ' Val turns a non-numeric gross into 0 instead of failing.
            Dim TotalAmount As Double = Val(flx_ETotals(0, "Amount"))
            ' The two totals start from the same gross and part only on rows that are posted in
            ' accounts and calculated with the bill.
            Dim aTotalAmount As Double = TotalAmount
            With flx_AddLess
                ' The loop starts at row 1, and rows are visited in grid order because each row's
                ' evaluation may read the output of the row above it.
                For mRow As Integer = 1 To .Rows.Count - 1
                    ' Rows with no positive TransID are skipped. CalculateAddLessValue sets
                    ' TransID to 0 on a failed row, which drops that row from later passes.
                    If Val(.Item(mRow, flxALCols.TransID)) > 0 Then
                        ' The row's amount is recalculated before it is summed. The Boolean result
                        ' is not checked, so the row's current ALAmount is used either way.
                        CalculateAddLessValue(mRow)
                        ' Only ADD and LESS rows change the totals, so rows of any other behavior,
                        ' such as TDS, are evaluated but add nothing to either amount.
                        Select Case .Item(mRow, flxALCols.Behavior).ToString.ToUpper
                            Case "add".ToUpper
                                TotalAmount += Val(.Item(mRow, flxALCols.ALAmount))
                                ' Example: gross 1000, an ADD freight of 50 that is posted and
                                ' calculated with the bill, and a LESS discount of 100 that is
                                ' not. TotalAmount becomes 950 while aTotalAmount becomes 900.
                                If (.GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked) And (.Item(mRow, flxALCols.CalWithBill) = "1") Then Continue For
                                aTotalAmount += Val(.Item(mRow, flxALCols.ALAmount))
                            Case "less".ToUpper
                                TotalAmount -= Val(.Item(mRow, flxALCols.ALAmount))
                                ' This is the same exclusion as for ADD rows, applied to
                                ' deductions.
                                If (.GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked) And (.Item(mRow, flxALCols.CalWithBill) = "1") Then Continue For
                                aTotalAmount -= Val(.Item(mRow, flxALCols.ALAmount))
                        End Select
                    End If
                Next
                If ROUNDOFF_NET_AMT = True Then
                    ' ToString("0") rounds to a whole number, so 1234.56 becomes 1235 and the
                    ' difference is 0.44.
                    Dim RoundOff_NetAmount As Double = Val(TotalAmount.ToString("0"))
                    Dim NetAmount_Difference As Double = RoundOff_NetAmount - TotalAmount
                    lbl_NetAmount.Text = "Amount : " & RoundOff_NetAmount.ToString(COMPANY_DESIMALS_FORMAT)
                    ' The same rounding difference is added to the actual amount, so both totals
                    ' carry an identical round-off adjustment before being cut to the company's
                    ' decimal format.
                    aTotalAmount = Val((aTotalAmount + NetAmount_Difference).ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = RoundOff_NetAmount
                    ACTUAL_NET_AMOUNT = aTotalAmount
                Else
                    ' Without round-off, both totals are cut to the company's decimal format by
                    ' formatting and then parsing back with Val.
                    lbl_NetAmount.Text = "Amount : " & TotalAmount.ToString(COMPANY_DESIMALS_FORMAT)
                    aTotalAmount = Val(aTotalAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = Val(TotalAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = aTotalAmount
                End If
                ' This is reached only after the loop and the totals finished without an
                ' exception.
                CalculateNETAmount = True
            End With
        Catch Ex As Exception
            CalculateNETAmount = False
            ' Any exception makes the result False, and the totals keep whatever was assigned
            ' before the failure.
            Exceptions(Ex.Message, "CalculateNETAmount")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Fills the ALAmount and OutPut cells of one Add/Less row and returns True on success. The
    ''' first part of the expression picks the base: ONAMOUNT, AMOUNT, or otherwise the description
    ''' of a row at or above this one.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        CalculateAddLessValue = False
        Dim Expression() As String = Nothing : Dim EvaluateTDS As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' A Nothing expression cell makes ToString throw, which the Catch handles and the
                ' function returns False.
                Expression = .Item(mRow, flxALCols.Expression).ToString.Split(";")
                ' An expression needs at least one semicolon, and the whole array is passed on to
                ' EvaluatEv.
                If Expression.Length > 1 Then
                    Select Case Expression(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' Row 1 has no row above it, so it takes its base from the gross
                            ' total. Later rows chain from the OutPut of the row before.
                            If mRow = 1 Then
                                ' A zero gross blanks the row's Remarks, TransID, RateAmount and
                                ' Description so it no longer counts, then fails.
                                If Val(flx_ETotals(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .Item(mRow, flxALCols.Description) = ""
                                    CalculateAddLessValue = False
                                    Exit Function
                                End If
                                ' The default base is written only when OnAmount shows zero or
                                ' less, so a base the user typed is kept.
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals(0, "Amount"))
                                End If
                                ' The TDS flag is the only difference between the two
                                ' EvaluateExpression calls.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                End If
                                ' For row 1, the output is built from the gross total and this
                                ' row's amount.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Expression.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            Else
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    ' Each later row defaults its base to the running output of
                                    ' the row above, so a chain of ONAMOUNT rows compounds in
                                    ' order.
                                    .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                End If
                                ' The output continues the chain from the previous row's OutPut.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Expression.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            End If
                        Case "Amount".ToUpper
                            If Val(flx_ETotals(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Item(mRow, flxALCols.Description) = ""
                                ' Unlike the ONAMOUNT failure, this one also moves the grid's
                                ' current column to Description.
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                                Exit Function
                            End If
                            If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    ' For TDS rows, the default base comes from
                                    ' EvaluatEv.CalculateTDSOnAmount applied to the grid and gross
                                    ' total, not from the gross directly.
                                    .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, Val(flx_ETotals(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                                End If
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                            Else
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals(0, "Amount"))
                                End If
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                            End If
                            ' For row 1, the output is built from this row's own base, not from
                            ' the gross.
                            If mRow = 1 Then
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Expression.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            Else
                                ' This check runs after the default base was written, so the
                                ' previous row's output is used only when OnAmount is still zero
                                ' or less. Otherwise the gross total is the base.
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Expression.Length), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Expression.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                                CalculateAddLessValue = True
                            End If
                        Case Else
                            ' The search runs upward from this row and stops at the nearest row
                            ' whose description matches, ignoring case.
                            For mARow As Integer = mRow To 1 Step -1
                                If .Item(mARow, flxALCols.Description).ToString.ToUpper = Expression(0).ToUpper Then
                                    EvaluateTDS = True
                                    ' The default base is the matched row's computed amount.
                                    ' Example: a row whose expression starts with the description
                                    ' of a 100 discount row gets 100 as its base.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = .Item(mARow, flxALCols.ALAmount)
                                    If mRow = 1 Then
                                        ' Rows found through another row's description are always
                                        ' evaluated with the TDS flag set to False.
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Expression.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), Expression, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Expression.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    End If
                                    Exit For
                                End If
                            Next
                            ' No match means the named row is missing above this row, so the row
                            ' is blanked and rejected like the other failures.
                            If EvaluateTDS = False Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & Expression(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False : Exit Function
                            Else
                                CalculateAddLessValue = True : Exit Function
                            End If
                    End Select
                Else
                    ' The function returns False without changing any cell of the row.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue") : Exit Function
                End If
            End With
        Catch Ex As Exception
            Exceptions(Ex.Message, "CalculateAddLessValue")
        Finally
            ' The Finally block runs on every exit, so the cursor is reset even after an early
            ' Exit Function.
            Expression = Nothing
            Cursor = Cursors.Default
        End Try
    End Function
#End Region
End Class
