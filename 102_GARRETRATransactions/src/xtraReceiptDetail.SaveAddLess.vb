' Writes the add/less adjustment rows held in the hidden grid _FLX_HIDDEN to the database for a
' receipt, using the shared connection _CONN. SaveBillAddLess inserts one detail row per nonzero
' adjustment of a bill through a stored procedure. SaveAccountTransaction and
' SaveAccountAddLessSummaryJV post account entries through DataSaver.SaveGARRETRA; the second
' groups rows whose JournalVoucher is YES by alid. SaveAddLessInBills walks the visible bill grid
' and passes rows whose JournalVoucher is NO to SaveAddLessInBill, which records them against the
' bill. Each method reports an exception in a message box and returns False, and rows written
' before a failure are not undone here.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Global Variables"

#End Region

#Region "Save Account Addless in Bill"
    ''' <summary>
    ''' iSerialNo is ByRef, so the caller sees the last serial used and can continue numbering
    ''' across several bills of the same slip lID. The function returns True even when no hidden row
    ''' matches ibillid.
    ''' </summary>
    Private Function SaveBillAddLess(ByVal lID As Integer, ByVal ibillid As Integer, ByRef iSerialNo As Integer) As Boolean
        SaveBillAddLess = False
        Dim Comm As New MySqlCommand
        With Comm
            Try
                .Connection = _CONN
                .CommandTimeout = _CONN.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_recdtrn_trans"

                With _FLX_HIDDEN
                    For I = 0 To .Rows.Count - 1
                        ' Only rows for this bill with a nonzero Amount are inserted, so a zero
                        ' adjustment uses no serial number.
                        If Val(.GetDataDisplay(I, _fcPay.billid)) <> ibillid Then Continue For
                        If Val(.GetDataDisplay(I, _fcPay.Amount)) = 0 Then Continue For
                        iSerialNo = iSerialNo + 1
                        ' The transaction id is lID padded to 12 digits, a dot, then the serial
                        ' padded to 3 digits. For example, lID 57 and serial 2 give
                        ' "000000000057.002". The format pads but never truncates, so a serial of
                        ' 1000 still prints four digits.
                        Comm.Parameters.AddWithValue("pTrnasID", (Format(lID, Replace(Space(12), " ", "0")) & "." & Format(iSerialNo, Replace(Space(3), " ", "0"))))
                        Comm.Parameters.AddWithValue("pSlipID", lID)
                        Comm.Parameters.AddWithValue("pSrNo", iSerialNo)
                        Comm.Parameters.AddWithValue("pBillID", Val(.GetDataDisplay(I, _fcPay.billid)))
                        ' Date.Parse throws on text that is not a date. The Catch then returns
                        ' False after any earlier rows in this loop were already inserted.
                        Comm.Parameters.AddWithValue("pBillOrChqDate", Date.Parse(TXT_CLG_DATE.Text).ToString("yyyy/MM/dd"))
                        Comm.Parameters.AddWithValue("pBillOrCheqNo", TXT_CHQNO.Text.Trim.ToUpper)
                        Comm.Parameters.AddWithValue("pTypeItem", .GetDataDisplay(I, _fcPay.types))
                        Comm.Parameters.AddWithValue("pTypeID", Val(.GetDataDisplay(I, _fcPay.typeid)))
                        Comm.Parameters.AddWithValue("pRemarks", .GetDataDisplay(I, _fcPay.Remark).Trim.ToUpper)
                        Comm.Parameters.AddWithValue("pSDorRateAmt", Val(.GetDataDisplay(I, _fcPay.rate)))
                        Comm.Parameters.AddWithValue("pIntPerOrOnAmt", 0)
                        Comm.Parameters.AddWithValue("pBalance", Val(.GetDataDisplay(I, _fcPay.Balance)))
                        Comm.Parameters.AddWithValue("pALTransID", Val(.GetDataDisplay(I, _fcPay.alid)))
                        Comm.Parameters.AddWithValue("pALExpression", .GetDataDisplay(I, _fcPay.alformula))
                        Comm.Parameters.AddWithValue("pALBehavior", .GetDataDisplay(I, _fcPay.albehavior))
                        Comm.Parameters.AddWithValue("pALKind", .GetDataDisplay(I, _fcPay.alout_kind))
                        Comm.Parameters.AddWithValue("pALAccID", Val(.GetDataDisplay(I, _fcPay.alacid)))
                        Comm.Parameters.AddWithValue("pDrAmount", 0)

                        Comm.Parameters.AddWithValue("pALAmount", Val(.GetDataDisplay(I, _fcPay.onamt)))

                        ' Behaviours in this list add to the bill and keep pALOutPut positive;
                        ' every other behaviour is negated. For example, Amount 150 gives 150 for
                        ' "CGST" and -150 for any value not listed. pCrAmount below stays unsigned
                        ' either way.
                        Select Case .GetDataDisplay(I, _fcPay.albehavior).ToString.ToUpper.Trim
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                Comm.Parameters.AddWithValue("pALOutPut", Val(.GetDataDisplay(I, _fcPay.Amount)))
                            Case Else
                                Comm.Parameters.AddWithValue("pALOutPut", (Val(.GetDataDisplay(I, _fcPay.Amount)) * -1))
                        End Select

                        Comm.Parameters.AddWithValue("pCrAmount", Val(.GetDataDisplay(I, _fcPay.Amount)))
                        Comm.Parameters.AddWithValue("pOldSlipNo", 0)
                        Comm.Parameters.AddWithValue("pBroker", "")
                        Comm.Parameters.AddWithValue("pBillNo", GetBillNumber(CInt(Val(.GetDataDisplay(I, _fcPay.billid)))))
                        Comm.Parameters.AddWithValue("pTDSAmount", 0)
                        Comm.Parameters.AddWithValue("pTotalPcs", 0)
                        Comm.Parameters.AddWithValue("pTotalQty", 0)
                        Comm.Parameters.AddWithValue("pTotalDays", 0)
                        Comm.Parameters.AddWithValue("pDharaDays", 0)
                        Comm.Parameters.AddWithValue("pIntDisAmount", 0)

                        Comm.Parameters.AddWithValue("pbankname", CMB_BANK.Text.Trim.ToUpper)
                        ' pcomision flags rows that also go to the summary journal voucher: 1 for
                        ' "YES" in any case, 0 otherwise.
                        If .GetDataDisplay(I, _fcPay.JournalVoucher).ToUpper = "YES" Then
                            Comm.Parameters.AddWithValue("pcomision", 1)
                        Else
                            Comm.Parameters.AddWithValue("pcomision", 0)
                        End If
                        Comm.Parameters.AddWithValue("pSLIP", TXT_SLIPNO.Text.Trim)

                        Comm.Parameters.AddWithValue("pbcd", 0)
                        Comm.Parameters.AddWithValue("pbremark", "")
                        Comm.Parameters.AddWithValue("pdcnote", 0)

                        Comm.ExecuteNonQuery()
                        ' The same command object is reused for every row, so the parameters must
                        ' be cleared. Otherwise the next row would add a second set with the same
                        ' names.
                        Comm.Parameters.Clear()
                    Next
                End With

                SaveBillAddLess = True
            Catch ex As Exception
                ' No database transaction wraps the loop, so rows inserted before the failing row
                ' stay in the table.
                SaveBillAddLess = False
                XtraMessageBox.Show("[SaveBillAddLess]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Comm.Dispose()
            End Try
        End With

    End Function
#End Region

#Region "Save Account Transaction"
    ''' <summary>
    ''' Tallied is ByRef, so a "0" set here is visible to the caller after the call.
    ''' </summary>
    Private Function SaveAccountTransaction(ByVal lID As Integer, ByRef Tallied As String) As Boolean
        SaveAccountTransaction = False
        Dim DTS As New DataSaver()
        Try
            ' When a bill is adjusted, the caller's Tallied value is passed through unchanged.
            If IsAnyBillAdjusted() = False Then Tallied = "0" 'This mean NO addless just current net balance of bills
            ' Whatever SaveGARRETRA returns becomes the result. If it throws, the result keeps the
            ' False set above.
            SaveAccountTransaction = DTS.SaveGARRETRA(lID, True, _MENUTYPE, Val(TXT_VOUCHER.Text), "", TXT_CHQNO.Text.Trim, Val(TXT_BOOK.Tag), Val(TXT_PARTY.Tag), -1, 0, 0, Val(TXT_CHQ_AMT.Text), _COMPANYID, Date.Parse(TXT_CLG_DATE.Text), 0, 0, TXT_REMARKS.Text.Trim.ToUpper, TXT_REMARKS.Text.Trim.ToUpper, _USERID, _ACYEAR, TXT_SLIPNO.Text.Trim.ToUpper, Tallied, _CONN, True, False, "", NARRATION_FROM.Receipt_Cheque_Detail, "", 0, False)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveAccountTransaction]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DTS = Nothing
        End Try
    End Function
