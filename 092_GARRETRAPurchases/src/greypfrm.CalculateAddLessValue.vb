' Works out the amount and running output for one row of the flx_AddLess grid on this purchase
' form. The row's Expression cell is split on ';', and its first token chooses the base:
' "OnAmount" (the row's On Amount), "Amount" (the gross amount) or the Description of an earlier
' add/less row. Each branch follows the same chain: fill OnAmount if it is blank, get a raw value
' from EvaluatEv.EvaluateExpression, round it with _ComnFunc.GetAddlessRoundedValue into ALAmount,
' then build OutPut with EvaluatEv.GetAddLessOutPut. The gross amount is read from row 0, column
' "Amount" of flx_ETotals. Each row's OutPut serves as the base for the next row, so rows have to
' be calculated from the top down.
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports ClsInventory
Imports GARRETRA.Common.Constants
Imports System.ComponentModel

Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the row was calculated. On a failed check it clears the row's
    ''' Remarks, TransID, RateAmount and Description, shows a warning and returns False, so callers
    ''' can reject the entry.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' Starts as False, so the invalid-expression path and the exception path both return False
        ' without setting it again.
        Dim functionReturnValue As Boolean = False
        Dim aParam() As String = Nothing
        Dim mExit As Boolean = False
        Try
            ' The wait cursor is set back to the default in the Finally block on every exit path.
            Me.Cursor = Cursors.WaitCursor
            Dim Clms As Integer = 0
            With flx_AddLess
                ' The match is case-insensitive because both sides are upper-cased in the Select.
                ' For example "OnAmount;x" splits into two elements with aParam(0) = "OnAmount".
                aParam = .Item(mRow, flxALCols.Expression).ToString.Split(";")
                ' An expression without ';' splits into a single element and goes to the Else
                ' branch, which reports it as invalid.
                If aParam.Length > 1 Then
                    Select Case aParam(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' Row 1 is treated as the first add/less line and takes its base from
                            ' the gross amount. Later rows take their base from the previous row's
                            ' OutPut.
                            If mRow = 1 Then
                                ' Val of an empty or non-numeric total is 0, so a missing gross
                                ' amount fails here as well.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    ' The message uses the Description before it is cleared on the
                                    ' next line, so these two steps must stay in this order.
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .Item(mRow, flxALCols.Description) = ""
                                    functionReturnValue = False
                                Else
                                    ' OnAmount is filled only when it is blank or not positive, so
                                    ' an amount typed by the user is kept. For example, with a
                                    ' gross amount of 10000 and a blank OnAmount, OnAmount becomes
                                    ' 10000.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))
                                    ' A TDS row is evaluated only while its ALAmount is 0, so a
                                    ' TDS amount that is already set is not overwritten on this
                                    ' first row.
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS" Then
                                        If Val(.Item(mRow, flxALCols.ALAmount)) = 0 Then
                                            Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                            ' Clms holds the numeric TransID shown in the row and
                                            ' is passed to the rounding lookup together with conn.
                                            ' TDS rows pass True as the last argument to
                                            ' EvaluateExpression, and every other row passes
                                            ' False.
                                            Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), True)
                                            .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                        End If
                                    ElseIf .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                        Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), False)
                                        ' When CO_GST_AMT_EDIT is "0", the GST amount is
                                        ' recalculated on every call. Any other setting
                                        ' recalculates it only while ALAmount is still 0, so a GST
                                        ' amount edited by hand is kept.
                                        If APP_OPTION.CO_GST_AMT_EDIT = "0" Then
                                            .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                        Else
                                            If .Item(mRow, flxALCols.ALAmount) = 0 Then
                                                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                            End If
                                        End If
                                    Else
                                        Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' For the first row, the gross amount is passed as the base
                                    ' for OutPut, and the result is formatted with the company
                                    ' decimal format.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), aParam.Length), COMPANY_DESIMALS_FORMAT)
                                    functionReturnValue = True
                                End If
                            Else
                                ' For later rows, OnAmount is derived from the OutPut of the row
                                ' above before the expression is evaluated.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                    ' Outside edit mode, a GST row's OnAmount is always replaced
                                    ' by GetGSTOnAmount. In edit mode it is replaced only when it
                                    ' is 0, which keeps a saved value.
                                    If EditMode = False Then .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut)) Else If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut))
                                Else
                                    ' For a non-GST row a blank OnAmount copies the OutPut above;
                                    ' for example, a previous OutPut of "10500.00" gives an
                                    ' OnAmount of 10500.
                                    If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If
                                ' Unlike the first row, a TDS row here is evaluated and rounded on
                                ' every call, even if ALAmount already holds a value.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), True)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                Else
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                        Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), False)
                                        If APP_OPTION.CO_GST_AMT_EDIT = "0" Then
                                            .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                        Else
                                            If .Item(mRow, flxALCols.ALAmount) = 0 Then
                                                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                            End If
                                        End If
                                    Else
                                        Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                End If
                                ' The OutPut base is the OutPut of the row above, so each row
                                ' builds on the running total before it.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), aParam.Length), COMPANY_DESIMALS_FORMAT)
                                functionReturnValue = True
                            End If
                        ' In this branch OnAmount is never filled in. The expression is evaluated
                        ' with whatever OnAmount the row already holds.
                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = "" : .Item(mRow, flxALCols.TransID) = 0 : .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ' Along with the cleared fields, the grid's current column moves
                                ' to Description so the user can choose again.
                                .Item(mRow, flxALCols.Description) = "" : .Col = flxALCols.Description
                                functionReturnValue = False
                            Else
                                ' As in the OnAmount branch, a TDS amount is evaluated only while
                                ' ALAmount is 0, and TDS rows pass True to EvaluateExpression.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If Val(.Item(mRow, flxALCols.ALAmount)) = 0 Then
                                        Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), True)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                Else
                                    Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), False)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                End If
                                ' The first row's OutPut uses its own OnAmount as the base, not
                                ' the gross total.
                                If mRow = 1 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), aParam.Length), COMPANY_DESIMALS_FORMAT)
                                    functionReturnValue = True
                                Else
                                    ' A later row with no positive OnAmount chains from the OutPut
                                    ' of the row above.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), aParam.Length), COMPANY_DESIMALS_FORMAT)
                                    Else
                                        ' Otherwise, for later rows the gross Amount is passed as
                                        ' the OutPut base.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), aParam.Length), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' Both paths for later rows count as success once OutPut has
                                    ' been written.
                                    functionReturnValue = True
                                End If
                            End If
                        ' Any other first token is treated as the Description of another add/less
                        ' row whose amount this row is based on.
                        Case Else
                            ' The search runs upward starting at mRow itself, and the nearest
                            ' matching row is used. For example, with mRow = 4 the rows checked
                            ' are 4, 3, 2 and 1, and the loop stops at the first match.
                            For mOn As Integer = mRow To 1 Step -1
                                If .Item(mOn, flxALCols.Description).ToString.ToUpper = aParam(0).ToUpper Then
                                    mExit = True
                                    ' A blank OnAmount takes the matched row's ALAmount, so the
                                    ' referenced row must already have been calculated.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = .Item(mOn, flxALCols.ALAmount)
                                    If mRow = 1 Then
                                        Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                        ' For row 1 the OutPut base is the gross amount, the same
                                        ' as in the OnAmount branch.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), aParam.Length), COMPANY_DESIMALS_FORMAT)
                                        functionReturnValue = True
                                    Else
                                        Clms = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim aExpValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), aParam, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(Clms, aExpValue, conn, COMPANY_DESIMALS_FORMAT)
                                        ' For later rows the OutPut base is the OutPut of the row
                                        ' above, whatever row was matched.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), aParam.Length), COMPANY_DESIMALS_FORMAT)
                                        functionReturnValue = True
                                    End If
                                    Exit For
                                End If
                            Next
                            ' mExit stays False only if no row at or above mRow has a matching
                            ' Description. In that case the row is cleared and rejected the same
                            ' way as a missing gross amount.
                            If mExit = False Then
                                .Item(mRow, flxALCols.Remarks) = "" : .Item(mRow, flxALCols.TransID) = 0 : .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & aParam(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Item(mRow, flxALCols.Description) = "" : .Col = flxALCols.Description
                                functionReturnValue = False
                            Else
                                functionReturnValue = True
                            End If
                    End Select
                Else
                    ' The return value stays False here, and the grid cells are left unchanged.
                    Call Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With
        Catch ex As Exception
            ' Any error inside the calculation is reported through Exceptions. The function then
            ' returns whatever result was set before the error, which is normally False.
            Call Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            ' Finally runs on success, on failure and after an exception, so the cursor is always
            ' restored.
            aParam = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return functionReturnValue
    End Function

End Class
