' Saves one grid row of a receipt slip into recdtrn_trans through the Insert_recdtrn_trans stored
' procedure. When bills are not adjusted, it writes a single line. Otherwise it writes one line
' per referred bill, each followed by one line per receipt or add/less entry on that bill. Before
' writing, it deletes the slip's existing rows in edit mode, reads the clearing data tied to the
' row's old voucher, removes that voucher's clearing entry and stores the new voucher in the grid.
' After writing, it refreshes bill receipt details for the recent bills and for the current bill's
' entries. GetALACID supplies the account id of an add/less entry, and any exception makes the
' save return False.
Imports GARRETRA.Listers.Lists.Party
Imports GARRETRA.Common
Imports GARRETRA.Common.ModConn
Imports GARRETRA.Common.CommonUtilsAndServices
Imports GARRETRA.Common.Utils
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Transactions.Receipt_BillWise
Imports GARRETRA.Transactions.Receipts.ModRec
Imports GARRETRA.Listers.Lists.Authentication
Imports GARRETRA.Transactions.Receipts
Imports GARRETRA.Common.Services
Imports RaldaDor
Imports GARRETRA.Users.Manager
Imports GARRETRA.Printing

Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True in the plain path once its single line is written. In the adjust path it
    ''' returns True only after at least one receipt or add/less entry line is written. A bill line
    ''' written with no entries after it leaves the result False.
    ''' </summary>
    Private Function SaveTransactions(adjustbill As Boolean, NewTransactionID As Integer, mRow As Integer,
      pVoucher As Integer) As Boolean

        ' Starts as False, so the early exits below (no referred bills, or every bill failing its
        ' receipt check) report failure without any extra assignment.
        SaveTransactions = False
        Dim NewSlipID As Integer = 0
        ' The bill id comes from the row's rowid cell. Val turns a blank or non-numeric cell into
        ' 0.
        Dim billid As Integer = Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid))
        Dim DTBLEBILL() As DataRow
        Dim DTBLEREC() As DataRow

        ' Running suffix for transaction ids in the adjust path. It is shared across all bills of
        ' the slip rather than reset per bill, so each bill line and entry line gets a distinct
        ' suffix.
        Dim gg As Integer = 0


        Dim recs As String() = { }

        Dim cmdQuery As New MySqlCommand
        Try

            ' Runs before the deletes below, so anything it reads for this slip still sees the
            ' rows that are about to be replaced.
            GetRecentSlipbilldata(NewTransactionID)
            If EditMode = True Then
                ' Old rows are removed only for a positive slip id. Both tables are keyed by the
                ' slip id, and the add/less delete keeps rows whose CYADJ is anything other than
                ' '0'.
                If NewTransactionID > 0 And EditMode = True Then
                    Services.ExecuteQuery("delete from recdtrn_trans where slipid=" & NewTransactionID & ";", True, conn)
                    Services.ExecuteQuery("delete from bill_add_less_trans where (recpay_id=" & NewTransactionID & ") and (CYADJ='0');", True, conn)
                End If
            End If
            ' Read with the old voucher before RemoveFromGARRETRA clears it, and kept in the six
            ' fields below. The reply must hold at least six ";"-separated parts; fewer raises an
            ' error and the Catch returns False.
            recs = Services.GetGARRETRAClearingData(flx_main.GetDataDisplay(mRow, fcolMain.oldVoucher), _mnuType, _coid, conn).Split(";")
            garretra_clearingdate = recs(0)
            _garretraSlipNo = recs(1)
            garretra_tallied = recs(2)

            ' Parts 3 to 5 of the reply form a second date/slip/tallied set, kept separately from
            ' the first three parts.
            garretra_clearingdate1 = recs(3)
            _garretraSlipNoSecond = recs(4)
            garretra_tallied1 = recs(5)


            ' Must run after the clearing data is read and before the next line overwrites the
            ' oldVoucher cell. Otherwise the removal would target the new voucher.
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.ReceiptEntry,
           flx_main.GetDataDisplay(mRow, fcolMain.oldVoucher), _mnuType, _coid, 0, 0, conn)
            ' The grid now holds the new voucher, so a later save of this same row treats pVoucher
            ' as its old voucher.
            flx_main(mRow, fcolMain.oldVoucher) = pVoucher
            cmdQuery.Connection = conn
            ' The command timeout follows the connection's timeout, so long procedure calls get
            ' the same allowance as opening the connection.
            cmdQuery.CommandTimeout = conn.ConnectionTimeout
            ' One command object is reused for every insert in this method. Its parameter set must
            ' be cleared between executions, because AddWithValue appends rather than replaces.
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "Insert_recdtrn_trans"

            ' Without bill adjustment the row becomes one "DR" line with no bill id. The grid
            ' amount is written as the credit amount.
            If adjustbill = False Then
                With cmdQuery
                    ' The transaction id is the slip id zero-padded to 12 digits, a dot, then the
                    ' row padded to 3 digits. For example, slip 4521 and row 7 give
                    ' "000000004521.007"; a row above 999 simply yields more digits.
                    .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & _
                                                     Format(mRow, Replace(Space(3), " ", "0")))
                    .Parameters.AddWithValue("pSlipID", NewTransactionID)
                    .Parameters.AddWithValue("pSrNo", Val(flx_main.GetDataDisplay(mRow, fcolMain.SrNo)))
                    .Parameters.AddWithValue("pBillID", 0)

                    ' DateTime.Parse throws on an unparseable grid date, which sends control to
                    ' the Catch and returns False.
                    .Parameters.AddWithValue("pBillOrChqDate", Format(DateTime.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                    ' The cheque number is trimmed, upper-cased and cut to its first 15 characters
                    ' by Mid. Remarks and bank name below are cut the same way, to 100 and 50
                    ' characters.
                    .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                    .Parameters.AddWithValue("pTypeItem", "DR")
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
                    .Parameters.AddWithValue("pDrAmount", 0)
                    .Parameters.AddWithValue("pCrAmount", Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)))
                    .Parameters.AddWithValue("pOldSlipNo", 0)
                    .Parameters.AddWithValue("pBroker", "")
                    .Parameters.AddWithValue("pBillNo", "")
                    .Parameters.AddWithValue("pTDSAmount", 0)
                    .Parameters.AddWithValue("pTotalPcs", 0)
                    .Parameters.AddWithValue("pTotalQty", 0)
                    .Parameters.AddWithValue("pTotalDays", 0)
                    .Parameters.AddWithValue("pDharaDays", 0)
                    .Parameters.AddWithValue("pIntDisAmount", 0)
                    .Parameters.AddWithValue("pbankname",
                   Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                    .Parameters.AddWithValue("pcomision", 0)
                    .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                    .Parameters.AddWithValue("pbcd", 0)
                    .Parameters.AddWithValue("pbremark", "")
                    .Parameters.AddWithValue("pdcnote", 0)
                    ' Parameters are not cleared here, because this path executes the command only
                    ' once.
                    .ExecuteNonQuery()
                    SaveTransactions = True
                End With
            Else
                ' Fetches the bill rows referred by this receipt row. An empty result only shows a
                ' warning, so nothing is inserted and the method reports False.
                DTBLEBILL = GetbillEntries(billid)
                Dim i As Integer, kb As Integer
                If DTBLEBILL.Length = 0 Then
                    MessageBox.Show("There is no bill referred for receipt.", My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    For i = 0 To DTBLEBILL.Length - 1
                        ' Loads the receipt and add/less entries recorded against this bill for
                        ' the current receipt bill id.
                        DTBLEREC = GetReceiptEntries(DTBLEBILL(i)("billid"), billid)

                        ' A bill whose entries fail the check is skipped entirely, including its
                        ' own bill line. A warning is shown for each such bill, and the loop moves
                        ' on.
                        If CheckReceiptEntry(DTBLEREC) = False Then
                            MessageBox.Show("There is no Receipt entry or Receipt entry not valid.", My.Application.Info.Title,
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            ' The bill line takes the next suffix, and its entries follow it. A
                            ' bill with two entries uses .001, .002 and .003, and the next bill
                            ' starts at .004.
                            gg = gg + 1
                            With cmdQuery
                                .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & _
                                                                Format(gg, Replace(Space(3), " ", "0")))

                                .Parameters.AddWithValue("pSlipID", NewTransactionID)
                                .Parameters.AddWithValue("pSrNo", Val(DTBLEBILL(i)("SrNo")))
                                .Parameters.AddWithValue("pBillID", DTBLEBILL(i)("Billid"))
                                .Parameters.AddWithValue("pBillOrChqDate",
                                Format(DateTime.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                                ' A "BILL" line carries the bill amount as debit, the received
                                ' amount as credit, and the bill's balance, TDS, pieces, quantity
                                ' and days from the bill row.
                                .Parameters.AddWithValue("pTypeItem", "BILL")
                                .Parameters.AddWithValue("pTypeID", 0)
                                .Parameters.AddWithValue("pRemarks", Mid(flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper, 1, 100))
                                .Parameters.AddWithValue("pSDorRateAmt", 0)
                                .Parameters.AddWithValue("pIntPerOrOnAmt", Val(DTBLEBILL(i)("rg")))
                                .Parameters.AddWithValue("pBalance", Val(DTBLEBILL(i)("bal")))
                                .Parameters.AddWithValue("pALTransID", 0)
                                .Parameters.AddWithValue("pALExpression", "")
                                .Parameters.AddWithValue("pALAmount", 0)
                                .Parameters.AddWithValue("pALOutPut", 0)
                                ' The bill's fullpaid flag is stored as the text "1" or "0" in
                                ' pALBehavior.
                                .Parameters.AddWithValue("pALBehavior", IIf(DTBLEBILL(i)("fullpaid") = True, "1", "0"))
                                ' For bill lines, pALKind carries the billchanged value. Further
                                ' down, the same value decides whether add/less lines get an
                                ' account id.
                                .Parameters.AddWithValue("pALKind", DTBLEBILL(i)("billchanged"))
                                .Parameters.AddWithValue("pALAccID", DTBLEBILL(i)("partyid"))
                                .Parameters.AddWithValue("pDrAmount", Val(DTBLEBILL(i)("BAMT")))
                                .Parameters.AddWithValue("pCrAmount", Val(DTBLEBILL(i)("recamt")))
                                .Parameters.AddWithValue("pOldSlipNo", DTBLEBILL(i)("rowid"))
                                .Parameters.AddWithValue("pBroker", "")
                                .Parameters.AddWithValue("pBillNo", DTBLEBILL(i)("bno"))
                                .Parameters.AddWithValue("pTDSAmount", DTBLEBILL(i)("tds"))
                                .Parameters.AddWithValue("pTotalPcs", DTBLEBILL(i)("pcs"))
                                .Parameters.AddWithValue("pTotalQty", DTBLEBILL(i)("qty"))
                                .Parameters.AddWithValue("pTotalDays", DTBLEBILL(i)("days"))
                                .Parameters.AddWithValue("pDharaDays", 0)
                                .Parameters.AddWithValue("pIntDisAmount", DTBLEBILL(i)("tot_al"))
                                .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                                ' The bill's chqbal is written into pcomision on the bill line.
                                ' Add/less lines put alacpost there instead.
                                .Parameters.AddWithValue("pcomision", DTBLEBILL(i)("chqbal"))
                                .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                .Parameters.AddWithValue("pbcd", DTBLEBILL(i)("bcd"))
                                .Parameters.AddWithValue("pbremark", DTBLEBILL(i)("bremark").ToString.ToUpper)
                                .Parameters.AddWithValue("pdcnote", DTBLEBILL(i)("dcnote"))
                                .ExecuteNonQuery()
                                ' Cleared after the bill line so the entry lines below start from
                                ' an empty parameter set.
                                .Parameters.Clear()
                            End With

                            Dim ALARR() As DataRow
                            For kb = 0 To DTBLEREC.Length - 1
                                gg = gg + 1
                                With cmdQuery
                                    ' Entries typed RECEIPT (any case) become plain receipt lines.
                                    ' Every other type is written as an add/less line.
                                    Select Case DTBLEREC(kb)("types").ToString.ToUpper
                                        Case "RECEIPT"
                                            .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & _
                                                                            Format(gg, Replace(Space(3), " ", "0")))

                                            .Parameters.AddWithValue("pSlipID", NewTransactionID)
                                            .Parameters.AddWithValue("pSrNo", Val(DTBLEREC(kb)("SrNo")))
                                            .Parameters.AddWithValue("pBillID", DTBLEBILL(i)("Billid"))
                                            .Parameters.AddWithValue("pBillOrChqDate", Format(DateTime.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                            .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                                            .Parameters.AddWithValue("pTypeItem", DTBLEREC(kb)("types"))
                                            ' Receipt lines are marked with type id -1, while
                                            ' add/less lines carry their alid as the type id.
                                            .Parameters.AddWithValue("pTypeID", -1)
                                            .Parameters.AddWithValue("pRemarks", Mid(DTBLEREC(kb)("remarks").Trim.ToUpper, 1, 100))
                                            .Parameters.AddWithValue("pSDorRateAmt", DTBLEREC(kb)("rateamount"))
                                            .Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                            .Parameters.AddWithValue("pBalance", Val(DTBLEREC(kb)("bbal")))
                                            .Parameters.AddWithValue("pALTransID", 0)
                                            .Parameters.AddWithValue("pALExpression", "")
                                            .Parameters.AddWithValue("pALAmount", 0)
                                            .Parameters.AddWithValue("pALOutPut", 0)
                                            .Parameters.AddWithValue("pALBehavior", "")
                                            .Parameters.AddWithValue("pALKind", "")
                                            .Parameters.AddWithValue("pALAccID", 0)
                                            .Parameters.AddWithValue("pDrAmount", 0)
                                            .Parameters.AddWithValue("pCrAmount", Val(DTBLEREC(kb)("amt")))
                                            .Parameters.AddWithValue("pOldSlipNo", DTBLEREC(kb)("rowid"))
                                            .Parameters.AddWithValue("pBroker", "")
                                            .Parameters.AddWithValue("pBillNo", DTBLEBILL(i)("bno"))
                                            .Parameters.AddWithValue("pTDSAmount", 0)
                                            .Parameters.AddWithValue("pTotalPcs", 0)
                                            .Parameters.AddWithValue("pTotalQty", 0)
                                            .Parameters.AddWithValue("pTotalDays", 0)
                                            .Parameters.AddWithValue("pDharaDays", 0)
                                            .Parameters.AddWithValue("pIntDisAmount", 0)
                                            .Parameters.AddWithValue("pbankname",
                                           Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                                            .Parameters.AddWithValue("pcomision", 0)
                                            .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                            .Parameters.AddWithValue("pbcd", DTBLEBILL(i)("bcd"))
                                            .Parameters.AddWithValue("pbremark", DTBLEBILL(i)("bremark").ToString.ToUpper)
                                            .Parameters.AddWithValue("pdcnote", 0)
                                            .ExecuteNonQuery()

                                        ' An add/less line also records the entry's formula,
                                        ' behaviour, output kind and on-amount. It is then passed
                                        ' to ManageBill_AL.
                                        Case Else
                                            .Parameters.AddWithValue("pTrnasID", Format(NewTransactionID, Replace(Space(12), " ", "0")) & "." & _
                                                          Format(gg, Replace(Space(3), " ", "0")))

                                            .Parameters.AddWithValue("pSlipID", NewTransactionID)
                                            .Parameters.AddWithValue("pSrNo", Val(DTBLEREC(kb)("SrNo")))
                                            .Parameters.AddWithValue("pBillID", DTBLEBILL(i)("Billid"))
                                            .Parameters.AddWithValue("pBillOrChqDate",
                                               Format(DateTime.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), "yyyy-MM-dd"))
                                            .Parameters.AddWithValue("pBillOrCheqNo", Mid(flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, 1, 15))
                                            .Parameters.AddWithValue("pTypeItem", DTBLEREC(kb)("types"))
                                            .Parameters.AddWithValue("pTypeID", DTBLEREC(kb)("alid"))
                                            .Parameters.AddWithValue("pRemarks", Mid(DTBLEREC(kb)("remarks").Trim.ToUpper, 1, 100))

                                            .Parameters.AddWithValue("pSDorRateAmt", DTBLEREC(kb)("rateamount"))
                                            .Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                            .Parameters.AddWithValue("pBalance", Val(DTBLEREC(kb)("bbal")))
                                            .Parameters.AddWithValue("pALTransID", DTBLEREC(kb)("alid"))
                                            .Parameters.AddWithValue("pALExpression", DTBLEREC(kb)("alformula"))
                                            .Parameters.AddWithValue("pALBehavior", DTBLEREC(kb)("alBehavior"))
                                            .Parameters.AddWithValue("pALKind", DTBLEREC(kb)("alout_kind"))
                                            ' Re-reads the bill entry for this add/less entry's
                                            ' bill to check billchanged. If no row comes back,
                                            ' indexing ALARR(0) raises and the Catch returns
                                            ' False.
                                            ALARR = GetbillEntries(billid, DTBLEREC(kb)("billid"))
                                            ' When the bill is unchanged, the account id is 0.
                                            ' Otherwise it is looked up from addless_master
                                            ' through GetALACID.
                                            If ALARR(0)("billchanged") = "0" Then
                                                .Parameters.AddWithValue("pALAccID", 0)
                                            Else
                                                .Parameters.AddWithValue("pALAccID", GetALACID(DTBLEREC(kb)("alid")))
                                            End If
                                            ALARR = Nothing


                                            .Parameters.AddWithValue("pDrAmount", 0)
                                            .Parameters.AddWithValue("pALAmount", Val(DTBLEREC(kb)("onamount")))

                                            ' The output amount is signed by behaviour: ADD keeps
                                            ' it positive, and anything else negates it. For an
                                            ' amt of 150, ADD gives 150 and LESS gives -150, while
                                            ' the credit amount stays 150 in both cases.
                                            If (DTBLEREC(kb)("alBehavior").ToString.ToUpper.Trim = "ADD") Then
                                                .Parameters.AddWithValue("pALOutPut", Val(DTBLEREC(kb)("amt")))
                                            Else
                                                .Parameters.AddWithValue("pALOutPut", -Val(DTBLEREC(kb)("amt")))
                                            End If
                                            .Parameters.AddWithValue("pCrAmount", Val(DTBLEREC(kb)("amt")))
                                            .Parameters.AddWithValue("pOldSlipNo", DTBLEREC(kb)("rowid"))
                                            .Parameters.AddWithValue("pBroker", "")
                                            .Parameters.AddWithValue("pBillNo", DTBLEBILL(i)("bno"))
                                            .Parameters.AddWithValue("pTDSAmount", 0)
                                            .Parameters.AddWithValue("pTotalPcs", 0)
                                            .Parameters.AddWithValue("pTotalQty", 0)
                                            .Parameters.AddWithValue("pTotalDays", 0)
                                            .Parameters.AddWithValue("pDharaDays", 0)
                                            .Parameters.AddWithValue("pIntDisAmount", 0)
                                            .Parameters.AddWithValue("pbankname", Mid(flx_main.GetDataDisplay(mRow, fcolMain.bank).Trim.ToUpper, 1, 50))
                                            ' alacpost from the entry is stored in pcomision for
                                            ' add/less lines.
                                            .Parameters.AddWithValue("pcomision", Val(DTBLEREC(kb)("alacpost")))
                                            .Parameters.AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                                            .Parameters.AddWithValue("pbcd", DTBLEBILL(i)("bcd"))
                                            .Parameters.AddWithValue("pbremark", "")
                                            .Parameters.AddWithValue("pdcnote", 0)
                                            .ExecuteNonQuery()


                                            ' Runs right after each add/less insert. It passes the
                                            ' entry, slip id, new voucher, bill number and the
                                            ' bill's full-paid flag as "1" or "0".
                                            ManageBill_AL(mRow, DTBLEREC(kb), NewTransactionID, pVoucher, DTBLEBILL(i)("bno"),
                   IIf(DTBLEBILL(i)("fullpaid") = True, "1", "0"))

                                    End Select

                                    ' Clears after either case, so the next entry's parameters are
                                    ' not appended to this one's.
                                    .Parameters.Clear()
                                    ' Set inside the entry loop, so only a written receipt or
                                    ' add/less line marks the save as successful.
                                    SaveTransactions = True
                                End With
                            Next
                        End If
                    Next
                End If
            End If

            ' Refreshes receipt details for each bill in DTBLE_RECENT_BILL_REC, always passing "0"
            ' as the full-paid value.
            For Each dr As DataRow In DTBLE_RECENT_BILL_REC.Rows
                GetBillRecDetals(dr("BillID"), "0")
            Next

            Dim isfullPaid As String = "0"
            ' Re-reads the bill entries after the inserts, so each bill's fullpaid flag reflects
            ' the current state.
            DTBLEBILL = GetbillEntries(billid)
            For i As Integer = 0 To DTBLEBILL.Length - 1
                ' The flag is compared as upper-cased text. Only "TRUE" maps to "1", and any other
                ' value, including a null, maps to "0". The value is set afresh for each bill.
                Select Case (DTBLEBILL(i)("fullpaid")).ToString.ToUpper
                    Case "TRUE"
                        isfullPaid = "1"

                    Case Else
                        isfullPaid = "0"


                End Select
                ' The per-bill refresh runs after the recent-bill refresh above, so a bill in both
                ' lists ends with its actual full-paid value.
                GetBillRecDetals(DTBLEBILL(i)("BillID"), isfullPaid)

            Next


        Catch ex As Exception
            ' Any failure, including a failure in a stored procedure call or in the clearing-data
            ' split, lands here. Rows already inserted before the failure are not removed by this
            ' method.
            SaveTransactions = False
            ' The message is passed to Exceptions together with the method name.
            Exceptions(ex.Message, "SaveTransactions")

        Finally
            ' Only the command is disposed. The connection conn is left to its owner.
            cmdQuery.Dispose()

        End Try
    End Function
    ''' <summary>
    ''' Returns the AcTrnasID of the addless_master row whose TrnasID equals alid. It gives 0 when
    ''' no row matches or when the query fails.
    ''' </summary>
    Private Function GetALACID(alid As Integer) As Integer
        GetALACID = 0
        Dim AEern As String = ""
        Dim dr As DataRow
        Try
            ' alid is an Integer, so the concatenated SQL text can only contain its digits.
            AEern = "SELECT AcTrnasID FROM addless_master WHERE (TrnasID=" & alid & ");"

            For Each dr In Services.ExecuteQuery(AEern, CType(Nothing, MySqlConnection)).Tables(0).Rows
                ' If several rows match, each overwrites the result, so the last row returned
                ' wins. Val turns a null or non-numeric value into 0.
                GetALACID = Val(dr("AcTrnasID"))
            Next
        Catch ex As Exception
            ' On error the result is forced back to 0, so callers write 0 as the account id.
            GetALACID = 0
            Exceptions(ex.Message, "GetALACID")
        Finally
        End Try
    End Function

End Class
