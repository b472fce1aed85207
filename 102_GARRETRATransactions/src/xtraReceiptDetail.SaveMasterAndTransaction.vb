' Saves a receipt voucher in two stages: SaveMaster writes the header row through the
' Insert_recdtrn stored procedure and returns its transaction id, and SaveTransaction writes the
' detail rows through Insert_recdtrn_trans, keyed by that id. The id held in TXT_VOUCHER.Tag
' decides the mode. A nonzero id means an existing voucher is edited, so its header, detail and
' bill add/less rows are deleted and then inserted again under the same id; zero means a new id is
' taken. Both methods share the form's connection, user, menu type and company fields, show errors
' in a message box and report failure through their return value instead of throwing.
Imports System.Windows.Forms
Imports RaldaDor.Services
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the saved transaction id, or 0 when the user lacks the privilege, the delete batch
    ''' fails or any step throws.
    ''' </summary>
    Private Function SaveMaster() As Long
        SaveMaster = 0
        ' The tag holds the id of the voucher being edited; Val turns a nonnumeric tag into 0,
        ' which selects the new-voucher path.
        Dim FYear_ID As Integer = Val(TXT_VOUCHER.Tag)
        Dim stSql As String = ""
        Dim Book_ID As Integer = 0
        Dim lID As Long, lVoucherNo As Long
        Dim cmd As New MySqlCommand
        Try
            ' Both variables start from the typed voucher number; lID keeps the original so that a
            ' later renumbering can be reported to the user.
            lID = Val(TXT_VOUCHER.Text) : lVoucherNo = Val(TXT_VOUCHER.Text)
            '###CHECK IF THIS IS PARTY ENTRY
            If FLX_BILLS.Rows.Count > 1 Then Book_ID = 1
            ' Editing needs the Edit privilege and a new voucher needs the Add privilege; a
            ' refusal shows a message and returns 0 before anything is written.
            If FYear_ID <> 0 Then
                Using PRIV As New Users.Privileges
                    If PRIV.GetMenuPrivilege(_USERID, _MENUTYPE, Users.Privileges.ModeEnum.Edit, _CONN) = False Then
                        XtraMessageBox.Show("You don't have any permission to change the receipt voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If
                End Using
            Else
                Using PRIV As New Users.Privileges
                    If PRIV.GetMenuPrivilege(_USERID, _MENUTYPE, Users.Privileges.ModeEnum.Add, _CONN) = False Then
                        XtraMessageBox.Show("You don't have any permission to make the receipt voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If
                End Using
            End If
            If FYear_ID <> 0 Then 'EDITING CASE
                ' The existing header, detail and 'BILL' add/less rows for this id are removed so
                ' the inserts below recreate them. All three deletes go in one batch, and a False
                ' result returns 0 before any insert runs.
                stSql = "delete from recdtrn where (trnasid=" & FYear_ID & "); commit;"
                stSql = stSql & "delete from recdtrn_trans where (slipid=" & FYear_ID & "); commit;"
                stSql = stSql & "delete from bill_add_less_trans where (recpay_id=" & FYear_ID & ") and (TTYPE='BILL'); commit;"
                If _Services.ExecuteQuery(stSql, True, _CONN) = False Then Exit Function
            Else
                ' For a new voucher the id comes from GetMaxNo on TrnasID. If the typed voucher
                ' number already exists for this menu type and company, it is replaced by GetMaxNo
                ' over voucherno within that same scope.
                FYear_ID = _Services.GetMaxNo("recdtrn", "TrnasID", "", _CONN)
                If _Services.EntryExist("recdtrn", "VoucherNo=" & lVoucherNo & " and mnuType=" & _MENUTYPE & " and CompanyID=" & _COMPANYID, _CONN, False) > 0 Then lVoucherNo = _Services.GetMaxNo("recdtrn", "voucherno", "mnutype=" & _MENUTYPE & " and companyid=" & _COMPANYID, _CONN)
            End If
            ' Puts the possibly renumbered voucher back on the form so the user sees the number
            ' actually stored.
            TXT_VOUCHER.Text = lVoucherNo
            With cmd
                .Connection = _CONN
                ' The command reuses the connection's timeout value, in seconds.
                .CommandTimeout = _CONN.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_recdtrn"
                With .Parameters
                    .AddWithValue("pTrnasID", FYear_ID)
                    .AddWithValue("pVoucherNo", lVoucherNo)
                    .AddWithValue("pmnuType", _MENUTYPE)
                    .AddWithValue("pmnuAcTransID", Val(TXT_BOOK.Tag))
                    .AddWithValue("pAcTransID", Val(TXT_PARTY.Tag))
                    .AddWithValue("pGCODE", _Services.GetAccountPartyGroupID(Val(Val(TXT_PARTY.Tag)), _CONN))
                    .AddWithValue("pCompanyID", _COMPANYID)
                    .AddWithValue("pSlipNo", TXT_SLIPNO.Text.Trim.ToUpper)
                    ' Dates are parsed from the text boxes with the current culture and sent as
                    ' yyyy/MM/dd strings. Text that cannot be parsed throws, which lands in the
                    ' Catch and makes the function return 0; the same holds for the cheque and
                    ' clearing dates below.
                    .AddWithValue("pTransDate", Date.Parse(CType(TXT_VH_DATE.Text, String)).ToString("yyyy/MM/dd"))
                    .AddWithValue("pPartEntry", Book_ID)
                    .AddWithValue("pUserID", _USERID)
                    .AddWithValue("pCreatedOn", Now.Date.ToString("yyyy/MM/dd"))
                    .AddWithValue("pAmount", Val(TXT_CHQ_AMT.Text))
                    .AddWithValue("pRemarks", TXT_REMARKS.Text.Trim.ToUpper)
                    .AddWithValue("pslip", _SLIPNO)
                    .AddWithValue("pBANK", CMB_BANK.Text.Trim.ToUpper)
                    .AddWithValue("pBNO", TXT_BILLNO.Text)
                    .AddWithValue("pCHQ_NO", TXT_CHQNO.Text)
                    .AddWithValue("pCHQ_DT", Date.Parse(CType(TXT_CHQ_DT.Text, String)).ToString("yyyy/MM/dd"))
                    .AddWithValue("pCLG_DT", Date.Parse(CType(TXT_CLG_DATE.Text, String)).ToString("yyyy/MM/dd"))
                    .AddWithValue("pROW_ID", 0)
                    .AddWithValue("pACALIAS", CMB_ALIAS.Text.Trim.ToUpper)
                    .AddWithValue("pAUTO_POST", Val(TXT_CHQ_BALANCE.Tag))
                    ' The Boolean flag is sent as the string "1" or "0".
                    .AddWithValue("pCHQ_RET", IIf(_CHQ_RETURNED = True, "1", "0"))
                    .AddWithValue("pCHQRET_VHID", _CHQ_RET_CHID)
                End With
                .ExecuteNonQuery()
            End With

            ' For example, if 120 was typed but 120 is already used, lVoucherNo takes GetMaxNo's
            ' value, the two numbers differ and the user is told the new number.
            If lID <> lVoucherNo Then
                XtraMessageBox.Show("Voucher number has been changed to [" & lVoucherNo.ToString & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' SaveTransaction stores its lID as pSlipID, the same key the edit path clears from
            ' recdtrn_trans.
            SaveMaster = FYear_ID
        Catch ex As Exception
            SaveMaster = 0
            XtraMessageBox.Show("[SaveMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The command is disposed on success, on failure and on the early permission exits.
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the detail rows for voucher lID and returns True only when every insert succeeds.
    ''' Tallied is an output: it is "1" by default, otherwise it takes the paid checkbox of the last
    ''' saved bill row.
    ''' </summary>
    Private Function SaveTransaction(ByVal lID As Integer, ByRef Tallied As String) As Boolean
        SaveTransaction = False
        Dim cmd As New MySqlCommand
        Dim Book As Integer = 0
        Dim iSrNo As Integer = 0
        Dim i As Integer, j As Integer
        Try
            Tallied = "1"
            ' The mode is picked from the hidden grid's row count, while the bill rows themselves
            ' are read from FLX_BILLS.
            If _FLX_HIDDEN.Rows.Count > 1 Then Book = 1
            With cmd
                .Connection = _CONN
                .CommandTimeout = _CONN.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_recdtrn_trans"
                If Book = 0 Then
                    ' Single detail row: the id is lID zero-padded to 12 digits plus serial 001,
                    ' so lID 57 gives 000000000057.001. The cheque amount goes to CrAmount and
                    ' DrAmount is 0.
                    .Parameters.AddWithValue("pTrnasID", Format(lID, Space(12).Replace(" ", "0")) & "." & Format(1, Space(3).Replace(" ", "0")))
                    .Parameters.AddWithValue("pSlipID", lID)
                    .Parameters.AddWithValue("pSrNo", 1)
                    .Parameters.AddWithValue("pBillID", 0)
                    .Parameters.AddWithValue("pBillOrChqDate", Date.Parse(CType(TXT_CLG_DATE.Text, String)).ToString("yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBillOrCheqNo", TXT_CHQNO.Text)
                    .Parameters.AddWithValue("pTypeItem", "DR")
                    .Parameters.AddWithValue("pTypeID", 0)
                    .Parameters.AddWithValue("pRemarks", TXT_REMARKS.Text.Trim.ToUpper)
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
                    .Parameters.AddWithValue("pCrAmount", Val(TXT_CHQ_AMT.Text))
                    .Parameters.AddWithValue("pOldSlipNo", 0)
                    .Parameters.AddWithValue("pBroker", "")
                    .Parameters.AddWithValue("pBillNo", "")
                    .Parameters.AddWithValue("pTDSAmount", 0)
                    .Parameters.AddWithValue("pTotalPcs", 0)
                    .Parameters.AddWithValue("pTotalQty", 0)
                    .Parameters.AddWithValue("pTotalDays", 0)
                    .Parameters.AddWithValue("pDharaDays", 0)
                    .Parameters.AddWithValue("pIntDisAmount", 0)
                    .Parameters.AddWithValue("pbankname", CMB_BANK.Text.Trim.ToUpper)
                    .Parameters.AddWithValue("pcomision", 0)
                    .Parameters.AddWithValue("pSLIP", TXT_SLIPNO.Text)
                    .Parameters.AddWithValue("pbcd", 0)
                    .Parameters.AddWithValue("pbremark", "")
                    .Parameters.AddWithValue("pdcnote", 0)
                    .ExecuteNonQuery()
                    ' AddWithValue appends, so the parameters are cleared after each execution;
                    ' without this the next insert would carry duplicate names.
                    .Parameters.Clear()
                Else
                    With FLX_BILLS
                        ' The loop starts at row 0. A row is saved only when its bill id is
                        ' nonzero and its current payment is positive, so any row without a
                        ' numeric bill id is skipped.
                        For i = 0 To .Rows.Count - 1
                            '##ALIAS trans
                            If Val(.GetDataDisplay(i, _fcBills.billid)) <> 0 And Val(.GetDataDisplay(i, _fcBills.currentpay)) > 0 Then

                                ' iSrNo counts only saved rows, so serials stay consecutive; if
                                ' only rows 1 and 3 qualify they get serials 1 and 2. j keeps the
                                ' bill id for the add/less lookup.
                                iSrNo += 1 : j = Val(.GetDataDisplay(i, _fcBills.billid))
                                ' This is overwritten for each saved row, so the value returned to
                                ' the caller reflects the last bill written.
                                Tallied = IIf(.GetCellCheck(i, _fcBills.paid) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0")
                                ' For example, lID 57 and the third saved row give
                                ' 000000000057.003. The "000" format pads but does not cut digits,
                                ' so serial 1000 prints all four.
                                cmd.Parameters.AddWithValue("pTrnasID", Format(lID, Space(12).Replace(" ", "0")) & "." & Format(iSrNo, Space(3).Replace(" ", "0")))
                                cmd.Parameters.AddWithValue("pSlipID", lID)
                                cmd.Parameters.AddWithValue("pSrNo", iSrNo)
                                cmd.Parameters.AddWithValue("pBillID", Val(.GetDataDisplay(i, _fcBills.billid)))
                                cmd.Parameters.AddWithValue("pBillOrChqDate", Date.Parse(CType(.GetDataDisplay(i, _fcBills.billdt), String)).ToString("yyyy/MM/dd"))
                                cmd.Parameters.AddWithValue("pBillOrCheqNo", .GetDataDisplay(i, _fcBills.bill))
                                cmd.Parameters.AddWithValue("pTypeItem", .GetDataDisplay(i, _fcBills.types))
                                cmd.Parameters.AddWithValue("pTypeID", Val(.GetDataDisplay(i, _fcBills.typeid)))
                                cmd.Parameters.AddWithValue("pRemarks", .GetDataDisplay(i, _fcBills.Remark).Trim.ToUpper)
                                cmd.Parameters.AddWithValue("pSDorRateAmt", 0)
                                ' pIntPerOrOnAmt carries the value GetRGAmount returns for this
                                ' bill id.
                                cmd.Parameters.AddWithValue("pIntPerOrOnAmt", GetRGAmount(j))
                                ' The chqbal cell is sent both as pBalance and as pcomision below.
                                cmd.Parameters.AddWithValue("pBalance", Val(.GetDataDisplay(i, _fcBills.chqbal)))
                                cmd.Parameters.AddWithValue("pALTransID", 0)
                                cmd.Parameters.AddWithValue("pALExpression", "")
                                cmd.Parameters.AddWithValue("pALAmount", 0)
                                cmd.Parameters.AddWithValue("pALOutPut", 0)
                                ' The paid checkbox is sent as "1" or "0" in pALBehavior, matching
                                ' the Tallied value for this row.
                                cmd.Parameters.AddWithValue("pALBehavior", IIf(.GetCellCheck(i, _fcBills.paid) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                                cmd.Parameters.AddWithValue("pALKind", 0)
                                cmd.Parameters.AddWithValue("pALAccID", Val(TXT_PARTY.Tag))
                                cmd.Parameters.AddWithValue("pDrAmount", Val(.GetDataDisplay(i, _fcBills.amt)))
                                cmd.Parameters.AddWithValue("pCrAmount", Val(.GetDataDisplay(i, _fcBills.currentpay)))
                                cmd.Parameters.AddWithValue("pOldSlipNo", 0)
                                cmd.Parameters.AddWithValue("pBroker", "")
                                cmd.Parameters.AddWithValue("pBillNo", .GetDataDisplay(i, _fcBills.bill))
                                cmd.Parameters.AddWithValue("pTDSAmount", Val(.GetDataDisplay(i, _fcBills.Tds)))
                                cmd.Parameters.AddWithValue("pTotalPcs", Val(.GetDataDisplay(i, _fcBills.Pieces)))
                                cmd.Parameters.AddWithValue("pTotalQty", Val(.GetDataDisplay(i, _fcBills.qty)))
                                cmd.Parameters.AddWithValue("pTotalDays", Val(.GetDataDisplay(i, _fcBills.days)))
                                cmd.Parameters.AddWithValue("pDharaDays", 0)
                                cmd.Parameters.AddWithValue("pIntDisAmount", Val(.GetDataDisplay(i, _fcBills.totlal)))
                                cmd.Parameters.AddWithValue("pbankname", CMB_BANK.Text.Trim.ToUpper)
                                cmd.Parameters.AddWithValue("pcomision", Val(.GetDataDisplay(i, _fcBills.chqbal)))
                                cmd.Parameters.AddWithValue("pSLIP", TXT_SLIPNO.Text.Trim)
                                cmd.Parameters.AddWithValue("pbcd", 0)
                                cmd.Parameters.AddWithValue("pbremark", .GetDataDisplay(i, _fcBills.Remark).Trim.ToUpper)
                                cmd.Parameters.AddWithValue("pdcnote", 0)
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                ' The add/less lines for this bill are saved with the same voucher
                                ' id and serial. If that fails, the function returns False at once
                                ' and later bill rows are not written.
                                If SaveBillAddLess(lID, j, iSrNo) = False Then Exit Function
                            End If
                        Next i
                    End With
                End If
            End With
            SaveTransaction = True
        Catch ex As Exception
            ' Any exception, such as an unparsable bill date in the grid, shows the method name
            ' with the message and returns False.
            SaveTransaction = False
            XtraMessageBox.Show("[SaveTransaction]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmd.Dispose()
        End Try
    End Function
End Class
