' Writes one payment-grid row to the recdtrn_trans table through the Insert_recdtrn_trans stored
' procedure, as either a single direct-payment line or a set of bill-adjustment lines. In edit
' mode it first deletes the slip's existing rows. It then reads the old voucher's clearing fields
' and removes the voucher from GARRETRA before stamping the new voucher into the grid. One reused
' command object carries every insert, so its parameters are cleared between executions.
' Afterwards each affected bill is passed to GetBillPayDetals, and any exception is reported
' through Exceptions and turns the result into False.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports DevExpress.Utils.Commands
Imports DevExpress.XtraLayout

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once at least one row has been written. In the direct branch that is the DP
    ''' row; in the adjust branch it is a payment-entry row, so a bill whose entry list is empty
    ''' leaves the result False even after its BILL row is inserted.
    ''' </summary>
    Private Function SaveTransactions(ByVal adjustbill As Boolean, ByVal NewTransactionID As Integer, ByVal mRow As Integer, ByVal pVoucher As Integer) As Boolean
        Dim ReturnValue As Boolean = False

        ' The grid's rowid cell identifies the bill set used by every GetbillEntries call below.
        ' Val turns a blank or non-numeric cell into 0.
        Dim CancellingBillId As Integer = Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid))
        Dim bdtls(), pdtls() As DataRow
        Dim SrNo As Integer = 0

        Dim mCmd As New MySql.Data.MySqlClient.MySqlCommand
        Try
            ' This runs before anything is deleted or inserted. DTBLE_RECENT_BILL_PAY is read near
            ' the end of the method.
            GetRecentSlipbilldata(NewTransactionID)

            ' On a re-save, the slip's earlier transaction rows and its add/less rows are removed
            ' so the inserts below do not stack on them. The add/less delete only touches rows
            ' with CYADJ='0', and nothing is deleted when the ID is zero or negative.
            If EditMode Then
                If NewTransactionID > 0 Then
                    Services.ExecuteQuery("DELETE FROM recdtrn_trans WHERE SlipID=" & NewTransactionID & ";", True, conn)
                    Services.ExecuteQuery("DELETE FROM bill_add_less_trans WHERE (recpay_id=" & NewTransactionID & ") and (CYADJ='0');", True, conn)
                End If
            End If

            Dim mDateActionFlag As String()
            ' The clearing data comes back as one ';'-separated string and is split into six
            ' fields. If it has fewer than six parts, the indexing below throws and the catch
            ' block returns False.
            mDateActionFlag = Services.GetGARRETRAClearingData(CInt(flx_main.GetDataDisplay(mRow, fcolMain.oldVoucher)), _mnuType, _coid, conn).Split(";")
            garretra_clearingdate = mDateActionFlag(0)
            garretra_slipno = mDateActionFlag(1)
            garretra_tallied = mDateActionFlag(2)
            garretra_clearingdate1 = mDateActionFlag(3)
            garretra_slipno1 = mDateActionFlag(4)
            garretra_tallied1 = mDateActionFlag(5)
            ' This must run after the clearing fields are read and before the grid cell is
            ' overwritten, because both calls take the old voucher from the grid.
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PaymentEntry, flx_main.GetDataDisplay(mRow, fcolMain.oldVoucher), _mnuType, _coid, 0, 0, conn)

            ' From here on, the grid row refers to the new voucher number.
            flx_main(mRow, fcolMain.oldVoucher) = pVoucher

            mCmd.Connection = conn
            mCmd.CommandTimeout = conn.ConnectionTimeout
            mCmd.CommandType = CommandType.StoredProcedure
            ' Every insert in both branches reuses this single stored-procedure command.
            mCmd.CommandText = "Insert_recdtrn_trans"

            Dim myrow() As DataRow
            If Not adjustbill Then
                With mCmd
                    ' The transaction ID is the slip ID padded to 12 digits, a dot, then a 3-digit
                    ' suffix. For example, slip 457 on grid row 3 gives "000000000457.003". In
                    ' this branch the suffix is the grid row; the adjust branch uses a running
                    ' counter instead.
                    .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(mRow, Replace(Space(3), " ", "0"))) 'vAuditID
                    .Parameters.AddWithValue("pSlipID", NewTransactionID) 'SlipNo
                    .Parameters.AddWithValue("pSrNo", Val(flx_main.GetDataDisplay(mRow, fcolMain.SrNo)))
                    .Parameters.AddWithValue("pBillID", 0)
                    ' Date.Parse throws on a date cell that cannot be parsed, which ends the save
                    ' through the catch block. A parsed date is stored as yyyy-MM-dd.
                    .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                    ' The cheque number is trimmed, upper-cased and cut to its first 15
                    ' characters. Remarks and bank name below are cut the same way, to 100 and 50
                    ' characters.
                    .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper(), 1, 15))
                    .Parameters.AddWithValue("pTypeItem", "DP")
                    .Parameters.AddWithValue("pTypeID", 0)
                    .Parameters.AddWithValue("pRemarks", Mid(flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper(), 1, 100))
                    .Parameters.AddWithValue("pSDorRateAmt", 0)
                    .Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                    .Parameters.AddWithValue("pBalance", 0)
                    .Parameters.AddWithValue("pALTransID", 0)
                    .Parameters.AddWithValue("pALExpression", "")
                    .Parameters.AddWithValue("pALAmount", 0)
                    .Parameters.AddWithValue("pALOutPut", 0)
                    .Parameters.AddWithValue("pALBehavior", "")
                    .Parameters.AddWithValue("pALKind", "")
                    .Parameters.AddWithValue("pALAccID", 0)
                    .Parameters.AddWithValue("pDrAmount", Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)))
                    .Parameters.AddWithValue("pCrAmount", 0)
                    .Parameters.AddWithValue("pOldSlipNo", 0)
                    .Parameters.AddWithValue("pBroker", "")
                    .Parameters.AddWithValue("pBillNo", "")
                    .Parameters.AddWithValue("pTDSAmount", 0)
                    .Parameters.AddWithValue("pTotalPcs", 0)
                    .Parameters.AddWithValue("pTotalQty", 0)
                    .Parameters.AddWithValue("pTotalDays", 0)
                    .Parameters.AddWithValue("pDharaDays", 0)
                    .Parameters.AddWithValue("pIntDisAmount", 0)
                    .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper(), 1, 50))
                    .Parameters.AddWithValue("pcomision", 0)
                    .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                    .Parameters.AddWithValue("pbcd", 0)
                    .Parameters.AddWithValue("pbremark", "")
                    .Parameters.AddWithValue("pdcnote", 0)
                    .ExecuteNonQuery()
                    ' The parameters are not cleared here, since this branch executes the command
                    ' only once and it is disposed in Finally.
                    ReturnValue = True
                End With
            Else
                ' Adjust mode: the bill rows tied to this grid row are loaded. Each bill gets one
                ' BILL line followed by one line per payment entry.
                bdtls = GetbillEntries(CancellingBillId)
                ' With no bills, the user is warned and nothing is inserted, so the method returns
                ' False.
                If bdtls.Length = 0 Then
                    MessageBox.Show("There is no bill referred for payment.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Dim i As Integer
                    For i = 0 To bdtls.Length - 1
                        pdtls = GetPaymentEntries(bdtls(i)("billid"), CancellingBillId)
                        ' A bill whose payment entries fail CheckPaymentEntry is skipped with a
                        ' warning, and the loop continues with the next bill.
                        If CheckPaymentEntry(pdtls) = False Then
                            MessageBox.Show("There is no Payment entry or Payment entry not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            ' SrNo numbers every line across all bills in sequence. For example, a
                            ' first bill with two entries uses .001, .002 and .003, and the next
                            ' bill starts at .004.
                            SrNo = SrNo + 1

                            With mCmd
                                .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(SrNo, Replace(Space(3), " ", "0"))) 'vAuditID
                                .Parameters.AddWithValue("pSlipID", NewTransactionID) 'SlipNo
                                .Parameters.AddWithValue("pSrNo", Val(bdtls(i)("SrNo")))
                                .Parameters.AddWithValue("pBillID", bdtls(i)("Billid"))
                                .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper(), 1, 15))
                                .Parameters.AddWithValue("pTypeItem", "BILL")
                                .Parameters.AddWithValue("pTypeID", 0)
                                .Parameters.AddWithValue("pRemarks", Mid(flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper(), 1, 100))
                                .Parameters.AddWithValue("pSDorRateAmt", 0)
                                .Parameters.AddWithValue("pIntPerOrOnAmt", Val(bdtls(i)("rg")))
                                .Parameters.AddWithValue("pBalance", Val(bdtls(i)("bal")))
                                .Parameters.AddWithValue("pALTransID", 0)
                                .Parameters.AddWithValue("pALExpression", "")
                                .Parameters.AddWithValue("pALAmount", 0)
                                .Parameters.AddWithValue("pALOutPut", 0)
                                ' The BILL line reuses the add/less columns for bill data.
                                ' Behavior holds the fullpaid flag as "1" or "0", Kind holds
                                ' billchanged, and AccID holds the party.
                                .Parameters.AddWithValue("pALBehavior", IIf(bdtls(i)("fullpaid") = True, "1", "0"))
                                .Parameters.AddWithValue("pALKind", bdtls(i)("billchanged"))
                                .Parameters.AddWithValue("pALAccID", bdtls(i)("partyid"))
                                .Parameters.AddWithValue("pDrAmount", Val(bdtls(i)("recamt")))
                                ' The received amount goes to the debit column and the bill amount
                                ' to the credit column. The commission column carries chqbal.
                                .Parameters.AddWithValue("pCrAmount", Val(bdtls(i)("BAMT")))
                                .Parameters.AddWithValue("pOldSlipNo", bdtls(i)("rowid"))
                                .Parameters.AddWithValue("pBroker", "")
                                .Parameters.AddWithValue("pBillNo", bdtls(i)("bno"))
                                .Parameters.AddWithValue("pTDSAmount", bdtls(i)("tds"))
                                .Parameters.AddWithValue("pTotalPcs", bdtls(i)("pcs"))
                                .Parameters.AddWithValue("pTotalQty", bdtls(i)("qty"))
                                .Parameters.AddWithValue("pTotalDays", bdtls(i)("days"))
                                .Parameters.AddWithValue("pDharaDays", 0)
                                .Parameters.AddWithValue("pIntDisAmount", bdtls(i)("tot_al"))
                                .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper(), 1, 50))
                                .Parameters.AddWithValue("pcomision", bdtls(i)("chqbal"))
                                .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                .Parameters.AddWithValue("pbcd", bdtls(i)("bcd"))
                                .Parameters.AddWithValue("pbremark", "")
                                .Parameters.AddWithValue("pdcnote", bdtls(i)("dcnote"))
                                .ExecuteNonQuery()
                                ' AddWithValue appends to the collection, so the parameters must
                                ' be cleared before the same command is filled again for the entry
                                ' lines.
                                .Parameters.Clear()

                                Dim x As Integer = 0
                                ' Each payment entry of the current bill becomes its own line with
                                ' the next SrNo suffix.
                                For x = 0 To pdtls.Length - 1
                                    SrNo = SrNo + 1
                                    With mCmd
                                        ' The entry type is compared in upper case. Only "PAYMENT"
                                        ' takes the plain branch; every other type is treated as
                                        ' an add/less line.
                                        Select Case pdtls(x)("types").ToString.ToUpper()
                                            Case "PAYMENT"
                                                .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(SrNo, Replace(Space(3), " ", "0"))) 'vAuditID
                                                .Parameters.AddWithValue("pSlipID", NewTransactionID) 'SlipNo
                                                .Parameters.AddWithValue("pSrNo", Val(pdtls(x)("SrNo")))
                                                .Parameters.AddWithValue("pBillID", bdtls(i)("Billid"))
                                                .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                                .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper(), 1, 15))
                                                .Parameters.AddWithValue("pTypeItem", pdtls(x)("types"))
                                                ' Plain payment lines are marked with type ID -2 and
                                                ' write no add/less fields.
                                                .Parameters.AddWithValue("pTypeID", -2)
                                                .Parameters.AddWithValue("pRemarks", Mid(pdtls(x)("remarks").Trim.ToUpper(), 1, 100))
                                                .Parameters.AddWithValue("pSDorRateAmt", pdtls(x)("rateamount"))
                                                .Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                                .Parameters.AddWithValue("pBalance", Val(pdtls(x)("bbal")))
                                                .Parameters.AddWithValue("pALTransID", 0)
                                                .Parameters.AddWithValue("pALExpression", "")
                                                .Parameters.AddWithValue("pALAmount", 0)
                                                .Parameters.AddWithValue("pALOutPut", 0)
                                                .Parameters.AddWithValue("pALBehavior", "")
                                                .Parameters.AddWithValue("pALKind", "")
                                                .Parameters.AddWithValue("pALAccID", 0)
                                                .Parameters.AddWithValue("pDrAmount", Val(pdtls(x)("amt")))
                                                .Parameters.AddWithValue("pCrAmount", 0)
                                                .Parameters.AddWithValue("pOldSlipNo", pdtls(x)("rowid"))
                                                .Parameters.AddWithValue("pBroker", "")
                                                .Parameters.AddWithValue("pBillNo", bdtls(i)("bno"))
                                                .Parameters.AddWithValue("pTDSAmount", 0)
                                                .Parameters.AddWithValue("pTotalPcs", 0)
                                                .Parameters.AddWithValue("pTotalQty", 0)
                                                .Parameters.AddWithValue("pTotalDays", 0)
                                                .Parameters.AddWithValue("pDharaDays", 0)
                                                .Parameters.AddWithValue("pIntDisAmount", 0)
                                                .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper(), 1, 50))
                                                .Parameters.AddWithValue("pcomision", 0)
                                                .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                                .Parameters.AddWithValue("pbcd", bdtls(i)("bcd"))
                                                .Parameters.AddWithValue("pbremark", "")
                                                .Parameters.AddWithValue("pdcnote", 0)
                                                .ExecuteNonQuery()

                                            Case Else
                                                .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(SrNo, Replace(Space(3), " ", "0"))) 'vAuditID
                                                .Parameters.AddWithValue("pSlipID", NewTransactionID) 'SlipNo
                                                .Parameters.AddWithValue("pSrNo", Val(pdtls(x)("SrNo")))
                                                .Parameters.AddWithValue("pBillID", bdtls(i)("Billid"))
                                                .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                                .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper(), 1, 15))
                                                .Parameters.AddWithValue("pTypeItem", pdtls(x)("types"))
                                                ' For add/less lines, alid is stored both as the
                                                ' type ID and as the add/less transaction ID.
                                                .Parameters.AddWithValue("pTypeID", pdtls(x)("alid"))
                                                .Parameters.AddWithValue("pRemarks", Mid(pdtls(x)("remarks").Trim.ToUpper(), 1, 100))
                                                .Parameters.AddWithValue("pSDorRateAmt", pdtls(x)("rateamount"))
                                                .Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                                .Parameters.AddWithValue("pBalance", Val(pdtls(x)("bbal")))
                                                .Parameters.AddWithValue("pALTransID", pdtls(x)("alid"))
                                                .Parameters.AddWithValue("pALExpression", pdtls(x)("alformula"))
                                                .Parameters.AddWithValue("pALBehavior", pdtls(x)("alBehavior"))
                                                .Parameters.AddWithValue("pALKind", pdtls(x)("alout_kind"))
                                                ' The entry's own bill is looked up again to read
                                                ' its billchanged flag. An empty result makes
                                                ' myrow(0) throw, which is handled by the catch
                                                ' block.
                                                myrow = GetbillEntries(CancellingBillId, pdtls(x)("billid"))
                                                ' An unchanged bill ("0") posts no add/less account.
                                                ' Otherwise the account comes from GetALACID for
                                                ' this alid.
                                                If myrow(0)("billchanged") = "0" Then
                                                    .Parameters.AddWithValue("pALAccID", 0)
                                                Else
                                                    .Parameters.AddWithValue("pALAccID", GetALACID(pdtls(x)("alid")))
                                                End If
                                                myrow = Nothing
                                                .Parameters.AddWithValue("pDrAmount", Val(pdtls(x)("amt")))
                                                .Parameters.AddWithValue("pALAmount", Val(pdtls(x)("onamount")))
                                                ' The sign of the output amount depends on the
                                                ' behavior, which is trimmed and upper-cased first.
                                                ' The listed behaviors (additions and tax or
                                                ' interest kinds) keep the amount as is. Any other
                                                ' behavior stores it negated, so an amt of 50
                                                ' becomes -50.
                                                Select Case pdtls(x)("alBehavior").ToString.ToUpper.Trim
                                                    Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                                        .Parameters.AddWithValue("pALOutPut", Val(pdtls(x)("amt")))
                                                    Case Else
                                                        .Parameters.AddWithValue("pALOutPut", Val(pdtls(x)("amt")) * -1)
                                                End Select
                                                .Parameters.AddWithValue("pCrAmount", 0)
                                                .Parameters.AddWithValue("pOldSlipNo", pdtls(x)("rowid"))
                                                .Parameters.AddWithValue("pBroker", "")
                                                .Parameters.AddWithValue("pBillNo", bdtls(i)("bno"))
                                                .Parameters.AddWithValue("pTDSAmount", 0)
                                                .Parameters.AddWithValue("pTotalPcs", 0)
                                                .Parameters.AddWithValue("pTotalQty", 0)
                                                .Parameters.AddWithValue("pTotalDays", 0)
                                                .Parameters.AddWithValue("pDharaDays", 0)
                                                .Parameters.AddWithValue("pIntDisAmount", 0)
                                                .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper(), 1, 50))
                                                ' The commission column carries the entry's alacpost
                                                ' value here.
                                                .Parameters.AddWithValue("pcomision", Val(pdtls(x)("alacpost")))
                                                .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                                .Parameters.AddWithValue("pbcd", bdtls(i)("bcd"))
                                                .Parameters.AddWithValue("pbremark", "")
                                                .Parameters.AddWithValue("pdcnote", 0)
                                                .ExecuteNonQuery()
                                                ' ManageBill_AL runs only after add/less lines,
                                                ' never after PAYMENT lines. It receives the bill
                                                ' number and the bill's fullpaid flag as "1" or "0".
                                                ManageBill_AL(mRow, pdtls(x), NewTransactionID, pVoucher, bdtls(i)("bno"), IIf(bdtls(i)("fullpaid") = True, "1", "0"))
                                        End Select
                                        ' Clearing the parameters inside the loop lets the next
                                        ' entry, or the next bill's BILL line, start from an empty
                                        ' parameter set.
                                        .Parameters.Clear()
                                        ReturnValue = True
                                    End With
                                Next
                            End With
                        End If
                    Next
                End If
            End If

            ' Every bill recorded for the recent slip is passed to GetBillPayDetals with "0"
            ' first.
            For Each rwdtl As DataRow In DTBLE_RECENT_BILL_PAY.Rows
                GetBillPayDetals(rwdtl("BillID"), "0")
            Next

            Dim mFullPaid As String = "0"
            ' The current bills are reloaded after the inserts, and each is then passed with its
            ' own fullpaid flag. Because this pass runs last, a bill present in both lists gets
            ' its final call with the current flag.
            bdtls = GetbillEntries(CancellingBillId)
            For bcnt As Integer = 0 To bdtls.Length - 1
                ' The flag is compared as upper-cased text, so only a value reading "TRUE" yields
                ' "1".
                Select Case bdtls(bcnt)("fullpaid").ToString.ToUpper
                    Case "TRUE"
                        mFullPaid = "1"
                    Case Else
                        mFullPaid = "0"
                End Select

                GetBillPayDetals(bdtls(bcnt)("BillID"), mFullPaid)
            Next

        Catch ex As Exception
            ' No database transaction is opened in this method, so deletes and inserts that ran
            ' before the exception stay in place. Only the return value reports the failure.
            ReturnValue = False
            Exceptions(ex.Message, "SaveTransactions")
        Finally
            ' The command is disposed on every path, including after a failure.
            mCmd.Dispose()
        End Try
        Return ReturnValue
    End Function

End Class
