' Saves the rows of the flx_entry grid as transaction records under one slip. New rows are
' inserted through the Insert_recdtrn_trans_ag stored procedure, and existing rows are re-pointed
' with direct UPDATE statements. When TXT_DATE.Tag is non-zero, RemoveGARRETRAEntries must succeed
' before any row is written. Each row's trid cell (zero means new) and typeid cell (0, -1 or
' anything else) decide which grid columns feed the parameters, and flx_entry.Tag supplies the
' broker for every row. A failed insert sets a halt flag that stops the loop at the next row, and
' PROBAR shows progress and is reset to zero on every exit.
Imports GARRETRA.Agency.DataService
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Core

Imports GARRETRA.Validator

Imports DevExpress.Utils
Imports System.Drawing
Imports GARRETRA.Agency.Interface
Imports GARRETRA.Agency.ProgressDialog

Imports GARRETRA.Common.Interface
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Functions and Subroutines"

    ''' <summary>
    ''' Returns True only when the loop ran at least once and no insert failed. newtransid becomes
    ''' pSlipID and pslipno becomes poldslipno on every insert, while existing rows only get their
    ''' broker and bill id changed. The grid keeps the ids it was given: each new row's temp_id cell
    ''' is overwritten with the id used for its insert.
    ''' </summary>
    Private Function SaveTransactions(ByVal newtransid As Integer, ByVal pslipno As String) As Boolean
        ' Starts False, so a grid with only row 0 (loop never entered) or an early exit returns
        ' False.
        Dim success As Boolean = False
        Dim halt As Boolean = False
        Dim qry As String = ""
        Dim lastid As Integer = 0
        Try
            PROBAR.EditValue = 0
            ' The bar is sized to the full row count but steps once per data row, so it stops one
            ' short of Maximum before Finally resets it.
            PROBAR.Properties.Maximum = flx_entry.Rows.Count

            ' Val turns a missing or non-numeric Tag into 0, which skips the removal step
            ' entirely.
            If Val(TXT_DATE.Tag) <> 0 Then

                'Remove added entries for Insertion
                If Not Me.RemoveGARRETRAEntries() Then
                    ' Leaves with the function's default return of False; Finally still resets
                    ' PROBAR, and no grid row has been saved yet.
                    Exit Function
                End If
            End If

            ' One command object serves every new row; its parameters are rebuilt per row and
            ' cleared after each execute, so each call sends only that row's values.
            Using MYCMDB As New MySqlCommand("Insert_recdtrn_trans_ag", _CONN)
                ' Uses the connection's timeout as the command timeout, so a slow procedure call
                ' waits as long as opening the connection may.
                MYCMDB.CommandTimeout = _CONN.ConnectionTimeout
                MYCMDB.CommandType = CommandType.StoredProcedure
                With flx_entry
                    ' Row 0 is skipped, so data rows start at 1.
                    For a As Integer = 1 To .Rows.Count - 1
                        ' halt is set inside a row's Catch; the check at the top of the next row
                        ' ends the loop, so at most one failed row is attempted.
                        If halt Then
                            success = False
                            Exit For
                        End If

                        ' A zero or non-numeric trid marks a row never stored before and sends it
                        ' to the insert path; any other value is treated as an existing
                        ' transaction id.
                        If Val(.GetDataDisplay(a, fcolent.trid)) = 0 Then 'new record
                            ' New rows with a zero amount are skipped without an insert, but they
                            ' still step the progress bar and keep success True.
                            If Val(.GetDataDisplay(a, fcolent.amt)) <> 0 Then
                                ' The typeid cell picks the parameter mapping: 0 for bill rows, -1
                                ' for broker rows, and any other number for add/less rows.
                                Select Case Val(.GetDataDisplay(a, fcolent.typeid))
                                    Case 0 'uper dr/cr entries bill  , slip no -1 for brooker and billid , -2 slipid for bill 
                                        Try
                                            ' A fresh id is fetched per row, right before that
                                            ' row's insert, after the previous row's insert has
                                            ' already run.
                                            lastid = _SERVICES.GetMaxNo("recdtrn_trans_ag", "TrnasID", "", _CONN)
                                            ' The id is written into the grid before the insert
                                            ' runs, so temp_id still holds it even if
                                            ' ExecuteNonQuery then fails.
                                            .Item(a, fcolent.temp_id) = lastid
                                            MYCMDB.Parameters.AddWithValue("pTrnasID", lastid)
                                            MYCMDB.Parameters.AddWithValue("pSlipID", newtransid)
                                            MYCMDB.Parameters.AddWithValue("pSrNo", Val(.GetDataDisplay(a, fcolent.srno)))
                                            MYCMDB.Parameters.AddWithValue("pBillID", Val(.GetDataDisplay(a, fcolent.billid)))
                                            ' Date.Parse throws on an empty or unreadable date
                                            ' cell; that lands in this row's Catch and halts the
                                            ' save.
                                            MYCMDB.Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(.GetDataDisplay(a, fcolent.bchqdt)), "yyyy/MM/dd"))
                                            ' Single quotes are removed from the bill or cheque
                                            ' number before it is sent, for example O'12 becomes
                                            ' O12.
                                            MYCMDB.Parameters.AddWithValue("pBillOrCheqNo", .GetDataDisplay(a, fcolent.bchq).Replace("'", ""))
                                            MYCMDB.Parameters.AddWithValue("pTypeItem", .GetDataDisplay(a, fcolent.type))
                                            MYCMDB.Parameters.AddWithValue("pTypeID", .GetDataDisplay(a, fcolent.typeid))
                                            ' Remarks are trimmed, upper-cased and cut to the
                                            ' first 60 characters, so a 75-character remark is
                                            ' stored as its first 60.
                                            MYCMDB.Parameters.AddWithValue("pRemarks", Mid(.GetDataDisplay(a, fcolent.remTerms).Trim.ToUpper, 1, 60))
                                            MYCMDB.Parameters.AddWithValue("pSDorRateAmt", 0)
                                            MYCMDB.Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                            ' Only a DrCr cell reading DR (any case, spaces
                                            ' ignored) books a debit; CR, blank or any other text
                                            ' books the amount as a credit, and the other side is
                                            ' sent as 0.
                                            If .GetDataDisplay(a, fcolent.DrCr).Trim.ToUpper = "DR" Then
                                                MYCMDB.Parameters.AddWithValue("pDrAmount", Val(.GetDataDisplay(a, fcolent.amt)))
                                                MYCMDB.Parameters.AddWithValue("pCrAmount", 0)
                                            Else
                                                MYCMDB.Parameters.AddWithValue("pCrAmount", Val(.GetDataDisplay(a, fcolent.amt)))
                                                MYCMDB.Parameters.AddWithValue("pDrAmount", 0)
                                            End If
                                            MYCMDB.Parameters.AddWithValue("pBalance", Val(.GetDataDisplay(a, fcolent.bal)))
                                            MYCMDB.Parameters.AddWithValue("pALTransID", 0)
                                            MYCMDB.Parameters.AddWithValue("pALExpression", "")
                                            MYCMDB.Parameters.AddWithValue("pALAmount", 0)
                                            MYCMDB.Parameters.AddWithValue("pALOutPut", 0)
                                            MYCMDB.Parameters.AddWithValue("pALBehavior", "")
                                            MYCMDB.Parameters.AddWithValue("pALKind", "")
                                            MYCMDB.Parameters.AddWithValue("pALAccID", 0)
                                            ' Every insert case takes the broker from the grid's
                                            ' Tag, not from the row, so all rows in one save share
                                            ' a broker.
                                            MYCMDB.Parameters.AddWithValue("pBroker", Val(flx_entry.Tag))
                                            MYCMDB.Parameters.AddWithValue("pBillNo", .GetDataDisplay(a, fcolent.billno))
                                            MYCMDB.Parameters.AddWithValue("pTDSAmount", 0)
                                            ' Bill rows are the only case that looks up pieces,
                                            ' quantity and days from the bill id; the other cases
                                            ' send zeros.
                                            MYCMDB.Parameters.AddWithValue("pTotalPcs", GetBillPCS(Val(.GetDataDisplay(a, fcolent.billid))))
                                            MYCMDB.Parameters.AddWithValue("pTotalQty", GetBillQTY(Val(.GetDataDisplay(a, fcolent.billid))))
                                            ' When the DAYSCAL config tag reads 1, days come from
                                            ' the no-argument GetBillDAYS; otherwise they are
                                            ' computed for this row's bill id.
                                            If Val(_CNFGREADER.GetTagValue(Common.Enumerations.ConfigTags.DAYSCAL, _CONN, 0)) = 1 Then
                                                MYCMDB.Parameters.AddWithValue("pTotalDays", GetBillDAYS())
                                            Else
                                                MYCMDB.Parameters.AddWithValue("pTotalDays", GetBillDAYS(Val(.GetDataDisplay(a, fcolent.billid))))
                                            End If
                                            MYCMDB.Parameters.AddWithValue("pDharaDays", 0)
                                            MYCMDB.Parameters.AddWithValue("pIntDisAmount", 0)
                                            MYCMDB.Parameters.AddWithValue("poldslipno", pslipno)
                                            MYCMDB.Parameters.AddWithValue("pALCalWithBillAmt", "0")
                                            MYCMDB.Parameters.AddWithValue("pbankid", Val(.GetDataDisplay(a, fcolent.bankid)))
                                            MYCMDB.Parameters.AddWithValue("pCHQ_ISSUED", Val(.GetDataDisplay(a, fcolent.chqIssued)))
                                            MYCMDB.Parameters.AddWithValue("pCHQ_SRNO", Val(.GetDataDisplay(a, fcolent.chqSrno)))
                                            MYCMDB.Parameters.AddWithValue("pRG_ISSUED", Val(.GetDataDisplay(a, fcolent.rgIssued)))
                                            MYCMDB.Parameters.AddWithValue("pESRNO", Val(.GetDataDisplay(a, fcolent.esrno)))
                                            MYCMDB.Parameters.AddWithValue("pRGPVHID", Val(.GetDataDisplay(a, fcolent.rgpid)))
                                            MYCMDB.Parameters.AddWithValue("pLRNO", "")
                                            MYCMDB.Parameters.AddWithValue("pTRANSPRT", "")
                                            MYCMDB.Parameters.AddWithValue("pTRNSPID", 0)
                                            MYCMDB.Parameters.AddWithValue("pEXPAYUPD", Val(.GetDataDisplay(a, fcolent.excessUpd)))
                                            MYCMDB.Parameters.AddWithValue("pRGDISPID", Val(.GetDataDisplay(a, fcolent.rgdispid)))
                                            MYCMDB.Parameters.AddWithValue("precd_amt_div", Val(.GetDataDisplay(a, fcolent.recd_amt_div)))

                                            ' Parameters.Clear follows a successful execute only.
                                            ' If any step throws, the leftover parameters are
                                            ' never reused because halt ends the loop first.
                                            MYCMDB.ExecuteNonQuery()
                                            MYCMDB.Parameters.Clear()
                                        Catch ex As Exception
                                            ' The warning names the failing case, and the outer
                                            ' success stays False because the next row exits the
                                            ' loop.
                                            halt = True
                                            XtraMessageBox.Show(String.Concat("[SaveTransactions-Select Bill]", vbCrLf, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Try
                                    ' Broker rows take the bill id from flx_entry.Tag rather than
                                    ' from the row's billid cell.
                                    Case -1 'brooker entries
                                        Try
                                            lastid = _SERVICES.GetMaxNo("recdtrn_trans_ag", "TrnasID", "", _CONN)
                                            .Item(a, fcolent.temp_id) = lastid
                                            MYCMDB.Parameters.AddWithValue("pTrnasID", lastid)
                                            MYCMDB.Parameters.AddWithValue("pSlipID", newtransid)
                                            MYCMDB.Parameters.AddWithValue("pSrNo", Val(.GetDataDisplay(a, fcolent.srno)))
                                            MYCMDB.Parameters.AddWithValue("pBillID", Val(flx_entry.Tag))
                                            MYCMDB.Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(.GetDataDisplay(a, fcolent.bchqdt)), "yyyy/MM/dd"))
                                            MYCMDB.Parameters.AddWithValue("pBillOrCheqNo", .GetDataDisplay(a, fcolent.bchq).Replace("'", ""))
                                            MYCMDB.Parameters.AddWithValue("pTypeItem", .GetDataDisplay(a, fcolent.type))
                                            MYCMDB.Parameters.AddWithValue("pTypeID", .GetDataDisplay(a, fcolent.typeid))
                                            MYCMDB.Parameters.AddWithValue("pRemarks", Mid(.GetDataDisplay(a, fcolent.remTerms).Trim.ToUpper, 1, 60))
                                            MYCMDB.Parameters.AddWithValue("pSDorRateAmt", 0)
                                            MYCMDB.Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                                            If .GetDataDisplay(a, fcolent.DrCr).Trim.ToUpper = "DR" Then
                                                MYCMDB.Parameters.AddWithValue("pDrAmount", Val(.GetDataDisplay(a, fcolent.amt)))
                                                MYCMDB.Parameters.AddWithValue("pCrAmount", 0)
                                            Else
                                                MYCMDB.Parameters.AddWithValue("pCrAmount", Val(.GetDataDisplay(a, fcolent.amt)))
                                                MYCMDB.Parameters.AddWithValue("pDrAmount", 0)
                                            End If
                                            MYCMDB.Parameters.AddWithValue("pBalance", Val(.GetDataDisplay(a, fcolent.bal)))
                                            MYCMDB.Parameters.AddWithValue("pALTransID", 0)
                                            ' The bank text is trimmed, upper-cased and cut to 100
                                            ' characters, then stored in the ALExpression slot.
                                            MYCMDB.Parameters.AddWithValue("pALExpression", Mid(.GetDataDisplay(a, fcolent.bank).Trim.ToUpper, 1, 100))
                                            MYCMDB.Parameters.AddWithValue("pALAmount", 0)
                                            MYCMDB.Parameters.AddWithValue("pALOutPut", 0)
                                            MYCMDB.Parameters.AddWithValue("pALBehavior", "")
                                            MYCMDB.Parameters.AddWithValue("pALKind", "")
                                            MYCMDB.Parameters.AddWithValue("pALAccID", 0)
                                            MYCMDB.Parameters.AddWithValue("pBroker", Val(flx_entry.Tag))
                                            MYCMDB.Parameters.AddWithValue("pBillNo", .GetDataDisplay(a, fcolent.billno))
                                            MYCMDB.Parameters.AddWithValue("pTDSAmount", 0)
                                            ' Broker rows carry no piece, quantity or day totals.
                                            MYCMDB.Parameters.AddWithValue("pTotalPcs", 0)
                                            MYCMDB.Parameters.AddWithValue("pTotalQty", 0)
                                            MYCMDB.Parameters.AddWithValue("pTotalDays", 0)
                                            MYCMDB.Parameters.AddWithValue("pDharaDays", 0)
                                            MYCMDB.Parameters.AddWithValue("pIntDisAmount", 0)
                                            MYCMDB.Parameters.AddWithValue("poldslipno", pslipno)
                                            MYCMDB.Parameters.AddWithValue("pALCalWithBillAmt", "0")
                                            MYCMDB.Parameters.AddWithValue("pbankid", Val(.GetDataDisplay(a, fcolent.bankid)))
                                            MYCMDB.Parameters.AddWithValue("pCHQ_ISSUED", Val(.GetDataDisplay(a, fcolent.chqIssued)))
                                            MYCMDB.Parameters.AddWithValue("pCHQ_SRNO", Val(.GetDataDisplay(a, fcolent.chqSrno)))
                                            MYCMDB.Parameters.AddWithValue("pRG_ISSUED", Val(.GetDataDisplay(a, fcolent.rgIssued)))
                                            MYCMDB.Parameters.AddWithValue("pESRNO", Val(.GetDataDisplay(a, fcolent.esrno)))
                                            MYCMDB.Parameters.AddWithValue("pRGPVHID", Val(.GetDataDisplay(a, fcolent.rgpid)))
                                            MYCMDB.Parameters.AddWithValue("pLRNO", "")
                                            MYCMDB.Parameters.AddWithValue("pTRANSPRT", "")
                                            MYCMDB.Parameters.AddWithValue("pTRNSPID", 0)
                                            MYCMDB.Parameters.AddWithValue("pEXPAYUPD", Val(.GetDataDisplay(a, fcolent.excessUpd)))
                                            MYCMDB.Parameters.AddWithValue("pRGDISPID", Val(.GetDataDisplay(a, fcolent.rgdispid)))
                                            MYCMDB.Parameters.AddWithValue("precd_amt_div", Val(.GetDataDisplay(a, fcolent.recd_amt_div)))

                                            MYCMDB.ExecuteNonQuery()
                                            MYCMDB.Parameters.Clear()

                                        Catch ex As Exception
                                            halt = True
                                            XtraMessageBox.Show(String.Concat("[SaveTransactions-Payment Entry]", vbCrLf, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Try
                                    ' Any typeid other than 0 or -1 is saved as an add/less row,
                                    ' with its rate, on-amount and AL columns copied from the
                                    ' grid.
                                    Case Else
                                        Try
                                            lastid = _SERVICES.GetMaxNo("recdtrn_trans_ag", "TrnasID", "", _CONN)
                                            .Item(a, fcolent.temp_id) = lastid
                                            MYCMDB.Parameters.AddWithValue("pTrnasID", lastid)
                                            MYCMDB.Parameters.AddWithValue("pSlipID", newtransid)
                                            MYCMDB.Parameters.AddWithValue("pSrNo", Val(.GetDataDisplay(a, fcolent.srno)))
                                            MYCMDB.Parameters.AddWithValue("pBillID", Val(flx_entry.Tag))
                                            MYCMDB.Parameters.AddWithValue("pBillOrChqDate", Format(Date.Parse(.GetDataDisplay(a, fcolent.bchqdt)), "yyyy/MM/dd"))
                                            MYCMDB.Parameters.AddWithValue("pBillOrCheqNo", .GetDataDisplay(a, fcolent.bchq).Replace("'", ""))
                                            MYCMDB.Parameters.AddWithValue("pTypeItem", .GetDataDisplay(a, fcolent.type))
                                            MYCMDB.Parameters.AddWithValue("pTypeID", .GetDataDisplay(a, fcolent.typeid))
                                            MYCMDB.Parameters.AddWithValue("pRemarks", Mid(.GetDataDisplay(a, fcolent.remTerms).Trim.ToUpper, 1, 60))
                                            ' Only this case sends the rate and on-amount columns;
                                            ' the other cases send 0 for both.
                                            MYCMDB.Parameters.AddWithValue("pSDorRateAmt", Val(.GetDataDisplay(a, fcolent.rate)))
                                            MYCMDB.Parameters.AddWithValue("pIntPerOrOnAmt", Val(.GetDataDisplay(a, fcolent.onamt)))
                                            If .GetDataDisplay(a, fcolent.DrCr).Trim.ToUpper = "DR" Then
                                                MYCMDB.Parameters.AddWithValue("pDrAmount", Val(.GetDataDisplay(a, fcolent.amt)))
                                                MYCMDB.Parameters.AddWithValue("pCrAmount", 0)
                                            Else
                                                MYCMDB.Parameters.AddWithValue("pCrAmount", Val(.GetDataDisplay(a, fcolent.amt)))
                                                MYCMDB.Parameters.AddWithValue("pDrAmount", 0)
                                            End If
                                            MYCMDB.Parameters.AddWithValue("pBalance", Val(.GetDataDisplay(a, fcolent.bal)))
                                            ' The AL columns pass through from the grid, with
                                            ' numeric ones through Val so blanks become 0.
                                            MYCMDB.Parameters.AddWithValue("pALTransID", Val(.GetDataDisplay(a, fcolent.ALTransID)))
                                            MYCMDB.Parameters.AddWithValue("pALExpression", .GetDataDisplay(a, fcolent.ALExpression))
                                            MYCMDB.Parameters.AddWithValue("pALAmount", Val(.GetDataDisplay(a, fcolent.ALAmount)))
                                            MYCMDB.Parameters.AddWithValue("pALOutPut", Val(.GetDataDisplay(a, fcolent.ALOutPut)))
                                            MYCMDB.Parameters.AddWithValue("pALBehavior", .GetDataDisplay(a, fcolent.ALBehavior))
                                            MYCMDB.Parameters.AddWithValue("pALKind", .GetDataDisplay(a, fcolent.ALKind))
                                            MYCMDB.Parameters.AddWithValue("pALAccID", Val(.GetDataDisplay(a, fcolent.ALAccID)))
                                            MYCMDB.Parameters.AddWithValue("pBroker", Val(flx_entry.Tag))
                                            MYCMDB.Parameters.AddWithValue("pBillNo", .GetDataDisplay(a, fcolent.billno))
                                            ' The TDS amount comes from old_val when it is
                                            ' non-zero, otherwise from the row amount. For
                                            ' example, old_val 0 with amt 250 sends 250, and
                                            ' old_val 200 sends 200 whatever amt is.
                                            If Val(.GetDataDisplay(a, fcolent.old_val)) = 0 Then
                                                MYCMDB.Parameters.AddWithValue("pTDSAmount", Val(.GetDataDisplay(a, fcolent.amt)))
                                            Else
                                                MYCMDB.Parameters.AddWithValue("pTDSAmount", Val(.GetDataDisplay(a, fcolent.old_val)))
                                            End If
                                            MYCMDB.Parameters.AddWithValue("pTotalPcs", 0)
                                            MYCMDB.Parameters.AddWithValue("pTotalQty", 0)
                                            MYCMDB.Parameters.AddWithValue("pTotalDays", 0)
                                            MYCMDB.Parameters.AddWithValue("pDharaDays", 0)
                                            MYCMDB.Parameters.AddWithValue("pIntDisAmount", 0)
                                            MYCMDB.Parameters.AddWithValue("poldslipno", pslipno)
                                            ' Unlike the other cases, which always send "0", this
                                            ' sends the grid's trimmed text as it stands.
                                            MYCMDB.Parameters.AddWithValue("pALCalWithBillAmt", .GetDataDisplay(a, fcolent.ALCalWithBillAmt).Trim)
                                            MYCMDB.Parameters.AddWithValue("pbankid", Val(.GetDataDisplay(a, fcolent.bankid)))
                                            MYCMDB.Parameters.AddWithValue("pCHQ_ISSUED", Val(.GetDataDisplay(a, fcolent.chqIssued)))
                                            MYCMDB.Parameters.AddWithValue("pCHQ_SRNO", Val(.GetDataDisplay(a, fcolent.chqSrno)))
                                            MYCMDB.Parameters.AddWithValue("pRG_ISSUED", Val(.GetDataDisplay(a, fcolent.rgIssued)))
                                            MYCMDB.Parameters.AddWithValue("pESRNO", Val(.GetDataDisplay(a, fcolent.esrno)))
                                            MYCMDB.Parameters.AddWithValue("pRGPVHID", Val(.GetDataDisplay(a, fcolent.rgpid)))

                                            ' Only RGP or RG-EXCESS behaviours (any case) carry
                                            ' the LR number, transporter name and transporter id.
                                            ' The transporter name is read from the bank column,
                                            ' upper-cased.
                                            If .GetDataDisplay(a, fcolent.ALBehavior).Trim.ToUpper = "RGP" Then
                                                MYCMDB.Parameters.AddWithValue("pLRNO", .GetDataDisplay(a, fcolent.lrno).Trim.ToUpper)
                                                MYCMDB.Parameters.AddWithValue("pTRANSPRT", .GetDataDisplay(a, fcolent.bank).Trim.ToUpper)
                                                MYCMDB.Parameters.AddWithValue("pTRNSPID", Val(.GetDataDisplay(a, fcolent.transpid)))
                                            ElseIf .GetDataDisplay(a, fcolent.ALBehavior).Trim.ToUpper = "RG-EXCESS" Then
                                                MYCMDB.Parameters.AddWithValue("pLRNO", .GetDataDisplay(a, fcolent.lrno).Trim.ToUpper)
                                                MYCMDB.Parameters.AddWithValue("pTRANSPRT", .GetDataDisplay(a, fcolent.bank).Trim.ToUpper)
                                                MYCMDB.Parameters.AddWithValue("pTRNSPID", Val(.GetDataDisplay(a, fcolent.transpid)))
                                            Else
                                                ' Any other behaviour sends empty transport fields
                                                ' and a transporter id of 0.
                                                MYCMDB.Parameters.AddWithValue("pLRNO", "")
                                                MYCMDB.Parameters.AddWithValue("pTRANSPRT", "")
                                                MYCMDB.Parameters.AddWithValue("pTRNSPID", 0)
                                            End If

                                            MYCMDB.Parameters.AddWithValue("pEXPAYUPD", Val(.GetDataDisplay(a, fcolent.excessUpd)))
                                            MYCMDB.Parameters.AddWithValue("pRGDISPID", Val(.GetDataDisplay(a, fcolent.rgdispid)))
                                            MYCMDB.Parameters.AddWithValue("precd_amt_div", Val(.GetDataDisplay(a, fcolent.recd_amt_div)))

                                            ' Runs the stored procedure for this add/less row,
                                            ' then clears parameters so the next row starts empty.
                                            MYCMDB.ExecuteNonQuery()
                                            MYCMDB.Parameters.Clear()

                                        Catch ex As Exception
                                            ' Same halt handling as the other cases; the message
                                            ' tag identifies the add/less path.
                                            halt = True
                                            XtraMessageBox.Show(String.Concat("[SaveTransactions-Add/Less Entry]", vbCrLf, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Try
                                End Select
                            End If
                        Else 'old record
                            ' Existing rows are updated whatever their amount, and none of them
                            ' goes through the stored procedure.
                            Select Case Val(.GetDataDisplay(a, fcolent.typeid))
                                Case 0
                                    ' The negative and non-negative slipid branches build the same
                                    ' statement, setting broker to Val(flx_entry.Tag) for the
                                    ' row's trnasid.
                                    If Val(.GetDataDisplay(a, fcolent.slipid)) < 0 Then
                                        qry = "update recdtrn_trans_ag set broker=" & Val(flx_entry.Tag) & " where trnasid=" & Val(.GetDataDisplay(a, fcolent.trid)) & "; commit;"
                                    Else
                                        qry = "update recdtrn_trans_ag set broker=" & Val(flx_entry.Tag) & " where trnasid=" & Val(.GetDataDisplay(a, fcolent.trid)) & "; commit;"
                                    End If
                                    ' This call is not inside a per-row Try, so an exception here
                                    ' skips halt and goes to the outer Catch, abandoning the
                                    ' remaining rows.
                                    Call _SERVICES.ExecuteQuery(qry, True, _CONN)
                                Case Else
                                    If Val(.GetDataDisplay(a, fcolent.slipid)) < 0 Then
                                        ' Non-bill existing rows get both billid and broker set to
                                        ' the grid's Tag value, matching how their inserts use Tag
                                        ' as the bill id.
                                        qry = "update recdtrn_trans_ag set billid=" & Val(flx_entry.Tag) & ",broker=" & Val(flx_entry.Tag) & " where trnasid=" & Val(.GetDataDisplay(a, fcolent.trid)) & "; commit;"
                                    Else
                                        qry = "update recdtrn_trans_ag set billid=" & Val(flx_entry.Tag) & ",broker=" & Val(flx_entry.Tag) & " where trnasid=" & Val(.GetDataDisplay(a, fcolent.trid)) & "; commit;"
                                    End If
                                    Call _SERVICES.ExecuteQuery(qry, True, _CONN)
                            End Select
                        End If

                        ' DoEvents after each row lets the form repaint the bar during a long
                        ' save.
                        PROBAR.PerformStep()
                        Application.DoEvents()
                        ' Re-evaluated every row, so after a clean pass success is True even if
                        ' every row was skipped for a zero amount.
                        success = Not halt
                    Next

                End With
            End Using
        Catch ex As Exception
            ' Reached by failures outside the per-row handlers, such as an UPDATE error; rows
            ' saved before the failure stay written.
            success = False
            XtraMessageBox.Show(String.Concat("[SaveTransactions]", vbCrLf, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on every exit, including the early Exit Function and the outer Catch, leaving
            ' the bar empty.
            PROBAR.EditValue = 0
        End Try
        ' False whenever a row failed, the removal step failed, or there were no data rows.
        Return success
    End Function

#End Region

End Class
