' Recalculates one row of the entry grid flx_Entry and the grid's totals, then turns those totals
' plus the add/less grid into the order's net amount. EvaluatateFormulaAndTotals first calls
' CalculateFold to adjust the row's quantity. It then walks the visible columns whose UserData
' holds a pipe-separated spec, evaluates each column's formula into the row, and rewrites that
' column's total in row 0 of flx_ETotals. CalculateNETAmount reads the Amount total from that row,
' so it is only current after the totals have been refreshed. It applies each add/less row, then
' sets the label and the shared NET_AMOUNT and ACTUAL_NET_AMOUNT values.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Listers

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region "Calculations"

    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim FieldFormula() As String = Nothing
        Try
            With flx_Entry
                Me.Cursor = Cursors.WaitCursor
                CalculateFold(mRow)
                For mCount As Int32 = 1 To .Cols.Count - 1
                    If .Cols(mCount).Visible Then
                        If Not IsNothing(.Cols(mCount).UserData) Then

                            ' The spec is read by position: part 1 is a keep-or-zero flag for
                            ' Amount, part 2 marks a totalled column, and part 3 is the formula. A
                            ' spec with fewer than four parts throws, and the Catch then skips
                            ' every remaining column.
                            FieldFormula = .Cols(mCount).UserData.ToString().Split("|"c)

                            If FieldFormula(3).Trim().Length > 0 Then
                                ' Formulas starting with "IIF{" go to the multi-decision
                                ' evaluator; all other formulas go to the plain expression
                                ' evaluator.
                                If Mid(FieldFormula(3).ToString(), 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(mCount).Name.ToUpper = "Amount".ToUpper Then
                                        ' Amount is only computed when Rate is positive. Otherwise
                                        ' it is zeroed if part 1 is "0", and left unchanged if
                                        ' not.
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx_Entry(mRow, mCount) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, FieldFormula(3)), .Cols(mCount).Format)
                                        Else
                                            If FieldFormula(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry(mRow, mCount) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, FieldFormula(3)), .Cols(mCount).Format)
                                    End If
                                Else


                                    If .Cols(mCount).Name.ToUpper = "Rate".ToUpper Then
                                        flx_Entry(mRow, mCount) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, mCount, "30/06/2017", 0), .Cols(mCount).Format)
                                    ElseIf .Cols(mCount).Name.ToUpper = "Amount".ToUpper Then
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx_Entry(mRow, mCount) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, FieldFormula(3), "", 0, 0, False), .Cols(mCount).Format)
                                        Else
                                            If FieldFormula(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry(mRow, mCount) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, FieldFormula(3), "", 0, 0, False), .Cols(mCount).Format)
                                    End If

                                End If
                            Else
                                ' Without a formula, only Rate and NETRATE are still derived;
                                ' other columns keep what was typed.
                                If .Cols(mCount).Name.ToUpper = "Rate".ToUpper Then
                                    flx_Entry(mRow, mCount) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, mCount, "30/06/2017", 0), .Cols(mCount).Format)
                                ElseIf .Cols(mCount).Name.ToUpper = "NETRATE" Then
                                    flx_Entry(mRow, mCount) = CalculateNetRate(mRow)
                                End If
                            End If

                            If FieldFormula(2) = "1" Then
                                ' If an OK column exists, only ticked rows count toward the total,
                                ' so unticked lines drop out of the sum.
                                If SearchColumns("OK") Then
                                    flx_ETotals(0, mCount) = 0.0
                                    For mcCount As Int32 = 1 To .Rows.Count - 1
                                        If .Item(mcCount, "OK") = True Then
                                            flx_ETotals(0, mCount) = Format(Val(flx_ETotals(0, mCount)) + Val(.Item(mcCount, mCount)), flx_ETotals.Cols(mCount).Format)
                                        End If
                                    Next
                                Else
                                    flx_ETotals(0, mCount) = 0.0
                                    For mcCount As Int32 = 1 To .Rows.Count - 1
                                        flx_ETotals(0, mCount) = Format(Val(flx_ETotals(0, mCount)) + Val(.Item(mcCount, mCount)), flx_ETotals.Cols(mCount).Format)
                                    Next
                                End If
                            Else
                                ' Columns not marked for totals get a blank total rather than
                                ' zero.
                                flx_ETotals(0, mCount) = ""
                            End If
                        End If
                    End If
                Next mCount
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            FieldFormula = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CalculateFold(ByVal mRow As Integer)
        Dim mFold As Double = 0
        Dim mKdLess As Double = 0
        Dim mGQty As Double = 0
        Try
            ' FOLD is treated as a percentage of GQTY, where 100 means no change. For example,
            ' FOLD 102 and GQTY 50 give 50*2*0.01 = 1, so qty becomes 51; FOLD 98 gives qty 49. An
            ' empty FOLD reads as 0, which gives -100 and makes qty 0.
            If SearchColumns("FOLD") And SearchColumns("GQTY") Then
                With flx_Entry
                    mFold = Val(.GetDataDisplay(mRow, "FOLD")) - 100
                    mGQty = Val(.GetDataDisplay(mRow, "GQTY"))
                    mKdLess = mGQty * mFold * 0.01
                    If SearchColumns("FOLDLESS") Then .Item(mRow, "FOLDLESS") = mKdLess
                    .Item(mRow, "qty") = mGQty + mKdLess
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateFold")
        End Try
    End Sub

    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        CalculateNETAmount = False
        ' The shared amounts are cleared first, so an early exit or a failure leaves them at zero.
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' If there is no gross amount, a warning is shown and the function jumps past the
            ' calculation, returning False; the Finally block still restores the cursor.
            If IsNothing(flx_ETotals.Item(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo exitsub
            End If

            Dim mGrossAmount As Double = Val(flx_ETotals.Item(0, "Amount"))
            Dim mNetAmount As Double = mGrossAmount

            With flx_AddLess

                For mcount As Int32 = 1 To .Rows.Count - 1
                    ' Only rows with a positive TransID are applied. CalculateAddLessValue
                    ' refreshes the row's ALAmount before it is read below, and behaviours not
                    ' listed in the cases are ignored.
                    If Val(.Item(mcount, flxALCols.TransID)) > 0 Then
                        CalculateAddLessValue(mcount)

                        Select Case .Item(mcount, flxALCols.Behavior).ToString.ToUpper
                            Case "add".ToUpper, "vat".ToUpper, "excise".ToUpper, "cst".ToUpper, "stax".ToUpper
                                mGrossAmount += Val(.Item(mcount, flxALCols.ALAmount))
                                ' The empty Then branch is intentional. A row that is both posted
                                ' in accounts and calculated with the bill changes only the gross
                                ' amount, not the net amount.
                                If .GetCellCheck(mcount, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mcount, flxALCols.CalWithBill) = "1" Then
                                Else
                                    mNetAmount += Val(.Item(mcount, flxALCols.ALAmount))
                                End If

                            Case "less".ToUpper, "rgb".ToUpper, "rgp".ToUpper
                                mGrossAmount -= Val(.Item(mcount, flxALCols.ALAmount))
                                If .GetCellCheck(mcount, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mcount, flxALCols.CalWithBill) = "1" Then
                                Else
                                    mNetAmount -= Val(.Item(mcount, flxALCols.ALAmount))
                                End If
                        End Select

                    End If
                Next

                ' With round-off on, the gross is rounded to a whole number and the same
                ' difference is added to the net. For example, gross 1234.56 becomes 1235, a
                ' difference of 0.44, and a net of 1200.10 becomes 1200.54.
                If ROUNDOFF_NET_AMT Then
                    Dim mTempNetAmount As Double = Val(mGrossAmount.ToString("0"))

                    Dim mdiff As Double = mTempNetAmount - mGrossAmount

                    lbl_NetAmount.Text = "Amount : " & mTempNetAmount.ToString(COMPANY_DESIMALS_FORMAT)

                    mNetAmount = Val((mNetAmount + mdiff).ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = mTempNetAmount
                    ACTUAL_NET_AMOUNT = mNetAmount
                Else
                    ' Without round-off, both amounts are only trimmed to the company's decimal
                    ' format.
                    lbl_NetAmount.Text = "Amount : " & mGrossAmount.ToString(COMPANY_DESIMALS_FORMAT)

                    mNetAmount = Val(mNetAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = Val(mGrossAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = mNetAmount

                End If
                ' Success is reported only after both shared amounts are set; an exception sets
                ' the result back to False.
                CalculateNETAmount = True
            End With
        Catch ex As Exception
            CalculateNETAmount = False
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            Me.Cursor = Cursors.Default
        End Try
exitsub:
    End Function

#End Region


End Class
