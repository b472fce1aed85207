' Works out the sale's net amount and stores it in the form-level fields NET_AMOUNT,
' ACTUAL_NET_AMOUNT, EXCNG_AMT and mdDifference, and shows it in lbl_NetAmount. It starts from the
' Amount in row 0 of flx_ETotals and applies each add/less row of flx_AddLess. It then picks a
' path from three settings: the exchange option, the rate typed in txt_encng and ROUNDOFF_NET_AMT.
' An optional extra add/less amount from TXT_EX_AL is added last. Callers should read the shared
' fields only after a True result, because the fields are reset at the start.
Imports DevExpress.XtraBars.Ribbon.Customization
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    'For ROUND OFF Difference
    ''' <summary>
    ''' Returns True once the net amount is worked out. It returns False when an exception is caught
    ''' or when the amount cell is empty, because Exit Function leaves the default result.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        Dim dTotalAmount As Double = 0.0
        Dim dGrossAmount As Double = 0.0
        ' Inside the exchange branch this default is replaced from the options before it is read,
        ' so the Select cases never see it.
        Dim strExchangeDealing As String = "INDIAN RUPEE"

        ' The results are cleared before anything can fail, so an early exit or a caught exception
        ' leaves zeros, not the figures from the previous call.
        NET_AMOUNT = 0.0
        ACTUAL_NET_AMOUNT = 0.0
        EXCNG_AMT = 0.0
        mdDifference = 0.0
        Dim dRoundOffAmount As Double = 0.0

        Try
            ' The Finally block resets the cursor on every path, including the Exit Function for
            ' an empty Amount cell.
            Cursor = Cursors.WaitCursor
            'Get Amount 
            '---------------------------------------------------
            If IsNothing(flx_ETotals.Item(0, "Amount")) Then Exit Function

            ' Val reads only leading numeric text, so a non-numeric cell gives 0 rather than an
            ' error.
            dTotalAmount = Val(flx_ETotals.Item(0, "Amount"))

            dGrossAmount = dTotalAmount
            '-------------------------------------------------

            'Calculate AddLess
            '-----------------------------------------------------
            '-----------------------------------------------------
            With flx_AddLess
                ' Row 0 is the grid's header row, so data starts at row 1. A grid with only the
                ' header leaves both totals at the line amount.
                For lP As Integer = 1 To .Rows.Count - 1
                    Dim lTRANS_ID As Double = Val(.Item(lP, flxALCols.TransID))
                    Dim isCheck As Integer

                    ' Rows with no positive TransID are skipped, so blank or unsaved rows never
                    ' change either total.
                    If lTRANS_ID > 0 Then
                        ' With the flag set, each row's amount is recalculated just before it is
                        ' read. Otherwise the amount already in the cell is used.
                        If ForceToALCalculation = True Then Call CalculateAddLessValue(lP)

                        ' Upper-casing makes the match case-insensitive. A behavior not in either
                        ' list changes neither total. An empty Behavior cell throws on ToString,
                        ' and the Catch turns that into a False result.
                        Select Case .Item(lP, flxALCols.Behavior).ToString.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "GCESS", "TCS"
                                ' There are two running totals. The bill total takes every row,
                                ' as every row posted in accounts goes to the party. The gross
                                ' total takes it only when PostInAC is unchecked. For example,
                                ' with a line total of 1000 and an ADD row of 50 that has PostInAC
                                ' checked, the total is 1050 and the gross stays 1000.
                                dTotalAmount = dTotalAmount + Val(.Item(lP, flxALCols.ALAmount))

                                isCheck = .GetCellCheck(lP, flxALCols.PostInAC)
                                If isCheck <> CheckEnum.Checked Then dGrossAmount = dGrossAmount + Val(.Item(lP, flxALCols.ALAmount))

                            ' Deductions mirror the add case. With a total of 1000 and a LESS row
                            ' of 30 that has PostInAC unchecked, both the total and the gross
                            ' become 970.
                            Case "LESS", "RGB", "RGP", "BROK", "BOXLESS"
                                dTotalAmount = dTotalAmount - Val(.Item(lP, flxALCols.ALAmount))

                                isCheck = .GetCellCheck(lP, flxALCols.PostInAC)
                                If isCheck <> CheckEnum.Checked Then dGrossAmount = dGrossAmount - Val(.Item(lP, flxALCols.ALAmount))
                        End Select


                    End If
                Next
            End With
            '-----------------------------------------------------


            '------------------------------------------------------------
            If APP_OPTIONS.CO_SALE_ENBL_EXCNG_DLG = "1" Then
                strExchangeDealing = APP_OPTIONS.CO_SALE_CURRENCY_DEALING
                ' A blank or zero rate means no conversion, so the amounts stay in the base
                ' currency.
                If Val(txt_encng.Text) = 0 Then
                    If ROUNDOFF_NET_AMT Then
                        ' Formatting with "0" and reading the string back rounds to a whole
                        ' number. For example, 1049.6 becomes 1050, so mdDifference is 0.4.
                        dRoundOffAmount = Val((dTotalAmount).ToString("0"))

                        mdDifference = (dRoundOffAmount - dTotalAmount)
                        lbl_NetAmount.Text = "Amount : " & dRoundOffAmount.ToString(COMPANY_DESIMALS_FORMAT)

                        ' The gross total takes the same round-off difference, and the string
                        ' round trip trims it to the company's decimal places. For example, a
                        ' gross of 1000 becomes 1000.4.
                        dGrossAmount = Val((dGrossAmount + mdDifference).ToString(COMPANY_DESIMALS_FORMAT))
                        NET_AMOUNT = dRoundOffAmount
                        ACTUAL_NET_AMOUNT = dGrossAmount
                    Else
                        lbl_NetAmount.Text = "Amount : " & dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT)
                        dGrossAmount = Val(dGrossAmount.ToString(COMPANY_DESIMALS_FORMAT))
                        NET_AMOUNT = Val(dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT))
                        ACTUAL_NET_AMOUNT = dGrossAmount
                    End If
                    EXCNG_AMT = NET_AMOUNT
                Else
                    If ROUNDOFF_NET_AMT Then
                        EXCNG_AMT = Val((dTotalAmount).ToString("0"))

                        ' Each case sets dRoundOffAmount to the total itself, so mdDifference
                        ' comes out 0 here. The gross adjustment after the Select then only trims
                        ' to company decimals.
                        Select Case strExchangeDealing
                            Case "UAE DIRHAM"
                                Dim dolltotalamount As Double = (dTotalAmount / Val(txt_encng.Text)).ToString("0")
                                dGrossAmount = dTotalAmount
                                dRoundOffAmount = dTotalAmount
                                mdDifference = (dRoundOffAmount - dTotalAmount)
                                lbl_NetAmount.Text = "DHRS: " & dRoundOffAmount.ToString(COMPANY_DESIMALS_FORMAT) & "   $:" & dolltotalamount.ToString(COMPANY_DESIMALS_FORMAT)
                            Case "INDIAN RUPEE"
                                Dim dolltotalamount As Double = (dTotalAmount / Val(txt_encng.Text)).ToString("0")
                                dGrossAmount = dTotalAmount / CDbl(Val(txt_encng.Text).ToString(COMPANY_DESIMALS_FORMAT))
                                dRoundOffAmount = dTotalAmount
                                mdDifference = (dRoundOffAmount - dTotalAmount)
                                dRoundOffAmount = (dRoundOffAmount / Val(txt_encng.Text))
                                lbl_NetAmount.Text = "RS:" & dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT) & "  $:" & dRoundOffAmount.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                dGrossAmount = dTotalAmount
                                dRoundOffAmount = dTotalAmount
                                mdDifference = (dRoundOffAmount - dTotalAmount)
                                lbl_NetAmount.Text = "USD : " & dRoundOffAmount.ToString(COMPANY_DESIMALS_FORMAT)
                        End Select
                        dGrossAmount = Val((dGrossAmount + mdDifference).ToString(COMPANY_DESIMALS_FORMAT))
                        ' On this path NET_AMOUNT keeps the unrounded total. ACTUAL_NET_AMOUNT
                        ' comes from GetGrossAmt, not from the running gross total.
                        NET_AMOUNT = dTotalAmount
                        ACTUAL_NET_AMOUNT = GetGrossAmt()
                    Else
                        EXCNG_AMT = dTotalAmount
                        Select Case strExchangeDealing
                            Case "UAE DIRHAM"
                                Dim dolltotalamount As Double = (dTotalAmount / Val(txt_encng.Text))
                                dGrossAmount = dTotalAmount
                                lbl_NetAmount.Text = "DHRS: " & dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT) & "   $:" & dolltotalamount.ToString(COMPANY_DESIMALS_FORMAT)
                                dGrossAmount = Val(dGrossAmount.ToString(COMPANY_DESIMALS_FORMAT))
                                NET_AMOUNT = Val(dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT))
                                dRoundOffAmount = NET_AMOUNT
                                ACTUAL_NET_AMOUNT = dGrossAmount
                            Case "INDIAN RUPEE"
                                Dim dolltotalamount As Double = (dTotalAmount / Val(txt_encng.Text))
                                dGrossAmount = dTotalAmount

                                dRoundOffAmount = dTotalAmount
                                mdDifference = (dRoundOffAmount - dTotalAmount)
                                ' In this branch the total stays in rupees and is divided by the rate
                                ' for the dollar figure. For example, 8300 at a rate of 83 shows as $100.
                                dRoundOffAmount = Val(dRoundOffAmount.ToString(COMPANY_DESIMALS_FORMAT))

                                lbl_NetAmount.Text = "RS. : " & dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT) & "   $:" & dolltotalamount.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                dGrossAmount = dTotalAmount
                                lbl_NetAmount.Text = "USD : " & dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT)
                                dGrossAmount = CDbl(dGrossAmount.ToString(COMPANY_DESIMALS_FORMAT))
                                NET_AMOUNT = CDbl(dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT))
                                dRoundOffAmount = NET_AMOUNT
                                ACTUAL_NET_AMOUNT = dGrossAmount
                        End Select
                        ' These three lines run after every case and overwrite NET_AMOUNT and
                        ' ACTUAL_NET_AMOUNT. For the dirham and other cases the values are the
                        ' same as those set inside the case. For rupees, NET_AMOUNT becomes the
                        ' total trimmed to company decimals.
                        dGrossAmount = Val((dGrossAmount + mdDifference).ToString(COMPANY_DESIMALS_FORMAT))
                        NET_AMOUNT = dRoundOffAmount
                        ACTUAL_NET_AMOUNT = dGrossAmount
                    End If
                End If
            Else
                If ROUNDOFF_NET_AMT Then
                    ' Away-from-zero rounding turns 1049.5 into 1050, giving mdDifference 0.5.
                    ' Unlike the exchange branch, ACTUAL_NET_AMOUNT keeps the gross without that
                    ' difference.
                    dRoundOffAmount = Math.Round(dTotalAmount, 0, MidpointRounding.AwayFromZero)
                    mdDifference = (dRoundOffAmount - dTotalAmount)
                    lbl_NetAmount.Text = "Amount : " & dRoundOffAmount.ToString(COMPANY_DESIMALS_FORMAT)
                    NET_AMOUNT = dRoundOffAmount
                    ACTUAL_NET_AMOUNT = dGrossAmount
                Else
                    lbl_NetAmount.Text = "Amount : " & dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT)
                    ' Reading back the formatted string trims both amounts to the company's
                    ' decimal places, so the stored and shown figures match.
                    dGrossAmount = Val(dGrossAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = Val(dTotalAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = dGrossAmount
                End If
                ' With the exchange option off, the exchange amount is simply the net amount.
                EXCNG_AMT = NET_AMOUNT
            End If

            'Check Extra Addless Label and Add it with Net Amount
            If Val(APP_OPTIONS.CO_SALE_EXTRA_AL) = 1 Then
                ' The extra amount is added after rounding, so it never enters mdDifference. It
                ' goes into NET_AMOUNT and ACTUAL_NET_AMOUNT but not EXCNG_AMT.
                NET_AMOUNT += Val(TXT_EX_AL.Text)
                ACTUAL_NET_AMOUNT += Val(TXT_EX_AL.Text)
                If ROUNDOFF_NET_AMT Then
                    ' Math.Round with no mode rounds halves to even, so 1050.5 shows as 1050.00.
                    ' The stored NET_AMOUNT stays unrounded.
                    lbl_NetAmount.Text = "Amount : " & Math.Round(NET_AMOUNT, 0).ToString("0.00")
                Else
                    lbl_NetAmount.Text = "Amount : " & NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT)
                End If
            End If

            ' Reached only when every step above has finished without an exception.
            CalculateNETAmount = True

        Catch ex As Exception
            ' Fields already assigned before the exception are not reset here, so they may hold
            ' partial results.
            CalculateNETAmount = False
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

End Class