#End Region

#Region "Save Transactions of AdddLess"
    ''' <summary>
    ''' Posts one entry per distinct add/less id (alid) among rows whose alid and alacid are
    ''' positive and whose JournalVoucher is "YES". Rows with the same alid on different bills
    ''' collapse into one posting built from GetAddLessSummary.
    ''' </summary>
    Private Function SaveAccountAddLessSummaryJV(ByVal lID As Integer) As Boolean

        SaveAccountAddLessSummaryJV = False
        Dim iSerialNo As Integer = 0
        Dim AddlessAccountList As New ArrayList
        Dim htid As Integer = 0
        Dim OnAmount As Double = 0
        Dim SDorRate As Double = 0
        Dim bid As Integer = 0
        Dim talliedflag As String = ""
        Dim DTS As New DataSaver()
        Dim IsOff As Boolean = False

        Try
            'Collect All Addless Account
            For I = 0 To _FLX_HIDDEN.Rows.Count - 1
                If Val(_FLX_HIDDEN.GetDataDisplay(I, _fcPay.alid)) <= 0 Then Continue For
                If _FLX_HIDDEN.GetDataDisplay(I, _fcPay.JournalVoucher).Trim.ToUpper <> "YES" Then Continue For
                If Val(_FLX_HIDDEN.GetDataDisplay(I, _fcPay.alacid)) <= 0 Then Continue For
                htid = Val(_FLX_HIDDEN.GetDataDisplay(I, _fcPay.alid))
                ' ArrayList.Contains compares boxed Integers by value, so each alid is added once,
                ' in first-seen order.
                If AddlessAccountList.Contains(htid) = False Then
                    AddlessAccountList.Add(htid)
                End If
            Next
            If AddlessAccountList.Count > 0 Then
                For I = 0 To AddlessAccountList.Count - 1
                    ' These values are reset on every pass so that nothing from the previous
                    ' account carries over to the next call.
                    OnAmount = 0
                    SDorRate = 0
                    bid = 0
                    talliedflag = ""
                    OnAmount = GetAddLessSummary(AddlessAccountList(I), SDorRate, bid, talliedflag)
                    ' This is the same additive list used elsewhere: those behaviours give IsOff
                    ' False and all others give True. The flag goes in the position where
                    ' SaveAccountTransaction passes True.
                    Select Case talliedflag.Trim.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                            IsOff = False
                        Case Else
                            IsOff = True
                    End Select
                    SaveAccountAddLessSummaryJV = DTS.SaveGARRETRA(lID, IsOff, _MENUTYPE, Val(TXT_VOUCHER.Text), "", TXT_CHQNO.Text.Trim, bid, Val(TXT_PARTY.Tag), Val(AddlessAccountList(I)), 0, SDorRate, OnAmount, _COMPANYID, Date.Parse(TXT_CLG_DATE.Text), 0, 0, TXT_REMARKS.Text.Trim.ToUpper, TXT_REMARKS.Text.Trim.ToUpper, _USERID, _ACYEAR, TXT_SLIPNO.Text.Trim.ToUpper, "1", _CONN, False, True, "", NARRATION_FROM.Receipt_Cheque_Detail, "", 0, False)
                    ' The loop stops at the first failed posting and returns False; postings
                    ' already made for earlier accounts remain.
                    If SaveAccountAddLessSummaryJV = False Then Exit Function
                Next
            End If

            ' With no qualifying rows, the list is empty and the function returns True without
            ' posting anything.
            SaveAccountAddLessSummaryJV = True
        Catch ex As Exception
            SaveAccountAddLessSummaryJV = False
            XtraMessageBox.Show("[SaveAccountAddLessSummaryJV]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            AddlessAccountList = Nothing
            DTS = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Only visible rows of type "BILL" with a nonzero billid and a positive currentpay are
    ''' considered. For each one, its hidden rows with a positive alid, JournalVoucher exactly "NO"
    ''' and a behaviour other than "RGB" are saved. Rows marked "YES" go to
    ''' SaveAccountAddLessSummaryJV instead, so a row with a blank JournalVoucher is handled by
    ''' neither method.
    ''' </summary>
    Private Function SaveAddLessInBills(ByVal lID As Integer) As Boolean
        SaveAddLessInBills = False
        Dim bid As Integer = 0
        Try
            With FLX_BILLS
                For I = 0 To .Rows.Count - 1
                    If .GetDataDisplay(I, _fcBills.types).Trim.ToUpper <> "BILL" Then GoTo NEXTROW
                    bid = CInt(Val(.GetDataDisplay(I, _fcBills.billid)))
                    ' VB's And evaluates both operands here; either being false skips the bill.
                    If bid <> 0 And Val(.GetDataDisplay(I, _fcBills.currentpay)) > 0 Then
                        For J = 0 To _FLX_HIDDEN.Rows.Count - 1
                            If Val(_FLX_HIDDEN.GetDataDisplay(J, _fcPay.billid)) <> bid Then GoTo NEXTROW_LOOP2
                            If Val(_FLX_HIDDEN.GetDataDisplay(J, _fcPay.alid)) <= 0 Then GoTo NEXTROW_LOOP2
                            If _FLX_HIDDEN.GetDataDisplay(J, _fcPay.JournalVoucher).Trim.ToUpper <> "NO" Then GoTo NEXTROW_LOOP2
                            If _FLX_HIDDEN.GetDataDisplay(J, _fcPay.albehavior).Trim.ToUpper = "RGB" Then GoTo NEXTROW_LOOP2
                            ' The first failing row ends the whole save with False, and both loops
                            ' are abandoned.
                            If SaveAddLessInBill(bid, J, lID) = False Then
                                Exit Function
                            End If
