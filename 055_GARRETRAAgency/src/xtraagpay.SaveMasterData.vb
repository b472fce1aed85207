' Saves one agency payment voucher header through the Insert_recdtrn_ag stored procedure, reading
' almost every value from the form's controls and their Tag values. A new entry (transaction id 0)
' gets its voucher number checked for a clash and a transaction id from _SERVICES.GetMaxNo before
' the insert. An existing entry has its recdtrn_ag and recdtrn_trans_ag rows deleted inside a
' transaction, then is reinserted under the same id. Both bill helpers scan the flx_entry grid,
' and GetSelectedBills supplies the text sent as pselectedbillno.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic
Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Varibale Defination "
#End Region

    ''' <summary>
    ''' Returns the transaction id that was saved, or 0 on any failure; pVoucher is ByRef, so a
    ''' replaced voucher number reaches the caller.
    ''' </summary>
    Private Function SaveMasterData(ByRef pVoucher As Integer, ByVal pTransid As Integer) As Integer
        ' This call is outside the Try, so an exception here goes to the caller instead of the
        ' message box.
        Dim pRGADV = GetAveragePaymentDays()
        Dim trans As MySqlTransaction = Nothing
        Try
            If pTransid = 0 Then
                ' The tag is later sent as pBRKCHLNID, so resetting it keeps a new voucher from
                ' carrying over an earlier value.
                TXT_BROK.Tag = 0

                ' A non-zero result means the number is already used for this menu type and
                ' company, so it is replaced by GetMaxNo's result for that same scope.
                If _SERVICES.EntryExist("recdtrn_ag", "voucherno=" & pVoucher & " and mnutype=" & MENU_TYPE & " and companyid=" & COMPANY_ID, _CONN, False) <> 0 Then
                    pVoucher = CInt(_SERVICES.GetMaxNo("recdtrn_ag", "voucherno", "voucherno>0 and mnutype=" & MENU_TYPE & " and companyid=" & COMPANY_ID, Nothing))
                End If
                ' No filter is passed here, so the id comes from the whole table rather than from
                ' this company or menu type.
                pTransid = CInt(_SERVICES.GetMaxNo("recdtrn_ag", "trnasid", "", Nothing))
                GenerateSlip()
            Else
                ' Only the edit path opens a transaction, so the delete and reinsert commit or
                ' roll back together; if the insert fails, the old rows come back.
                trans = _CONN.BeginTransaction()
                Using delCmd As New MySqlCommand("delete from recdtrn_ag where (trnasid=" & pTransid & "); delete from recdtrn_trans_ag where (slipid=" & pTransid & ");", _CONN, trans)
                    delCmd.ExecuteNonQuery()
                End Using
            End If
            ' Both are set before the insert runs, so they keep these values even when the insert
            ' fails.
            TXT_DATE.Tag = pTransid
            VoucherNumberEdit.Text = CStr(pVoucher)
            Using cmd As New MySqlCommand("Insert_recdtrn_ag", _CONN)
                cmd.Transaction = trans
                cmd.CommandTimeout = _CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", pTransid)
                cmd.Parameters.AddWithValue("pVoucherNo", pVoucher)
                cmd.Parameters.AddWithValue("pmnuType", MENU_TYPE)
                cmd.Parameters.AddWithValue("pmnuAcTransID", Val(TXT_CUSTOMER.Tag))
                cmd.Parameters.AddWithValue("pAcTransID", Val(TXT_SUPPLIER.Tag))
                cmd.Parameters.AddWithValue("pGCODE", _SERVICES.GetAccountPartyGroupID(CInt(Val(TXT_SUPPLIER.Tag)), _CONN))
                cmd.Parameters.AddWithValue("pCompanyID", COMPANY_ID)
                cmd.Parameters.AddWithValue("pSlipNo", txt_slip.Text)
                ' DateTime.Parse uses the current culture, and a date it cannot read throws, so
                ' the save ends in the Catch and returns 0. Dates are sent as yyyy/MM/dd strings.
                cmd.Parameters.AddWithValue("pTransDate", Format(DateTime.Parse(TXT_DATE.Text), "yyyy/MM/dd"))
                ' Yes/no flags go to the procedure as the strings "1" and "0".
                cmd.Parameters.AddWithValue("pPartEntry", IIf(IsCommissionPaidOnDDR(), "1", "0"))
                cmd.Parameters.AddWithValue("pUserID", USER_ID)
                cmd.Parameters.AddWithValue("pCreatedOn", DateTime.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pAmount", GetTotalPayment(True))
                cmd.Parameters.AddWithValue("pRemarks", TXT_REMARKS_MEMO.Text.Trim)
                '2017-05-30 T.07.3   '' PARAMETERS ADDED
                cmd.Parameters.AddWithValue("pslip", _slipNo)
                cmd.Parameters.AddWithValue("pselectedbillno", GetSelectedBills())
                cmd.Parameters.AddWithValue("pBrokPer", Val(TXT_BROK_PERC.Text))
                cmd.Parameters.AddWithValue("pBrokAmt", Val(TXT_BROK_ON_AMT.Text))
                cmd.Parameters.AddWithValue("pbrok", Val(TXT_BROK.Text))
                cmd.Parameters.AddWithValue("pRecived", Val(TXT_BROK_RECD_AMT.Text))
                cmd.Parameters.AddWithValue("pDeducted", Val(TXT_BROK_DEDUCT.Text))
                cmd.Parameters.AddWithValue("pBrkDate", DateTime.Parse(TXT_BROK_RECD_DT.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pDiscAmt", Val(TXT_BROK_DISC.Text))
                cmd.Parameters.AddWithValue("pBalance", Val(TXT_BROK_BAL.Text))
                cmd.Parameters.AddWithValue("pFullPaid", IIf(CHK_BROK_FULLPAID.Checked, "1", "0"))

                ' Apostrophes are stripped from the DD number before it is stored.
                cmd.Parameters.AddWithValue("pDDNO", TXT_DD_NO.Text.Replace("'", ""))
                cmd.Parameters.AddWithValue("pDDAMT", Val(TXT_DD_AMT.Text))
                cmd.Parameters.AddWithValue("pDDADJAMT", Val(TXT_DD_ADJ_AMT.Text))
                cmd.Parameters.AddWithValue("pDDBALAMT", Val(TXT_DD_BAL.Text))
                cmd.Parameters.AddWithValue("pDDDATE", DateTime.Parse(TXT_DD_DATE.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pbrokcomp", Val(CMB_BROK_COMPANY.Tag))
                cmd.Parameters.AddWithValue("pBRKCHLNID", Val(TXT_BROK.Tag))
                'OCT -2016
                cmd.Parameters.AddWithValue("pCOMM_FRM_CUST", IIf(CHK_COMM_CUST.Checked, "1", "0"))
                cmd.Parameters.AddWithValue("ppaytime", Now.TimeOfDay)

                'ADD NEW SELECTION LIST 16.2.17
                cmd.Parameters.AddWithValue("pRGDISP_ID", _RGDISP_ID)
                cmd.Parameters.AddWithValue("pPERSON", _PERSON)
                cmd.Parameters.AddWithValue("pGSTAMT", Val(TXT_GST.Text))
                cmd.Parameters.AddWithValue("pCOMM_MODE", CMB_COM_MODE.Text)
                cmd.Parameters.AddWithValue("pgst_perc", Val(TXT_GST_PERC.Text))

                'Mar-2023
                cmd.Parameters.AddWithValue("prgadv_voucher", IIf(AdvanceToggle.IsOn, 1, 0))
                cmd.Parameters.AddWithValue("pavgdays", pRGADV)
                cmd.ExecuteNonQuery()
                ' trans is Nothing on the new-entry path, where the insert stands alone.
                If trans IsNot Nothing Then trans.Commit()

            End Using

        Catch ex As Exception
            ' Zero tells the caller the save failed; errors from Rollback are swallowed so the
            ' message below is still shown.
            pTransid = 0
            If trans IsNot Nothing Then
                Try
                    trans.Rollback()
                Catch
                End Try
            End If
            XtraMessageBox.Show("[SaveMasterData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return pTransid
    End Function



    'FOR PERFORMANCE REVIEW AS NEW REQEUST 16.2.17
    Private Function GetSelectedBillIDs() As String
        ' Skips row 0 and keeps only rows whose typeid is 0 and whose billid is non-zero. For
        ' example, billids 12, 0 and 15 give "12,15".
        Dim ids As String = ""
        Try
            With flx_entry
                For i = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.billid)) <> 0 Then
                            ids = ids & Val(.GetDataDisplay(i, fcolent.billid)).ToString & ","
                        End If
                    End If
                Next

                ' Trims the trailing comma; with no matching rows the result stays empty.
                If ids.Contains(",") Then
                    ids = Mid(ids, 1, ids.Length - 1)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedBillIDs]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return ids
    End Function


    'FOR  NEW REQEUST 7.3 2017-05-30
    Private Function GetSelectedBills() As String
        ' Keeps rows whose typeid is 0 and whose amount is positive, and collects their bchq
        ' display text. For example, A1 and B2 give "Bills A1,B2".
        Dim ids As String = ""
        Try

            With flx_entry
                For i = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.amt)) > 0 Then
                            ids = ids & .GetDataDisplay(i, fcolent.bchq) & ","
                        End If
                    End If
                Next

                ' The "Bills " prefix is added only when at least one row matched, so no matching
                ' rows means an empty string.
                If ids.Contains(",") Then
                    ids = "Bills " & Mid(ids, 1, ids.Length - 1)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedBills]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return ids
    End Function


End Class
