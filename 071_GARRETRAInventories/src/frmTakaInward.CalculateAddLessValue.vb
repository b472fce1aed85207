' Calculates one row of the Add/Less grid flx_AddLess. The row's Expression cell is split on
' semicolons, and its first token picks the base. The base is the gross Amount in flx_ETotals, the
' total pieces, the total quantity, a TDS on-amount, or the Add/Less amount of another row matched
' by its Description. EvaluatEv.EvaluateExpression fills the row's ALAmount, and
' EvaluatEv.GetAddLessOutPut fills its OutPut from a running base: usually the gross amount for
' row 1 and the previous row's OutPut otherwise. Because a row reads the previous row's OutPut as
' it stands at call time, earlier rows must be calculated before later ones. When a required base
' is missing, the row's Remarks, TransID, RateAmount and Description are cleared, a warning is
' shown, and False is returned.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.Interface
Imports GARRETRA.Common.CommonClass
Imports GARRETRA.InventoryServices.BaseClass
Imports GARRETRA.Printing.PrintUtility
Imports GARRETRA.Inventories.BaseClass
Imports GARRETRA.Inventories.CustomDialog
Imports GARRETRA.Inventories.TakaChalan.ReportPrint
Imports GARRETRA.Common
Imports System.Math
Imports GARRETRA.InventoryServices
Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form
#Region " --- Add/Less Calculations --- "

    ''' <summary>
    ''' CalculateAddLessValue used for calculate Add/Less value 
    ''' </summary>
    ''' <param name="mRow">mRow</param>
    ''' <returns>return calculate value in  Boolean </returns>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' Tokens of the Expression cell; mStr(0) selects the base and mStr.Length is passed on to
        ' GetAddLessOutPut.
        Dim mStr() As String = Nothing
        ' Set only by the description search in Case Else, when a row at or above mRow matches
        ' mStr(0).
        Dim mFlag As Boolean = False
        ' Result flag; it stays False on every failure path, so each Exit Function below also
        ' yields False.
        Dim mValue As Boolean = False
        Try
            ' The Finally block restores the default cursor on every exit, including the early
            ' Exit Function paths and exceptions.
            Cursor = Cursors.WaitCursor
            With flx_AddLess
                mStr = .Item(mRow, flxALCols.Expression).ToString.Split(";")
                ' An expression without a semicolon has a single token and is rejected by the Else
                ' branch below.
                If mStr.Length > 1 Then
                    ' The comparison is case-insensitive because both sides are upper-cased, so
                    ' "onamount" and "OnAmount" select the same case.
                    Select Case (mStr(0).ToUpper)
                        Case "OnAmount".ToUpper
                            ' Row 1 is based on the gross total; any later row is based on the
                            ' OutPut of the row above it.
                            If mRow = 1 Then
                                ' A zero or non-numeric gross Amount fails row 1, because Val
                                ' returns 0 for text that does not start with a number.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .Item(mRow, flxALCols.Description) = ""
                                    mValue = False
                                    Exit Function
                                End If
                                ' OnAmount is filled only when it shows zero or less, so a
                                ' positive value typed by the user is kept.
                                If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    ' The "00" format gives a whole number of at least two digits,
                                    ' so 5 becomes "05" and 1234.6 becomes "1235".
                                    .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount")).ToString("00")
                                End If
                                ' For TDS rows an existing non-zero ALAmount is kept, and the
                                ' evaluation runs only when it is 0, with True as its last
                                ' argument. Other behaviors are recalculated on every call with
                                ' False.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                    End If
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                End If
                                ' Row 1 computes its OutPut from the gross total. The number of
                                ' expression tokens is passed along with the row's behavior and
                                ' CalWithBill flag.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                mValue = True
                            Else
                                ' Rows after the first skip the gross-amount check and default
                                ' OnAmount to the whole-number value of the previous row's OutPut.
                                If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut)).ToString("00")
                                End If
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                    End If
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                End If
                                ' This chains the rows: the previous row's OutPut is the base for
                                ' this row's OutPut.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                mValue = True
                            End If
                        ' Piece-based rows default OnAmount to GetTotalPcs() and always
                        ' recalculate ALAmount, with no TDS special case.
                        Case "On Pieces".ToUpper
                            If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalPcs()
                            End If
                            ' ALAmount is written before the row-1 gross check, so it stays filled
                            ' even when that check fails.
                            .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                            ' On a zero gross total, row 1 is cleared and warned about but does
                            ' not exit. Its OutPut is left unchanged and the later line leaves
                            ' mValue False.
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .Item(mRow, flxALCols.Description) = ""
                                    mValue = False
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            ' True for any row after the first, or for row 1 only when a gross
                            ' total exists.
                            If mRow > 1 OrElse Val(flx_ETotals.Item(0, "Amount")) <> 0 Then mValue = True
                        ' Same flow as On Pieces, with GetTotalQty() as the default OnAmount.
                        Case "On Quantity".ToUpper
                            If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalQty()
                            End If
                            .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .Item(mRow, flxALCols.Description) = ""
                                    mValue = False
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            If mRow > 1 OrElse Val(flx_ETotals.Item(0, "Amount")) <> 0 Then mValue = True
                        ' Every row, not only row 1, needs a non-zero gross total for this base.
                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Item(mRow, flxALCols.Description) = ""
                                ' Moves the grid's current column to Description so the cleared
                                ' cell is the one selected.
                                flx_AddLess.Col = flxALCols.Description
                                mValue = False
                                Exit Function
                            End If
                            ' The default OnAmount comes from EvaluatEv.CalculateTDSOnAmount
                            ' applied to the gross total.
                            If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                            End If
                            ' Same TDS rule as OnAmount: a non-zero ALAmount on a TDS row is kept
                            ' rather than recalculated.
                            If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                            End If
                            If mRow = 1 Then
                                ' Unlike the other cases, row 1 here uses its own OnAmount as the
                                ' OutPut base, not the gross total.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                mValue = True
                            Else
                                ' OnAmount is read again after the default above may have filled
                                ' it. The previous row's OutPut is the base only while OnAmount
                                ' still shows zero or less; otherwise the gross total is the base.
                                If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                Else
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                                mValue = True
                            End If
                        ' Any other first token names another Add/Less row. That row's ALAmount
                        ' becomes this row's default OnAmount.
                        Case Else
                            ' The search runs upward from mRow itself to row 1, so the nearest
                            ' match wins. A row whose own Description equals the token matches
                            ' itself.
                            For mLoopCount As Integer = mRow To 1 Step -1
                                ' Descriptions are compared case-insensitively.
                                If .Item(mLoopCount, flxALCols.Description).ToString.ToUpper = mStr(0).ToUpper Then
                                    mFlag = True
                                    ' The match's ALAmount is copied only when this row's OnAmount
                                    ' shows zero or less.
                                    If Val(flx_AddLess.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = .Item(mLoopCount, flxALCols.ALAmount)
                                    End If
                                    If mRow = 1 Then
                                        ' Row 1 computes its OutPut from the gross total here, but
                                        ' without the zero-amount check that the other cases make.
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                        mValue = True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), mStr, mRow, .Item(mRow, flxALCols.Kind), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), mStr.Length), COMPANY_DESIMALS_FORMAT)
                                        mValue = True
                                    End If
                                    ' The search stops at the first match, so rows further up with
                                    ' the same Description are ignored.
                                    Exit For
                                End If
                            Next
                            ' No row at or above mRow carries the named Description. The warning
                            ' names the missing description, and the row is cleared.
                            If mFlag = False Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & mStr(0).ToUpper & " required to calculate " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & flx_AddLess.Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Item(mRow, flxALCols.Description) = ""
                                flx_AddLess.Col = flxALCols.Description
                                mValue = False
                                Exit Function
                            Else
                                mValue = True
                            End If
                    End Select
                Else
                    ' The row is left unchanged, and the function returns False without the
                    ' field-clearing done on other failures.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue") : Exit Function
                End If
            End With
        Catch ex As Exception
            ' Exceptions reports the error, and the function returns mValue as it stood when the
            ' error occurred. It is True only if the row's calculation had already completed.
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            mStr = Nothing
            ' Every path restores the cursor, whether it returns normally, exits early or catches
            ' an exception.
            Cursor = Cursors.Default
        End Try
        ' True means the row's amounts were calculated. False means a failed validation, an
        ' invalid expression, or an error raised before the row's calculation completed.
        Return mValue
    End Function

#End Region

End Class
