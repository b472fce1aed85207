' Computes one row of the add/less grid on the sale return form, filling its OnAmount, ALAmount
' and OutPut cells from the text in the row's Expression cell. The first token of the expression
' picks the base for the row: the gross amount in flx_ETotals, a piece count, or the ALAmount of
' an earlier add/less row matched by description. Rows chain together: row 1 starts from the gross
' amount and later rows usually take the previous row's OutPut as their base, so rows must be
' evaluated from top to bottom. EvaluatEv.EvaluateExpression produces the amount,
' GetAddlessRoundedValue rounds it by TransID, and GetAddLessOutPut folds it into the row's
' OutPut.
Imports SampleDll.EvaluatEv
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.ComnFunctions
Imports SAService
Imports GARRETRA.Common.ERPConstants
Imports GARRETRA.Master
Imports sag.accountLister
Imports SampleDll.DDBSet

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "Add Less"
    ''' <summary>
    ''' Returns True when the row was computed. A failed check clears Remarks, TransID, RateAmount
    ''' and Description, shows a message and returns False. Row 1 is treated as the first add/less
    ''' line, and later rows read row mRow - 1.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' Stays False unless a branch finishes, and the Catch path returns it unchanged.
        Dim tmpVal As Boolean = False
        Dim strExp() As String = Nothing
        ' Set only in the Case Else branch, when a row with a matching description is found.
        Dim tmpOnAmount As Boolean = False
        Try
            ' The Finally block restores the cursor, and it also runs for the early Return
            ' statements inside the Try.
            Me.Cursor = Cursors.WaitCursor

            With flx_AddLess
                ' Splits on ';', so an expression such as "OnAmount;..." gives the first token
                ' "OnAmount". The length check below requires at least one separator.
                strExp = .Item(mRow, flxALCols.Expression).ToString.Split(Convert.ToChar(";"))
                If strExp.Length > 1 Then
                    ' Both sides are upper-cased, so the match ignores case.
                    Select Case strExp(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' Row 1 has no previous OutPut, so the gross amount in row 0 of
                            ' flx_ETotals is its base.
                            If mRow = 1 Then
                                ' A zero gross amount rejects the row before any amount cell is
                                ' written.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = "" : tmpVal = False
                                    Return tmpVal
                                End If
                                ' A positive OnAmount the user has entered is kept. An empty, zero
                                ' or negative one takes the gross amount, so a gross of 10000 with
                                ' a blank OnAmount gives 10000.
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))
                                ' A TDS amount is computed only while ALAmount is still 0, so an
                                ' existing value survives recalculation. TDS is also the only
                                ' behavior that passes True as the last argument to
                                ' EvaluateExpression.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS" Then
                                    If Val(.Item(mRow, flxALCols.ALAmount)) = 0 Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), True)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                Else
                                    ' For GST behaviors the expression is evaluated on every call,
                                    ' but the result is written only when ALAmount is 0.
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        If .Item(mRow, flxALCols.ALAmount) = 0 Then .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    Else
                                        ' Any other behavior overwrites ALAmount on every call.
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                End If
                                ' OutPut becomes the base for the next row. For row 1 the base
                                ' passed in is the gross amount.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                tmpVal = True
                            Else
                                ' For later GST rows, OnAmount comes from GetGSTOnAmount, which is
                                ' given the previous row's OutPut. New entries always refresh it,
                                ' while edit mode keeps a stored non-zero value.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                    If Not Me.EditMode Then
                                        .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut))
                                    Else
                                        If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut))
                                    End If
                                Else
                                    ' For non-GST rows, a zero OnAmount takes the previous row's
                                    ' OutPut. For example, a previous OutPut of 10500 gives
                                    ' OnAmount 10500.
                                    If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If
                                ' Unlike row 1, a TDS amount on a later row is recomputed whatever
                                ' ALAmount already holds.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), True)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                Else
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        If .Item(mRow, flxALCols.ALAmount) = 0 Then .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    Else
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                End If
                                ' The previous row's OutPut is the base here, which carries the
                                ' running total down the grid.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                tmpVal = True
                            End If

                        ' This branch does not fill OnAmount, so the evaluated expression uses
                        ' whatever OnAmount already holds.
                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' Besides clearing the cells, this failure moves the grid's
                                ' current column to Description.
                                .Item(mRow, flxALCols.Description) = "" : .Col = flxALCols.Description : tmpVal = False
                                Return tmpVal
                            End If
                            ' As with row 1 of OnAmount, an existing non-zero TDS amount is left
                            ' untouched.
                            If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                If Val(.Item(mRow, flxALCols.ALAmount)) = 0 Then
                                    Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), True)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                            End If
                            ' For row 1, the output base is the row's own OnAmount cell rather
                            ' than the gross amount.
                            If mRow = 1 Then
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                tmpVal = True
                            Else
                                ' On later rows, an OnAmount of zero or less chains from the
                                ' previous OutPut. A positive OnAmount switches the base to the
                                ' gross amount rather than to OnAmount itself.
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                                tmpVal = True
                            End If

                        ' OnAmount holds a piece count here. New entries take it from GetTotalPcs,
                        ' and edit mode keeps the stored count.
                        Case "On Pieces".ToUpper
                            If Not Me.EditMode Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalPcs()
                            End If
                            Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                            Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                            ' The amount is the count times the rate and is not passed through
                            ' GetAddlessRoundedValue. For example, 25 pieces at a rate of 4 gives
                            ' 100.
                            .Item(mRow, flxALCols.ALAmount) = .Item(mRow, flxALCols.OnAmount) * .Item(mRow, flxALCols.RateAmount)


                            ' The gross amount is checked only after ALAmount has been written, so
                            ' a rejected row keeps its ALAmount while its other cells are cleared.
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = "" : tmpVal = False
                                    Return tmpVal
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                ' Later rows chain from the previous row's OutPut.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            tmpVal = True

                        ' Any other token is taken as the Description of another add/less row. For
                        ' example, "Freight;..." looks for a row described as "FREIGHT".
                        Case Else
                            ' Scans upward from mRow itself to row 1, and Exit For makes the
                            ' nearest match win. Rows below mRow are never referenced.
                            For I As Integer = mRow To 1 Step -1
                                If .Item(I, flxALCols.Description).ToString.ToUpper = strExp(0).ToUpper Then
                                    tmpOnAmount = True
                                    ' The referenced row's ALAmount becomes the base only when
                                    ' this row has no positive OnAmount.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = .Item(I, flxALCols.ALAmount)
                                    If mRow = 1 Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                        ' Row 1 still uses the gross amount as its output base,
                                        ' even though its OnAmount came from the referenced row.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                        tmpVal = True
                                    Else
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                        ' Later rows chain from the previous OutPut, in the same
                                        ' way as the other branches.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                        tmpVal = True
                                    End If
                                    Exit For
                                End If
                            Next


                            ' With no matching row, the row is cleared and rejected, and the
                            ' message names the missing description token.
                            If Not tmpOnAmount Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & strExp(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = "" : .Col = flxALCols.Description : tmpVal = False
                            Else
                                tmpVal = True
                            End If
                    End Select
                Else
                    ' An expression without a ';' is reported through Exceptions, and the function
                    ' returns False.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With
        Catch ex As Exception
            ' Errors from the grid, the evaluator or the rounding lookup are reported rather than
            ' rethrown, and tmpVal is returned as it stood.
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            strExp = Nothing
            ' Restores the cursor on every exit path, including the early Returns and the Catch.
            Me.Cursor = Cursors.Default
        End Try
        Return tmpVal
    End Function


#End Region

End Class
