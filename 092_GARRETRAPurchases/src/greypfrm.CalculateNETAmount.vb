' Works out the bill's net amount from the gross total in the totals grid, adding or subtracting
' each add/less row by its behavior. It also keeps an "actual" net amount that leaves out rows
' that are both posted in accounts and calculated with the bill. Each row is recalculated by
' CalculateAddLessValue before its amount is read. Results go to NET_AMOUNT, ACTUAL_NET_AMOUNT and
' the net amount label, and True is returned only when no exception occurs.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.modCommon
Imports EPTEngineEv.EPTEngine
Imports GARRETRA.Common
Imports GARRETRA.Users.Manager

Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form


    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        CalculateNETAmount = False

        ' Resetting first means an early exit or an error leaves both fields at zero.
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            ' With no gross amount the function warns and returns False, and both fields stay
            ' zero.
            If IsNothing(flx_ETotals(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            Dim NetAmount As Double = Val(flx_ETotals(0, "Amount"))

            Dim ActualNetAmount As Double = NetAmount

            With Me.flx_AddLess
                For rLoop As Integer = 1 To .Rows.Count - 1
                    ' Rows whose TransID is not positive add nothing to either total.
                    If Not Val(.Item(rLoop, flxALCols.TransID)) > 0 Then Continue For

                    ' Recalculating first makes the sums use the row's current ALAmount.
                    CalculateAddLessValue(rLoop)

                    ' Behavior is upper-cased, so matching ignores case, and any unlisted behavior
                    ' changes neither total.
                    Select Case .Item(rLoop, flxALCols.Behavior).ToString.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                            NetAmount += Val(.Item(rLoop, flxALCols.ALAmount))

                            'Amounts posted in accounts and calculated with the bill stay out of the actual net amount
                            If .GetCellCheck(rLoop, flxALCols.PostInAC) = CheckEnum.Checked And .Item(rLoop, flxALCols.CalWithBill) = "1" Then
                                Continue For
                            End If
                            ActualNetAmount += Val(.Item(rLoop, flxALCols.ALAmount))
                        Case "less".ToUpper
                            NetAmount -= Val(.Item(rLoop, flxALCols.ALAmount))

                            'Amounts posted in accounts and calculated with the bill stay out of the actual net amount
                            If .GetCellCheck(rLoop, flxALCols.PostInAC) = CheckEnum.Checked And .Item(rLoop, flxALCols.CalWithBill) = "1" Then
                                Continue For
                            End If

                            ActualNetAmount -= Val(.Item(rLoop, flxALCols.ALAmount))
                    End Select

                Next
            End With

            'ROUND OFF THE AMOUNT AS PER COMPANY LEVEL SETTING
            If ROUNDOFF_NET_AMT Then
                Dim roundNetAmount, differenceAmt As Double
                ' Formatting with "0" rounds to a whole number, e.g. 1234.56 becomes 1235 with a
                ' difference of 0.44.
                roundNetAmount = Val(NetAmount.ToString("0"))
                differenceAmt = roundNetAmount - NetAmount

                lbl_NetAmount.Text = "Amount : " & roundNetAmount.ToString(COMPANY_DESIMALS_FORMAT)

                ' The actual amount moves by the same round-off, e.g. 1200.56 becomes 1201.00.
                ActualNetAmount = Val((ActualNetAmount + differenceAmt).ToString(COMPANY_DESIMALS_FORMAT))
                NET_AMOUNT = roundNetAmount
                ACTUAL_NET_AMOUNT = ActualNetAmount
            Else
                lbl_NetAmount.Text = "Amount : " & NetAmount.ToString(COMPANY_DESIMALS_FORMAT)
                ActualNetAmount = Val(ActualNetAmount.ToString(COMPANY_DESIMALS_FORMAT))

                ' Formatting and re-reading trims both amounts to the company's decimal places.
                NET_AMOUNT = Val(NetAmount.ToString(COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = ActualNetAmount

            End If

            CalculateNETAmount = True

        Catch ex As Exception
            CalculateNETAmount = False
            ' Errors are reported through Exceptions and the function returns False, and the
            ' Finally block still restores the cursor.
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
