' Computes one row of the add/less charges grid (flx_AddLess) from the expression stored in that
' row. The text before the first ';' picks the base the charge is worked on: the gross amount in
' flx_ETotals, total pieces, total quantity, a value from CalculateTDSOnAmount, or the charge
' amount of an earlier row whose Description matches. EvaluateExpression turns the row's rate and
' base into the charge (ALAmount). GetAddLessOutPut then applies that charge to a running total,
' which is stored in OutPut. Each row after the first chains from the previous row's OutPut, so
' earlier rows must be calculated before later ones.
#Region "Imports"

Imports GARRETRA.Common
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Common.ConfigManager
Imports GARRETRA.Validator
Imports GARRETRA.Options
Imports GARRETRA.Printing
Imports GARRETRA.Menus

Imports C1.Win.C1FlexGrid
Imports ExpressionEv
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

#End Region

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Functions"
    ''' <summary>
    ''' Returns True once OnAmount, ALAmount and OutPut are written for mRow. Returns False when the
    ''' required base is zero or cannot be found; in that case it clears Remarks, TransID,
    ''' RateAmount and Description and shows a message. Also returns False (the Boolean default) for
    ''' an expression without ';' or after a caught exception. Row 1 is treated as the first charge
    ''' row: its running total comes from flx_ETotals row 0 instead of a previous grid row.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' Amt holds the split expression. Found is set only by the Case Else search for a row with
        ' a matching description.
        Dim Amt() As String : Dim Found As Boolean = False
        Try
            ' The wait cursor is reset in Finally, so every Return path restores it.
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' An expression such as "OnAmount;5" splits into two parts, with Amt(0) =
                ' "OnAmount". The whole array is passed to EvaluateExpression, and its length is
                ' passed to GetAddLessOutPut.
                Amt = .Item(mRow, flxALCols.Expression).ToString.Split(CChar(";"))
                ' An expression with no ';' gives a single element. It is rejected with a message,
                ' and the function falls through to return False.
                If Amt.Length > 1 Then
                    'Check for Mathematical Expression 
                    Select Case Amt(0).ToUpper
                        ' Both sides are upper-cased, so the keyword match ignores case.
                        Case "OnAmount".ToUpper
                            'Check If Prev Amount get Value of Zero then don't allow to add more Charges
                            If mRow = 1 Then
                                ' A first row cannot be worked on a zero gross amount. The row's
                                ' identifying fields are cleared so it no longer carries a charge.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & _
                                    "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    ' Description is cleared only after the message, because the
                                    ' message text reads it.
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    ' The base is filled in only when the displayed value is zero,
                                    ' negative or non-numeric. A base the user typed survives
                                    ' recalculation. Val reads the leading number of the display
                                    ' text, so blank text counts as 0.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))
                                    ' For TDS rows the charge is computed only while ALAmount is
                                    ' still zero, so an existing TDS amount is kept. Non-TDS rows
                                    ' are recomputed every time. The extra True argument is passed
                                    ' only on the TDS path.
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                        If Val(.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind)), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' The running total for the first row starts from the gross
                                    ' amount. The result is formatted to company decimals before
                                    ' it is stored.
                                    .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                    Return True
                                End If
                            Else
                                ' A later row defaults its base to the previous row's OutPut. For
                                ' example, if row 1 ends at 1050, row 2 is worked on 1050 unless a
                                ' positive base is already present.
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut))
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If Val(.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind)), COMPANY_DESIMALS_FORMAT)
                                End If
                                ' The previous row's OutPut is read again with CDbl here, so a
                                ' non-numeric value in that cell throws and is caught below.
                                .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                Return True
                            End If
                        Case "On Pieces".ToUpper
                            ' The base defaults to the total pieces rather than an amount.
                            ' ALAmount is computed before the gross check, and that check still
                            ' applies to row 1.
                            If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = GetTotalPcs()
                            .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind)), COMPANY_DESIMALS_FORMAT)
                            'Check If Prev Amount get Value of Zero then don't allow to add more Charges
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & _
                                    "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    ' Row 1 still chains from the gross amount, even though its
                                    ' charge was worked on pieces.
                                    .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            Return True
                        ' This branch works like the pieces branch, but the default base comes
                        ' from GetTotalQty.
                        Case "On Quantity".ToUpper
                            If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = GetTotalQty()
                            .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind)), COMPANY_DESIMALS_FORMAT)
                            'Check If Prev Amount get Value of Zero then don't allow to add more Charges
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & _
                                    "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    ' The running total for the first row starts from the gross
                                    ' amount, as in the other branches.
                                    .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                    .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            Return True
                        ' Unlike the branches above, the zero-gross check applies to every row,
                        ' not only row 1.
                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & _
                                "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                ' Moves the grid's current column to Description so the user can
                                ' pick the charge again.
                                .Col = flxALCols.Description
                                Return False
                            End If
                            ' The default base comes from CalculateTDSOnAmount applied to the
                            ' gross amount, not from the gross amount directly.
                            If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = Format(CalculateTDSOnAmount(flx_AddLess, Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                            If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                If Val(.GetDataDisplay(mRow, flxALCols.ALAmount)) = 0 Then .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind), True), COMPANY_DESIMALS_FORMAT)
                            Else
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind)), COMPANY_DESIMALS_FORMAT)
                            End If
                            ' Row 1's running total starts from its own OnAmount rather than from
                            ' the gross amount, unlike the other branches.
                            If mRow = 1 Then
                                .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                Return True
                            Else
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                ' Later rows apply the charge to the previous row's OutPut, as in
                                ' the other branches.
                                .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                Return True
                            End If
                        ' Any other keyword is treated as the Description of another charge row.
                        ' The search runs from mRow back to row 1, includes mRow itself, and
                        ' matches without regard to case.
                        Case Else
                            'Check Extra Charges Expression Name And Amt get Value of Zero then don't allow to add more Charges
                            For i As Integer = mRow To 1 Step -1
                                If .Item(i, flxALCols.Description).ToString.ToUpper = Amt(0).ToUpper Then
                                    Found = True
                                    ' The default base is the matched row's charge. For example,
                                    ' if Amt(0) is "FREIGHT" and the FREIGHT row has ALAmount 200,
                                    ' this row is worked on 200.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = .Item(i, flxALCols.ALAmount)
                                    If mRow = 1 Then
                                        ' On a match the function returns inside the loop, so only
                                        ' the nearest matching row at or above mRow is used.
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind)), COMPANY_DESIMALS_FORMAT)
                                        ' The first row chains from the gross amount; later rows
                                        ' chain from the previous row's OutPut.
                                        .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                        Return True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), Amt, mRow, .Item(mRow, flxALCols.Kind)), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), Amt.Length), COMPANY_DESIMALS_FORMAT)
                                        Return True
                                    End If
                                    Exit For
                                End If
                            Next
                            ' No earlier or current row carries the named description. The row is
                            ' cleared and the message names the missing charge.
                            If Not Found Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & Amt(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & _
                                "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                Else
                    ' A malformed expression only shows this message; the grid cells are left
                    ' unchanged.
                    DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Add/Less Description", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End With
        Catch ex As Exception
            ' The tag in the message identifies where the error came from. Failed CDbl conversions
            ' of empty or non-numeric cells end here, and the function returns False.
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddLess_AfterEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' This runs on every path, including each early Return, so the cursor never stays as
            ' the wait cursor.
            Amt = Nothing : Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region
End Class
