' Computes receipt figures from the form's grids and saves a cheque receipt. FLX_BILLS holds bill
' rows of type BILL, PART or RG, each with a current payment and a balance. _FLX_HIDDEN holds
' payment lines keyed by bill id, and a typeid of -1 marks the payment itself. The helpers scan
' these grids row by row and read cells through Val, so blank or non-numeric cells count as 0;
' results go back into FLX_BIL_TOTAL and the text boxes. SaveData validates the header, runs the
' save steps in a fixed order with any failure stopping the rest, then resets the form, while each
' helper catches its own exceptions, shows a tagged message and returns what it had so far.
Imports GARRETRA.Common.DbOperations
Imports GARRETRA.Common.SharedFunctions
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Returns the Amount of the first hidden-grid row for this bill whose typeid is -1, or 0 when
    ''' no row matches; the bill's other rows, whatever their typeid, are ignored.
    ''' </summary>
    Private Function GetPaymentAmount(ByVal pbillid As Integer) As Double
        Dim amt As Double = 0
        Try
            With _FLX_HIDDEN
                For i As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcPay.billid)) = pbillid And Val(.GetDataDisplay(i, _fcPay.typeid)) = -1 Then
                        amt = Val(.GetDataDisplay(i, _fcPay.Amount))
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetPaymentAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return amt
    End Function
    ''' <summary>
    ''' There is no Exit For, so when a bill has several hidden rows the Balance of the last one
    ''' wins; the result is 0 when the bill has no rows.
    ''' </summary>
    Private Function GetBillBalance(ByVal pbillid As Integer) As Double
        Dim BALANCE As Double = 0
        Try
            With _FLX_HIDDEN
                For i As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcPay.billid)) = pbillid Then
                        BALANCE = Val(.GetDataDisplay(i, _fcPay.Balance))
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillBalance]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return BALANCE
    End Function
    ''' <summary>
    ''' Starts from the typed cheque amount, adds the current payment of every PART and RG row, then
    ''' subtracts the typeid -1 payments in the hidden grid. The result is shown in TXT_CHQ_BALANCE
    ''' and returned. A nonzero pRow leaves out the payments of the bill in the selected row, giving
    ''' the balance still open for that bill.
    ''' </summary>
    Private Function GetChequeBalance(Optional ByVal pRow As Integer = 0) As Double


        Dim BILLAMT As Double = 0
        Dim AMTPAID As Double = 0
        BILLAMT = Val(TXT_CHQ_AMT.Text)
        Dim Billid As Integer = 0
        Try
            ' With no selected bill row the function returns 0 and leaves TXT_CHQ_BALANCE
            ' unchanged.
            If FLX_BILLS.Row < 0 Then Exit Function

            ' Only the pRow branch uses this id.
            Billid = Val(FLX_BILLS.GetDataDisplay(FLX_BILLS.Row, _fcBills.billid))
            If pRow <> 0 Then
                With FLX_BILLS
                    For i As Integer = 0 To .Rows.Count - 1
                        If .GetDataDisplay(i, _fcBills.types).ToUpper = "PART" Or .GetDataDisplay(i, _fcBills.types).ToUpper = "RG" Then
                            ' Rows without a bill id, such as the blank entry row, add nothing.
                            If Val(.GetDataDisplay(i, _fcBills.billid)) = 0 Then Continue For
                            BILLAMT += Val(.GetDataDisplay(i, _fcBills.currentpay))
                        End If

                    Next
                End With
                With _FLX_HIDDEN
                    For i As Integer = 0 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, _fcPay.billid)) = 0 Then Continue For
                        ' The selected bill's own payment is skipped, so it does not reduce the
                        ' balance reported for that bill.
                        If Val(.GetDataDisplay(i, _fcPay.billid)) = Billid Then Continue For
                        If Val(.GetDataDisplay(i, _fcPay.typeid)) = -1 Then
                            AMTPAID += Val(.GetDataDisplay(i, _fcPay.Amount))
                        End If
                    Next
                End With
                ' Example: cheque 1000, an RG row with 50, and payments of 300 and 200 on other
                ' bills gives 1050 - 500 = 550. When the other payments exceed the cheque this
                ' branch shows a negative balance.
                AMTPAID = BILLAMT - AMTPAID
            Else
                With FLX_BILLS
                    For i As Integer = 0 To .Rows.Count - 1
                        If .GetDataDisplay(i, _fcBills.types).ToUpper = "PART" Or .GetDataDisplay(i, _fcBills.types).ToUpper = "RG" Then
                            If Val(.GetDataDisplay(i, _fcBills.billid)) = 0 Then Continue For
                            BILLAMT += Val(.GetDataDisplay(i, _fcBills.currentpay))
                        End If
                    Next
                End With

                With _FLX_HIDDEN
                    For i As Integer = 0 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, _fcPay.billid)) = 0 Then Continue For
                        If Val(.GetDataDisplay(i, _fcPay.typeid)) = -1 Then
                            AMTPAID += Val(.GetDataDisplay(i, _fcPay.Amount))
                        End If
                    Next
                End With
                ' As in the pRow branch, this can go negative when the payments exceed the cheque
                ' plus the PART and RG amounts.
                AMTPAID = BILLAMT - AMTPAID
            End If
            ' Two decimals are always shown, so a balance of 550 appears as "550.00".
            TXT_CHQ_BALANCE.Text = AMTPAID.ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[GetChequeBalance]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return AMTPAID
    End Function
    ''' <summary>
    ''' When _CHQAMT_GIVEN is set, the typed cheque amount is returned as it stands. Otherwise the
    ''' amount is the sum of current payments on BILL rows, so BILL rows paying 400 and 250 plus a
    ''' PART row paying 50 give 650. PART and RG rows are added only in GetChequeBalance.
    ''' </summary>
    Private Function GenerateChequeAmount() As Double
        Dim AMT As Double = 0
        Try
            If _CHQAMT_GIVEN = True Then Return Val(TXT_CHQ_AMT.Text)
            With FLX_BILLS
                For i As Integer = 0 To .Rows.Count - 1
                    If .GetDataDisplay(i, _fcBills.types).ToUpper = "BILL" Then
                        If Val(.GetDataDisplay(i, _fcBills.billid)) = 0 Then Continue For
                        AMT += Val(.GetDataDisplay(i, _fcBills.currentpay))
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateChequeAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return AMT
    End Function
    ''' <summary>
    ''' Returns the bill number text of the first bill-grid row with this id, or an empty string
    ''' when no row matches.
    ''' </summary>
    Private Function GetBillNumber(ByVal billid As Integer) As String

        Dim BILL As String = ""
        Try
            With FLX_BILLS
                For i As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcBills.billid)) = billid Then
                        BILL = .GetDataDisplay(i, _fcBills.bill)
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[GetBillNumber]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return BILL
    End Function

    ''' <summary>
    ''' Sums the current payment and the bill balance over bill rows from row 1 onward that carry a
    ''' bill id. Both totals are written to row 0 of the totals grid with two decimals.
    ''' </summary>
    Private Sub CalculateTotals()
        Dim CURRENTBALANCE As Double = 0
        Dim CURRENTPAYMENT As Double = 0
        Try
            With FLX_BILLS
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcBills.billid)) = 0 Then Continue For
                    CURRENTPAYMENT += Val(.GetDataDisplay(i, _fcBills.currentpay))
                    CURRENTBALANCE += Val(.GetDataDisplay(i, _fcBills.bilbal))
                Next
            End With
            With FLX_BIL_TOTAL

                .Item(0, _fcBills.currentpay) = CURRENTPAYMENT.ToString("0.00")
                .Item(0, _fcBills.bilbal) = CURRENTBALANCE.ToString("0.00")
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CaculateTotals]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the bill numbers that have a typeid -1 payment in the
    ''' hidden grid, such as "B12,B15", and puts it in the remarks box.
    ''' </summary>
    Private Sub GenerateRemarks()
        Dim REMARKS As String = ""
        Try
            With FLX_BILLS
                For i As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcBills.billid)) > 0 Then
                        If IsPaymentExist(Val(.GetDataDisplay(i, _fcBills.billid))) Then
                            REMARKS = REMARKS & .GetDataDisplay(i, _fcBills.bill) & ","
                        End If
                    End If

                Next
                ' Drops the trailing comma; with no paid bills the string stays empty and is left
                ' untrimmed.
                If REMARKS.Contains(",") Then REMARKS = Mid(REMARKS, 1, REMARKS.Length - 1)
            End With
            TXT_REMARKS.Text = REMARKS
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateRemarks]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' True when the hidden grid holds a typeid -1 row for the bill. SaveData uses this to decide
    ''' whether the payment grid's lines still have to be added.
    ''' </summary>
    Private Function IsPaymentExist(ByVal billid As Integer) As Boolean
        Dim RES As Boolean = False
        Try

            With _FLX_HIDDEN
                For i As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcPay.billid)) = billid And Val(.GetDataDisplay(i, _fcPay.typeid)) = -1 Then
                        RES = True
                        Exit For
                    End If
                Next
            End With


        Catch ex As Exception
            XtraMessageBox.Show("[Getbillno]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RES

    End Function

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        SaveData()
    End Sub


    ''' <summary>
    ''' Resets the form after a save by clearing the cheque-return flags, the tags, the text boxes
    ''' and the totals, so the next receipt starts empty.
    ''' </summary>
    Private Sub SetClearCtrls()
        _CHQ_RETURNED = False
        _CHQ_RET_CHID = 0

        TXT_VOUCHER.Tag = 0
        TXT_CHQ_BALANCE.Tag = 0

        ' Setting Rows.Count to 1 keeps only row 0 of each grid and removes every data row.
        FLX_BILLS.Rows.Count = 1
        FLX_PAY.Rows.Count = 1
        FLX_OPAY.Rows.Count = 1
        _FLX_HIDDEN.Rows.Count = 1

        TXT_BILLNO.Text = ""
        TXT_PARTY.Text = ""
        TXT_PARTY.Tag = 0

        CMB_ALIAS.Text = ""
        CMB_BANK.Text = ""
        TXT_REMARKS.Text = ""
        TXT_CHQ_AMT.Text = "0.00"
        TXT_CHQ_BALANCE.Text = "0.00"
        TXT_CHQNO.Text = ""
        ClearVoucherData()
        FLX_BIL_TOTAL.Item(0, _fcBills.chqbal) = "0.00"
        FLX_BIL_TOTAL.Item(0, _fcBills.bilbal) = "0.00"
        FLX_BIL_TOTAL.Item(0, _fcBills.currentpay) = "0.00"
        LBL_DETIL_BILL.Text = "Details of bill "
        LBL_ADJ_BIL.Text = "Adjustments and payment of bill | Esc locates to bill selections or sets bill adjustments "
        LBL_PRE_PAY_BILS.Text = "Previous payment of bill "
        ' TXT_BOOK is not cleared here, so the same book stays selected and only its balance is
        ' reloaded.
        TXT_BOOK_BAL.Text = GetAccountBalance(Val(TXT_BOOK.Tag))

        LoadAddLessItems()
        ' Gives the bill grid a fresh blank row to type the next bill into.
        InsertNewRow(FLX_BILLS, -1)

        ' Focus goes to the voucher box when its Tag is nonzero, and otherwise to the bill number
        ' box.
        If Val(TXT_VOUCHER.Tag) <> 0 Then
            TXT_VOUCHER.Select()
            TXT_VOUCHER.Focus()
        Else
            TXT_BILLNO.Select()
            TXT_BILLNO.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs the save in order: add pending payment lines, validate, save the master record, then
    ''' save the detail steps, and finally print, run AutoGenerations and clear the form. Print and
    ''' clearing happen only when every step succeeds.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim RES As Boolean = False
        Dim RVID As Integer = 0
        Dim vounoresult As String = "1"
        Try
            ' Disabling the button stops a second click from starting another save while this one
            ' runs. The Finally block re-enables it on every exit, including the early Exit
            ' Function paths.
            BTN_SAVE.Enabled = False
            Me.Refresh()
            ' The payment grid's lines that Esc or the remark has not yet taken back go with their bill.
            Dim payBill As Integer = If(FLX_PAY.Rows.Count > 1, CInt(Val(FLX_PAY.GetDataDisplay(1, _fcPay.billid))), 0)
            ' Adds the lines only when the payment grid has a bill line and the hidden grid has no
            ' payment for that bill yet.
            If payBill <> 0 AndAlso Not IsPaymentExist(payBill) Then AddNewRows(payBill)
            'STEP 1: SAVE PAYMENT MASTER
            If ValidateData() = False Then
                Exit Function
            End If
            ' RVID is the id returned by SaveMaster, and 0 stops the save before any detail is
            ' written.
            RVID = SaveMaster()

            If RVID = 0 Then Exit Function
            'STEP 2: SAVE RECEIPT DATA 
            If SaveTransaction(RVID, vounoresult) = False Then Exit Function
            ' Each later step runs only while the previous one returned True; the first False ends
            ' the save without printing or clearing the form.
            If SaveAccountTransaction(RVID, vounoresult) = False Then Exit Function

            If SaveAccountAddLessSummaryJV(RVID) = False Then Exit Function


            If SaveAddLessInBills(RVID) = False Then Exit Function
            If SetNetAmountUpdateBill(False, vounoresult, 0) = False Then Exit Function

            PrintCall(RVID)
            AutoGenerations()
            SetClearCtrls()
        Catch ex As Exception
            RES = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            BTN_SAVE.Enabled = True
            Me.Refresh()
        End Try
    End Function

    ''' <summary>
    ''' Returns True as soon as any bill-grid row from row 1 onward carries a bill id, and False
    ''' when none does.
    ''' </summary>
    Private Function IsAnyBillAdjusted() As Boolean
        Dim RES As Boolean = False
        Try

            With FLX_BILLS
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fcBills.billid)) <> 0 Then
                        RES = True
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyBillAdjusted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RES
    End Function
    ''' <summary>
    ''' Checks in order the voucher number, book account, party account, voucher date and clearing
    ''' date. The first failed check focuses its field and returns False.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim RES As Boolean = False
        Try
            'CHECK VOUCHER NO 
            If Val(TXT_VOUCHER.Text) = 0 Then
                XtraMessageBox.Show("Voucher number not valid. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_VOUCHER.Focus()
                Exit Function
            End If
            'CHECK BOOK AC 
            If Val(TXT_BOOK.Tag) <= 0 Then
                XtraMessageBox.Show("Invalid selection of book account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_BOOK.Focus()
                Exit Function
            End If
            If Val(TXT_PARTY.Tag) <= 0 Then
                XtraMessageBox.Show("Invalid selection of party account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_PARTY.Focus()
                Exit Function
            End If
            ' Both dates go through the same validator call, using the company id and the open
            ' connection.
            If _Validator.ValidateTrasactionDate(TXT_VH_DATE.Text, _COMPANYID, _CONN, 0, True, False, True) = False Then
                TXT_VH_DATE.Focus()
                Exit Function
            End If
            If _Validator.ValidateTrasactionDate(TXT_CLG_DATE.Text, _COMPANYID, _CONN, 0, True, False, True) = False Then
                TXT_CLG_DATE.Focus()
                Exit Function
            End If

            ' Reached only when every check has passed.
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
