' Saves one grid row of a payment voucher as detail rows, sending each one through the stored
' procedure Insert_recdtrn_trans on the shared connection. In edit mode it first deletes the
' slip's existing detail rows and the add/less rows with CYADJ '0'. It then reads the old
' voucher's clearing data into form fields, removes that voucher's entry, and writes the new
' voucher number into the grid. A plain row produces one "DP" detail. A bill-adjusting row
' produces a "BILL" detail for each referenced bill, followed by one detail per payment or
' add/less entry, and add/less entries are also passed to ManageBill_AL. Finally GetBillPayDetals
' is called for each row of DTBLE_RECENT_BILL_PAY and for each bill of the slip.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Common.Utilities
Imports RaldaDor
Imports ExpressionEv

Partial Public Class PaymentVoucherForm
    Inherits Form

#Region "Save Transaction"
    ''' <summary>
    ''' adjustbill chooses between the single "DP" insert and the per-bill inserts. NewTransactionID
    ''' is the slip ID and the prefix of every pTrnasID. mRow is the grid row being saved, and
    ''' pVoucher is the new voucher number. The result is True once an insert sets it and no
    ''' exception follows. In the bill branch, only payment or add/less entry inserts set it, not
    ''' the "BILL" row.
    ''' </summary>
    Private Function SaveTransactions(ByVal adjustbill As Boolean, ByVal NewTransactionID As Integer, ByVal mRow As Integer, ByVal pVoucher As Integer) As Boolean
        SaveTransactions = False
        ' Running suffix for pTrnasID in the bill branch. It is incremented before each insert, so
        ' suffixes start at 001 and stay unique across all bills and entries of the slip.
        Dim lkcount As Integer = 0
        ' Val turns a blank or non-numeric rowid cell into 0. This ID is the key GetbillEntries
        ' uses to find the bills linked to this grid row.
        Dim lkbillslipid As Integer = Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid))
        Dim bAL() As DataRow
        Dim bals() As DataRow
        Dim flagbill As Integer = 0
        ' One command object serves every insert in this call, so its parameter list must be
        ' cleared between executions in the bill branch.
        Dim MySQLCmd As New MySqlCommand
        Try
            ' Called with the slip ID before any delete below, so it runs while the slip's stored
            ' rows still exist.
            GetRecentSlipbilldata(NewTransactionID)
            If EditMode = True Then
                ' The guard keeps a zero or negative ID from issuing deletes. The old details are
                ' removed so the inserts below do not duplicate them. Add/less rows with CYADJ
                ' other than '0' are left in place.
                If NewTransactionID > 0 Then
                    Services.ExecuteQuery("DELETE FROM recdtrn_trans WHERE SlipID=" & NewTransactionID & ";", True, conn)
                    Services.ExecuteQuery("DELETE FROM bill_add_less_trans WHERE (recpay_id=" & NewTransactionID & ") and (CYADJ='0');", True, conn)
                End If
            End If
            ' The service returns a semicolon-separated string, and the next six assignments read
            ' it by position. If it has fewer than six parts, the indexing throws and the Catch
            ' returns False.
            Dim ledgerDataArr() As String = Services.GetGARRETRAClearingData(flx_main.GetDataDisplay(mRow, fcolMain.oldVoucher), _mnuType, _coid, conn).Split(";")
            garretra_clearingdate = ledgerDataArr(0)
            garretra_slipno = ledgerDataArr(1)
            garretra_tallied = ledgerDataArr(2)
            garretra_clearingdate1 = ledgerDataArr(3)
            garretra_slipno1 = ledgerDataArr(4)
            garretra_tallied1 = ledgerDataArr(5)
            ' This uses the old voucher number still in the grid cell, so it must run before the
            ' next line overwrites that cell with pVoucher.
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PaymentEntry, flx_main.GetDataDisplay(mRow, fcolMain.oldVoucher), _mnuType, _coid, 0, 0, conn)
            flx_main(mRow, fcolMain.oldVoucher) = pVoucher
            With MySQLCmd
                .Connection = conn
                ' The command timeout is taken from the connection's timeout setting.
                .CommandTimeout = conn.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_recdtrn_trans"
                ' Without bill adjustment, the row is stored as a single "DP" detail, and every
                ' bill and add/less parameter is zero or empty.
                If adjustbill = False Then
                    With MySQLCmd
                        ' Replace(Space(12), " ", "0") builds the format "000000000000", so the ID
                        ' is zero-padded to twelve digits and the suffix to three. For example, ID
                        ' 457 and row 3 give "000000000457.003". Here the suffix is the grid row,
                        ' not lkcount.
                        .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(mRow, Replace(Space(3), " ", "0")))
                        .Parameters.AddWithValue("pSlipID", NewTransactionID)
                        .Parameters.AddWithValue("pSrNo", Val(flx_main.GetDataDisplay(mRow, fcolMain.SrNo)))
                        .Parameters.AddWithValue("pBillID", 0)
                        ' Date.Parse throws on an unparsable date cell, which sends control to the
                        ' Catch and returns False. The date is sent as yyyy-MM-dd.
                        .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                        ' Mid(…, 1, 15) keeps at most the first 15 characters of the trimmed,
                        ' upper-cased cheque number. Shorter text passes unchanged. Remarks (100)
                        ' and bank name (50) follow the same pattern.
                        .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                        .Parameters.AddWithValue("pTypeItem", "DP")
                        .Parameters.AddWithValue("pTypeID", 0)
                        .Parameters.AddWithValue("pRemarks", Mid(flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper, 1, 100))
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
                        ' The debit is the row amount via Val, so non-numeric text is stored as 0.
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
                        .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                        .Parameters.AddWithValue("pcomision", 0)
                        .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                        .Parameters.AddWithValue("pbcd", 0)
                        .Parameters.AddWithValue("pbremark", "")
                        .Parameters.AddWithValue("pdcnote", 0)
                        .ExecuteNonQuery()
                        ' The Else part below does not run in this case, so the command is not
                        ' reused and needs no parameter clearing here.
                        SaveTransactions = True
                    End With
                Else
                    ' Fetches the bills linked to this grid row. Each is written as a "BILL"
                    ' detail, followed by its payment and add/less entries.
                    bAL = GetbillEntries(lkbillslipid)
                    ' With no linked bills, only a message is shown and nothing is inserted. The
                    ' function then returns False, but the bill-pay refresh after the branch still
                    ' runs.
                    If bAL.Length = 0 Then
                        MessageBox.Show("There is no bill referred for payment.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        Dim bBLEcount As Integer = bAL.Length - 1
                        For slcount As Integer = 0 To bBLEcount
                            ' Loads this bill's payment and add/less entries for the same slip
                            ' row.
                            bals = GetPaymentEntries(bAL(slcount)("billid"), lkbillslipid)
                            ' A failed check shows a message and skips only this bill. The loop
                            ' continues with the next bill, and nothing is inserted for the
                            ' skipped one.
                            If CheckPaymentEntry(bals) = False Then
                                MessageBox.Show("There is no Payment entry or Payment entry not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                lkcount = lkcount + 1
                                With MySQLCmd
                                    .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(lkcount, Replace(Space(3), " ", "0")))
                                    .Parameters.AddWithValue("pSlipID", NewTransactionID)
                                    .Parameters.AddWithValue("pSrNo", Val(bAL(slcount)("SrNo")))
                                    .Parameters.AddWithValue("pBillID", bAL(slcount)("Billid"))
                                    .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                    .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                                    .Parameters.AddWithValue("pTypeItem", "BILL")
                                    .Parameters.AddWithValue("pTypeID", 0)
                                    .Parameters.AddWithValue("pRemarks", Mid(flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper, 1, 100))
                                    .Parameters.AddWithValue("pSDorRateAmt", 0)
                                    .Parameters.AddWithValue("pIntPerOrOnAmt", Val(bAL(slcount)("rg")))
                                    .Parameters.AddWithValue("pBalance", Val(bAL(slcount)("bal")))
                                    .Parameters.AddWithValue("pALTransID", 0)
                                    .Parameters.AddWithValue("pALExpression", "")
                                    .Parameters.AddWithValue("pALAmount", 0)
                                    .Parameters.AddWithValue("pALOutPut", 0)
                                    ' On the bill row, the add/less columns carry bill data
                                    ' instead. pALBehavior holds the fullpaid flag as "1"/"0",
                                    ' pALKind holds billchanged, pALAccID holds the party,
                                    ' pcomision holds chqbal, and pIntDisAmount holds tot_al.
                                    .Parameters.AddWithValue("pALBehavior", IIf(bAL(slcount)("fullpaid") = True, "1", "0"))
                                    .Parameters.AddWithValue("pALKind", bAL(slcount)("billchanged"))
                                    .Parameters.AddWithValue("pALAccID", bAL(slcount)("partyid"))
                                    ' The received amount goes to debit and the bill amount BAMT
                                    ' to credit. pOldSlipNo keeps the bill entry's rowid.
                                    .Parameters.AddWithValue("pDrAmount", Val(bAL(slcount)("recamt")))
                                    .Parameters.AddWithValue("pCrAmount", Val(bAL(slcount)("BAMT")))
                                    .Parameters.AddWithValue("pOldSlipNo", bAL(slcount)("rowid"))
                                    .Parameters.AddWithValue("pBroker", "")
                                    .Parameters.AddWithValue("pBillNo", bAL(slcount)("bno"))
                                    .Parameters.AddWithValue("pTDSAmount", bAL(slcount)("tds"))
                                    .Parameters.AddWithValue("pTotalPcs", bAL(slcount)("pcs"))
                                    .Parameters.AddWithValue("pTotalQty", bAL(slcount)("qty"))
                                    .Parameters.AddWithValue("pTotalDays", bAL(slcount)("days"))
                                    .Parameters.AddWithValue("pDharaDays", 0)
                                    .Parameters.AddWithValue("pIntDisAmount", bAL(slcount)("tot_al"))
                                    .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                                    .Parameters.AddWithValue("pcomision", bAL(slcount)("chqbal"))
                                    .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                    .Parameters.AddWithValue("pbcd", bAL(slcount)("bcd"))
                                    .Parameters.AddWithValue("pbremark", "")
                                    .Parameters.AddWithValue("pdcnote", bAL(slcount)("dcnote"))
                                    .ExecuteNonQuery()

                                    ' AddWithValue appends to the list, so without this Clear the
                                    ' next insert would carry a second set of parameters with the
                                    ' same names.
                                    .Parameters.Clear()
                                End With
                                Dim blcount As Integer = bals.Length - 1
                                For ccnt As Integer = 0 To blcount
                                    lkcount = lkcount + 1
                                    With MySQLCmd
                                        ' Entry types are compared upper-cased. Only "PAYMENT"
                                        ' gets the payment layout, and every other type is treated
                                        ' as an add/less entry.
                                        Select Case bals(ccnt)("types").ToString.ToUpper
                                            Case "PAYMENT"
                                                .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(lkcount, Replace(Space(3), " ", "0")))
                                                .Parameters.AddWithValue("pSlipID", NewTransactionID)
                                                .Parameters.AddWithValue("pSrNo", Val(bals(ccnt)("SrNo")))
                                                .Parameters.AddWithValue("pBillID", bAL(slcount)("Billid"))
                                                .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                                .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                                                .Parameters.AddWithValue("pTypeItem", bals(ccnt)("types"))
                                                ' Payment entries are marked with type ID -2.
                                                ' Add/less entries use their alid instead, in both
                                                ' pTypeID and pALTransID.
                                                .Parameters.AddWithValue("pTypeID", -2)
                                                .Parameters.AddWithValue("pRemarks", Mid(bals(ccnt)("remarks").Trim.ToUpper, 1, 100))
                                                .Parameters.AddWithValue("pSDorRateAmt", bals(ccnt)("rateamount"))
                                                .Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                                ' Balance, bill number and bcd come from the parent
                                                ' bill. Remarks, rate amount and amount come from
                                                ' the entry itself.
                                                .Parameters.AddWithValue("pBalance", Val(bals(ccnt)("bbal")))
                                                .Parameters.AddWithValue("pALTransID", 0)
                                                .Parameters.AddWithValue("pALExpression", "")
                                                .Parameters.AddWithValue("pALAmount", 0)
                                                .Parameters.AddWithValue("pALOutPut", 0)
                                                .Parameters.AddWithValue("pALBehavior", "")
                                                .Parameters.AddWithValue("pALKind", "")
                                                .Parameters.AddWithValue("pALAccID", 0)
                                                .Parameters.AddWithValue("pDrAmount", Val(bals(ccnt)("amt")))
                                                .Parameters.AddWithValue("pCrAmount", 0)
                                                .Parameters.AddWithValue("pOldSlipNo", bals(ccnt)("rowid"))
                                                .Parameters.AddWithValue("pBroker", "")
                                                .Parameters.AddWithValue("pBillNo", bAL(slcount)("bno"))
                                                .Parameters.AddWithValue("pTDSAmount", 0)
                                                .Parameters.AddWithValue("pTotalPcs", 0)
                                                .Parameters.AddWithValue("pTotalQty", 0)
                                                .Parameters.AddWithValue("pTotalDays", 0)
                                                .Parameters.AddWithValue("pDharaDays", 0)
                                                .Parameters.AddWithValue("pIntDisAmount", 0)
                                                .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                                                .Parameters.AddWithValue("pcomision", 0)
                                                .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                                .Parameters.AddWithValue("pbcd", bAL(slcount)("bcd"))
                                                .Parameters.AddWithValue("pbremark", "")
                                                .Parameters.AddWithValue("pdcnote", 0)
                                                .ExecuteNonQuery()
                                            Case Else
                                                .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & Format(lkcount, Replace(Space(3), " ", "0")))
                                                .Parameters.AddWithValue("pSlipID", NewTransactionID)
                                                .Parameters.AddWithValue("pSrNo", Val(bals(ccnt)("SrNo")))
                                                .Parameters.AddWithValue("pBillID", bAL(slcount)("Billid"))
                                                .Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                                .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                                                .Parameters.AddWithValue("pTypeItem", bals(ccnt)("types"))
                                                .Parameters.AddWithValue("pTypeID", bals(ccnt)("alid"))
                                                .Parameters.AddWithValue("pRemarks", Mid(bals(ccnt)("remarks").Trim.ToUpper, 1, 100))
                                                .Parameters.AddWithValue("pSDorRateAmt", bals(ccnt)("rateamount"))
                                                .Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                                .Parameters.AddWithValue("pBalance", Val(bals(ccnt)("bbal")))
                                                .Parameters.AddWithValue("pALTransID", bals(ccnt)("alid"))
                                                .Parameters.AddWithValue("pALExpression", bals(ccnt)("alformula"))
                                                .Parameters.AddWithValue("pALBehavior", bals(ccnt)("alBehavior"))
                                                .Parameters.AddWithValue("pALKind", bals(ccnt)("alout_kind"))
                                                ' Re-reads the entry's bill to test billchanged. If
                                                ' no row comes back, billdt(0) throws, and the Catch
                                                ' returns False.
                                                Dim billdt() As DataRow = GetbillEntries(lkbillslipid, bals(ccnt)("billid"))
                                                ' When the bill is unchanged, no account is attached
                                                ' (0). Otherwise the account is looked up from the
                                                ' add/less ID through GetALACID.
                                                If billdt(0)("billchanged") = "0" Then
                                                    .Parameters.AddWithValue("pALAccID", 0)
                                                Else
                                                    .Parameters.AddWithValue("pALAccID", GetALACID(bals(ccnt)("alid")))
                                                End If
                                                billdt = Nothing
                                                .Parameters.AddWithValue("pDrAmount", Val(bals(ccnt)("amt")))
                                                ' pALAmount carries the entry's onamount, while the
                                                ' entry's own amount goes to both pDrAmount and,
                                                ' signed, pALOutPut.
                                                .Parameters.AddWithValue("pALAmount", Val(bals(ccnt)("onamount")))

                                                ' The behaviour sets the sign of pALOutPut. The
                                                ' listed additions and taxes keep the amount
                                                ' positive, and any other behaviour negates it. For
                                                ' example, amt 50 with "VAT" stores 50, and with
                                                ' "LESS" stores -50.
                                                Select Case bals(ccnt)("alBehavior").ToString.ToUpper.Trim
                                                    Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                                        .Parameters.AddWithValue("pALOutPut", Val(bals(ccnt)("amt")))
                                                    Case Else
                                                        .Parameters.AddWithValue("pALOutPut", Val(bals(ccnt)("amt")) * -1)
                                                End Select
                                                .Parameters.AddWithValue("pCrAmount", 0)
                                                .Parameters.AddWithValue("pOldSlipNo", bals(ccnt)("rowid"))
                                                .Parameters.AddWithValue("pBroker", "")
                                                .Parameters.AddWithValue("pBillNo", bAL(slcount)("bno"))
                                                .Parameters.AddWithValue("pTDSAmount", 0)
                                                .Parameters.AddWithValue("pTotalPcs", 0)
                                                .Parameters.AddWithValue("pTotalQty", 0)
                                                .Parameters.AddWithValue("pTotalDays", 0)
                                                .Parameters.AddWithValue("pDharaDays", 0)
                                                .Parameters.AddWithValue("pIntDisAmount", 0)
                                                .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                                                ' For add/less entries, pcomision stores alacpost
                                                ' rather than a commission.
                                                .Parameters.AddWithValue("pcomision", Val(bals(ccnt)("alacpost")))
                                                .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                                .Parameters.AddWithValue("pbcd", bAL(slcount)("bcd"))
                                                .Parameters.AddWithValue("pbremark", "")
                                                .Parameters.AddWithValue("pdcnote", 0)
                                                .ExecuteNonQuery()

                                                ' After its detail row is inserted, the add/less
                                                ' entry is also handed to ManageBill_AL. The call
                                                ' passes the grid row, the slip ID, the new voucher,
                                                ' the bill number and the bill's fullpaid flag as
                                                ' "1"/"0".
                                                ManageBill_AL(mRow, bals(ccnt), NewTransactionID, pVoucher, bAL(slcount)("bno"), IIf(bAL(slcount)("fullpaid") = True, "1", "0"))
                                        End Select
                                        ' Cleared after each entry of either kind, so the next
                                        ' entry or bill starts with an empty parameter list.
                                        .Parameters.Clear()
                                        ' Set after each entry insert, so a bill whose entries
                                        ' produce no rows leaves the result unchanged.
                                        SaveTransactions = True
                                    End With
                                Next
                            End If
                        Next
                    End If
                End If

                ' Refreshes bill-pay details for each row of DTBLE_RECENT_BILL_PAY with the flag
                ' "0". This runs in both branches, even when no insert happened.
                For Each dr As DataRow In DTBLE_RECENT_BILL_PAY.Rows
                    GetBillPayDetals(dr("BillID"), "0")
                Next
                Dim fullpaid As String = "0"
                ' Bills are re-fetched after the inserts. Their GetBillPayDetals calls run after
                ' the "0" pass above, so a bill appearing in both gets its actual fullpaid flag
                ' last.
                bAL = GetbillEntries(lkbillslipid)
                For scnt As Integer = 0 To bAL.Length - 1
                    ' A Boolean True gives "True", which upper-cases to "TRUE". Any other value,
                    ' including False or a null field, maps to "0".
                    Select Case bAL(scnt)("fullpaid").ToString.ToUpper
                        Case "TRUE"
                            fullpaid = "1"
                        Case Else
                            fullpaid = "0"
                    End Select
                    GetBillPayDetals(bAL(scnt)("BillID"), fullpaid)
                Next

            End With
        Catch ex As Exception
            ' Any exception, including one from the refresh calls after the inserts, turns the
            ' result to False even if it was already set True. The message is reported through
            ' Exceptions with this method's name.
            SaveTransactions = False
            Exceptions(ex.Message, "SaveTransactions")
        Finally
            ' Dispose runs in Finally, so the command is released on both success and failure. The
            ' shared connection itself is not closed here.
            MySQLCmd.Dispose()
        End Try

    End Function

#End Region

End Class
