' Computes one row of the purchase form's add/less grid (FLXADDLESS) from the expression stored in
' that row, writing the row's OnAmount, ALAmount and OutPut cells. The first ';'-separated token
' of the expression picks the base amount. ONAMOUNT starts from the gross amount on row 1 and from
' the previous row's OutPut after that. AMOUNT always starts from the gross amount in flxTotal,
' and any other token names a row whose ALAmount becomes the base. The arithmetic is left to
' EvaluatEv.EvaluateExpression and EvaluatEv.GetAddLessOutPut, and a row reads the OutPut of the
' row above it, so that row should already be calculated.
Imports DevExpress.XtraEditors
Imports GARRETRA.Core
Imports GARRETRA.Common.ClsCommon
Imports GARRETRA.Common
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Listers
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm
#Region "                Module Level Declarations                                                                          "

#End Region

#Region "                Private Functions and subs                                                                         "
    ''' <summary>
    ''' Returns True only when the row's amounts were written. It returns False for an expression
    ''' with fewer than two parts, a zero gross amount, or a named row that is not found. It also
    ''' returns False for an exception raised before the result was set to True.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        CalculateAddLessValue = False
        Dim ArrSplit() As String = Nothing
        Dim Operand As Boolean = False

        Try
            ' The Finally block restores the default cursor on every path, including errors.
            Me.Cursor = Cursors.WaitCursor
            With Me.FLXADDLESS
                ' A null Expression cell makes ToString throw, and the Catch block below reports
                ' it. For a value such as "OnAmount;x", ArrSplit(0) is "OnAmount".
                ArrSplit = .Item(mRow, flxALCols.Expression).ToString.Split(CType(";", Char))
                ' At least two parts are required. The whole array goes to EvaluateExpression, and
                ' its Length goes to GetAddLessOutPut.
                If ArrSplit.Length > 1 Then
                    ' Both sides are upper-cased, so the keyword match ignores case.
                    Select Case ArrSplit(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' Row 1 has no row above it to chain from, so its base is the gross
                            ' amount.
                            If mRow = 1 Then
                                ' Val returns 0 for blank or non-numeric text, so those cases are
                                ' treated the same as a zero gross amount.
                                If Val(Me.flxTotal(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    ' The message is built from Description before the next line
                                    ' clears it, so this order must stay.
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    .Item(mRow, flxALCols.Description) = ""
                                    CalculateAddLessValue = False
                                Else
                                    ' Only a blank, zero or negative OnAmount is replaced, so a
                                    ' positive value typed by the user is kept. With a gross of
                                    ' 10000 and a blank OnAmount, OnAmount becomes 10000.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Val(Me.flxTotal(0, "Amount"))
                                    End If

                                    'CAL ADD LESS NET AMOUNT
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                        ' The last argument tells the evaluator whether the row's
                                        ' Behavior is TDS.
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' OutPut is derived from the gross amount and this row's
                                    ' ALAmount. Behavior and CalWithBill let the helper decide how
                                    ' the amount is applied.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(Me.FLXADDLESS, mRow, CDbl(Me.flxTotal(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), ArrSplit.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            Else
                                ' Later rows chain their base. If row 1's OutPut is 10500 and row
                                ' 2 has a blank OnAmount, row 2 gets an OnAmount of 10500.
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = Val(Me.FLXADDLESS(mRow - 1, flxALCols.OutPut))
                                End If
                                'CAL ADD LESS NET AMOUNT
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                End If
                                ' The running result continues from the previous row's OutPut
                                ' rather than from the gross amount.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(Me.FLXADDLESS, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), ArrSplit.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            End If
                        ' AMOUNT rows always need a nonzero gross amount, whatever row they are
                        ' on.
                        Case "Amount".ToUpper
                            If Val(Me.flxTotal(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                .Item(mRow, flxALCols.Description) = ""
                                ' Moving the grid's current column to Description puts the user
                                ' back on the cleared cell to choose again.
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        ' For TDS rows, the default base comes from
                                        ' CalculateTDSOnAmount, which receives the whole grid and
                                        ' the gross amount, and the result is stored in the
                                        ' company decimal format.
                                        .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(Me.FLXADDLESS, Val(Me.flxTotal(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Val(Me.flxTotal(0, "Amount"))
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                End If
                                If mRow = 1 Then
                                    ' On row 1, the OutPut base is this row's own OnAmount rather
                                    ' than the gross total.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(Me.FLXADDLESS, mRow, _
                                    CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow, flxALCols.ALAmount)), _
                                    .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), ArrSplit.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                Else
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(Me.FLXADDLESS, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), _
                                        .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), ArrSplit.Length), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' For rows after row 1, the value kept in OutPut is computed
                                    ' from the gross amount, whichever branch ran just above.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(Me.FLXADDLESS, mRow, CDbl(Me.flxTotal(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), ArrSplit.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            End If
                        Case Else
                            ' The search runs upward from mRow to row 1 and includes mRow itself.
                            ' Descriptions are compared without case, and Exit For makes the
                            ' nearest match win.
                            For j As Integer = mRow To 1 Step -1
                                If .Item(j, flxALCols.Description).ToString.ToUpper = ArrSplit(0).ToUpper Then
                                    Operand = True
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        ' The named row's ALAmount becomes the default base. If
                                        ' row 3 names row 1, whose ALAmount is 200, row 3's
                                        ' OnAmount becomes 200.
                                        .Item(mRow, flxALCols.OnAmount) = .Item(j, flxALCols.ALAmount)
                                    End If
                                    If mRow = 1 Then
                                        ' In this branch the TDS flag is always False, whatever
                                        ' the row's Behavior is.
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(Me.FLXADDLESS, mRow, CDbl(Me.flxTotal(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), ArrSplit.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(Me.FLXADDLESS, Me.flxTotal, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), ArrSplit, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        ' As in the other branches, rows after row 1 take their
                                        ' OutPut base from the row above.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(Me.FLXADDLESS, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), ArrSplit.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    End If
                                    Exit For
                                End If
                            Next

                            ' Operand stays False only when no row at or above mRow has a matching
                            ' Description.
                            If Operand = False Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                ' The message names the missing token and is built before
                                ' Description is cleared below.
                                XtraMessageBox.Show("Evaluation Failed. " & ArrSplit(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                CalculateAddLessValue = True
                            End If
                    End Select
                Else
                    ' No cells are changed here, and the function returns its initial False.
                    XtraMessageBox.Show("Invalid Add/Less expression.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End With
        Catch ex As Exception
            ' The function name is prefixed to the error message. The return value stays whatever
            ' was last assigned.
            XtraMessageBox.Show("[CalculateAddLessValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This cleanup runs whether the calculation succeeded, failed validation or threw.
            ArrSplit = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region
End Class
