' Evaluates one row of the add/less grid on the purchase form, turning its semicolon-separated
' expression into a base amount (OnAmount), an add/less amount (ALAmount) and a running total
' (OutPut). The first token of the expression picks where the base comes from: the gross amount in
' the totals grid, the previous row's OutPut, total pieces, total quantity, or the ALAmount of
' another row found by its description. Most branches evaluate through
' EvaluatEv.EvaluateExpression, round through _ComnFunc.GetAddlessRoundedValue and then build
' OutPut with EvaluatEv.GetAddLessOutPut. Rows after the first read row mRow - 1's OutPut, so that
' row must already be evaluated for the running total to be current. When the needed base is
' missing, the row's Description, Remarks, TransID and RateAmount are cleared after a warning and
' False is returned.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.Interface
Imports Infragistics.Win.UltraWinEditors
Imports GARRETRA.Listers.Product
Imports GARRETRA.Listers.BackOffice
Imports GARRETRA.Listers.Interface
Imports Infragistics.Win
Imports GARRETRA.Printing
Imports ExpressionEv
Imports EPTEngineEv
Imports ColumnCheckEx
Imports GARRETRA.Users.Manager
Imports Sysmanage
Imports GARRETRA.Taxation
Imports GARRETRA.Lib
Imports DevExpress.XtraEditors
Imports System.Drawing.Drawing2D
Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when a branch finished writing ALAmount and OutPut for the row. A null
    ''' expression, an expression with no ";" and the missing-base paths all return False. An
    ''' exception caught below keeps whatever result was set before it was thrown.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        '***************************************************************
        'Purpose: Evalualte Add Less Exression And Assigns to Output Column
        'Parameters:
        '   mRow: Current Row
        '****************************************************************
        CalculateAddLessValue = False
        ' Holds the tokens of the row's Expression cell. Token 0 selects the branch, and the whole
        ' array and its length are passed on to the EvaluatEv helpers.
        Dim objAExpression() As String = Nothing
        ' Set only in the Case Else search, when a row above (or this row) has a description equal
        ' to token 0.
        Dim bFoundDesc As Boolean = False
        Try
            ' The wait cursor is restored in the Finally block, so every exit path, including the
            ' early Exit Function, resets it.
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' With no expression there is nothing to evaluate, and the function returns its
                ' initial False without touching the row.
                If IsNothing(.Item(mRow, flxALCols.Expression)) Then Exit Function
                ' For example, an expression "Freight;x" yields {"Freight", "x"}; token 0
                ' "Freight" matches none of the named cases, so Case Else looks for a row
                ' described "Freight".
                objAExpression = .Item(mRow, flxALCols.Expression).ToString.Split(";")
                ' A single token means the expression carries no part after the base selector, and
                ' it is reported as invalid instead of evaluated.
                If objAExpression.Length > 1 Then
                    ' The case labels are compared against the upper-cased first token, so the
                    ' selector is case-insensitive. When two labels match the same text, only the
                    ' first one listed runs.
                    Select Case objAExpression(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' Row 1 has no previous row, so its base is the gross amount in the
                            ' totals grid. Later rows chain from the previous row's OutPut.
                            If mRow = 1 Then
                                ' A zero gross amount cannot give a base. The row is reset and a
                                ' warning shown, while the result stays False and no amount is
                                ' written.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    CalculateAddLessValue = False
                                Else
                                    ' A non-zero OnAmount is kept, so a base the user entered or
                                    ' loaded survives re-evaluation. Only a zero or empty value is
                                    ' replaced by the gross amount.
                                    If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    ' TDS rows pass True as the last argument of
                                    ' EvaluateExpression, while every other behavior passes False.
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                        Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        ' The rounding helper receives the TransID shown in the
                                        ' grid, so the rounding applied can depend on which
                                        ' add/less item the row holds.
                                        Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), True)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                    Else
                                        ' Any behavior text containing "GST" takes this branch.
                                        If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                            Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                            ' A negative TransID makes ALAmount equal the base
                                            ' amount itself, with no expression evaluation or
                                            ' rounding.
                                            If mId < 0 Then
                                                .Item(mRow, flxALCols.ALAmount) = Val(.Item(mRow, flxALCols.OnAmount))
                                            Else
                                                Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                                ' With the GST amount-edit option at "0", the
                                                ' computed amount always overwrites ALAmount.
                                                ' Otherwise it is written only while ALAmount is 0,
                                                ' so a GST amount the user typed is not replaced on
                                                ' recalculation.
                                                If APP_OPTIONS.CO_GST_AMT_EDIT = "0" Then
                                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                                Else
                                                    If .Item(mRow, flxALCols.ALAmount) = 0 Then
                                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)

                                                    End If
                                                End If
                                            End If
                                        Else
                                            Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                            Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                            .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                        End If
                                    End If

                                    ' The running total for row 1 is built on the gross amount
                                    ' plus this row's ALAmount, according to its behavior and
                                    ' CalWithBill flag; the result is formatted to the company
                                    ' decimal format.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            Else
                                ' For GST rows after the first, the base comes from
                                ' GetGSTOnAmount, fed with the current OnAmount and the previous
                                ' row's OutPut.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                    ' Outside edit mode the GST base is recomputed every time. In
                                    ' edit mode a stored non-zero base is kept, so loaded
                                    ' documents keep their saved GST base.
                                    If Not EditMode Then
                                        .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut))
                                    Else
                                        If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then
                                            .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut))
                                        End If
                                    End If
                                Else
                                    ' A non-GST row with no base inherits the previous row's
                                    ' running total. For example, if row 1's OutPut is 1050.00,
                                    ' row 2 with OnAmount 0 gets 1050 as its base.
                                    If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut))
                                    End If
                                End If

                                ' Same three-way split as for row 1, except that a GST row with a
                                ' negative TransID is still evaluated here rather than copying its
                                ' base.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS" Then
                                    Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), True)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                Else
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                        Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                        ' The same GST amount-edit rule as for row 1 applies:
                                        ' overwrite when the option is "0", otherwise fill only an
                                        ' empty (zero) amount.
                                        If APP_OPTIONS.CO_GST_AMT_EDIT = "0" Then
                                            .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                        Else
                                            If .Item(mRow, flxALCols.ALAmount) = 0 Then
                                                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                            End If
                                        End If
                                    Else
                                        Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                End If

                                ' Rows after the first chain their running total from the previous
                                ' row's OutPut instead of the gross amount.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            End If
                        ' The base is the gross amount unless one is already stored. Unlike the
                        ' OnAmount case, there is no zero-gross check here, and OutPut is always
                        ' built on the gross amount whatever the row number.
                        Case "AMOUNT"
                            If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then
                                .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))
                            End If
                            ' TDS rows are again evaluated with True as the last argument;
                            ' everything else with False.
                            If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS" Then
                                Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), True)
                                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                            Else
                                Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                            End If
                            ' Because the base of OutPut is the gross amount even for later rows,
                            ' this row does not add to the running total of rows above it.
                            .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                            CalculateAddLessValue = True

                        ' The base is the total piece count, used only when the displayed base is
                        ' zero, empty or negative.
                        Case "On Pieces".ToUpper
                            ' GetDataDisplay reads the formatted text of the cell rather than its
                            ' stored value.
                            If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalPcs()
                            End If
                            Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                            ' ALAmount is evaluated and written before the zero-gross check below,
                            ' so on the failure path the row keeps the amount just computed while
                            ' its description is cleared.
                            Dim OnWard As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                            .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, OnWard, conn, COMPANY_DESIMALS_FORMAT)
                            ' As in the other cases, row 1 builds OutPut on the gross amount and
                            ' later rows on the previous row's OutPut.
                            If mRow = 1 Then
                                ' The piece-based amount itself does not need the gross amount,
                                ' but row 1 still refuses to build a running total without it.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    ' Returns at once, and the Finally block still restores the
                                    ' cursor.
                                    Return False
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                End If

                            Else
                                ' For rows after the first, no gross-amount check is made; the
                                ' previous row's OutPut is the base of the running total.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)

                            End If
                            CalculateAddLessValue = True
                        ' Mirrors the piece branch, with the total quantity as the base.
                        Case "On Quantity".ToUpper
                            ' A zero, empty or negative displayed base is replaced by
                            ' GetTotalQty().
                            If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalQty()
                            End If
                            Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                            Dim OnWard As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                            .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, OnWard, conn, COMPANY_DESIMALS_FORMAT)
                            ' The row 1 check on the gross amount and the failure reset match the
                            ' piece branch.
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            CalculateAddLessValue = True

                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), True)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                Else
                                    Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim alValue As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, alValue, conn, COMPANY_DESIMALS_FORMAT)
                                End If
                                If mRow = 1 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                Else
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            End If
                        ' Token 0 names another add/less row, whose computed amount becomes this
                        ' row's base.
                        Case Else
                            ' The search walks upward from the current row to row 1, so the
                            ' nearest matching description wins, and the current row itself is
                            ' checked first.
                            For iCounter As Integer = mRow To 1 Step -1
                                ' The match is on the Description text, ignoring case.
                                If .Item(iCounter, flxALCols.Description).ToString.ToUpper = objAExpression(0).ToUpper Then
                                    bFoundDesc = True
                                    ' A base already above zero is kept; otherwise the referenced
                                    ' row's ALAmount is copied in.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = .Item(iCounter, flxALCols.ALAmount)
                                    End If
                                    ' Only the base of the running total differs here: the gross
                                    ' amount for row 1, the previous row's OutPut for later rows.
                                    If mRow = 1 Then
                                        Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim OnWard As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, OnWard, conn, COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    Else
                                        Dim mId As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim OnWard As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), objAExpression, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(mId, OnWard, conn, COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), objAExpression.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    End If
                                    ' Stops at the first (nearest) match, so a description
                                    ' repeated further up is never used.
                                    Exit For
                                End If
                            Next
                            ' No row above carried the referenced description, so the row cannot
                            ' be evaluated and is reset.
                            If Not bFoundDesc Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                ' The warning names the missing referenced description, taken from
                                ' token 0.
                                MessageBox.Show("Evaluation Failed. " & objAExpression(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                ' Moves the grid's current column to Description so the user can
                                ' pick a new entry for the cleared row.
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                CalculateAddLessValue = True
                            End If
                    End Select
                Else
                    ' Reported through the form's Exceptions handler; the function returns False.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With

        Catch ex As Exception
            ' Any error in evaluation, rounding or grid access ends here, and the result keeps
            ' whatever value was set before the error.
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            objAExpression = Nothing
            ' Runs on every exit, including Exit Function and Return, so the wait cursor never
            ' stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Function
End Class