NEXTROW_LOOP2:
                        Next
                    End If
NEXTROW:
                Next
            End With
            SaveAddLessInBills = True
        Catch ex As Exception
            SaveAddLessInBills = False
            XtraMessageBox.Show("[SaveAddLessInBills]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Copies one hidden-grid row (fRow) into a bill add/less record linked to the payment id.
    ''' </summary>
    Private Function SaveAddLessInBill(ByVal billid As Integer, ByVal fRow As Integer, ByVal paymentid As Integer) As Boolean
        SaveAddLessInBill = False
        Dim Types As String = _FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.types)
        Dim rate As Double = Val(_FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.rate))
        Dim onamount As Double = Val(_FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.onamt))
        Dim currentpay As Double = Val(_FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.Amount))
        Dim remarks As String = _FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.Remark)
        ' This grid Balance is overwritten below, so the stored balance column never reaches the
        ' save.
        Dim Balance As Double = Val(_FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.Balance))
        Dim htid As Integer = Val(_FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.alid))
        Dim htacid As Integer = Val(_FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.alacid))
        Dim formula As String = _FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.alformula)
        Dim behavior As String = _FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.albehavior)
        Dim maincd As String = "1"
        Dim method As String = "ON AMOUNT"
        Dim out_kind As String = _FLX_HIDDEN.GetDataDisplay(fRow, _fcPay.alout_kind)
        Dim BillType As String = "BILL"
        Dim SelArrow As String = "-1"

        Dim clsData As New DataSaver()
        Dim CurrentNetBalance As Double = 0
        Dim CurrentNetAmount As Double = 0
        Try
            ' The balance is rebuilt from the bill's current net amount rather than taken from the
            ' grid.
            CurrentNetAmount = GetBillCurrentNetAmount(billid, CurrentNetBalance)  'computation purpose only

            ' The behaviour is compared without trimming, so a value with a trailing space falls
            ' to the subtracting branch. For example, a net amount of 1000 with currentpay 50
            ' gives 1050 for "VAT" and 950 for any value not listed.
            Select Case behavior.ToUpper
                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                    Balance = CurrentNetAmount + currentpay
                Case Else
                    Balance = CurrentNetAmount - currentpay
            End Select

            ' maincd "1", method "ON AMOUNT", BillType "BILL", SelArrow "-1" and "0" are fixed for
            ' every row saved from a receipt. The saver's Boolean is returned as-is.
            SaveAddLessInBill = clsData.SaveBillAddLessTransactions(billid, Types, SelArrow, rate, onamount, currentpay, remarks, Balance, htid, htacid, formula, behavior, maincd, method, out_kind, _COMPANYID, BillType, paymentid, "0", _CONN)
        Catch ex As Exception
            SaveAddLessInBill = False
            XtraMessageBox.Show("[SaveAddLessInBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            clsData = Nothing
        End Try
    End Function
#End Region
End Class
