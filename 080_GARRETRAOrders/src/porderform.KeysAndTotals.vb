' Drives an order entry form: keyboard moves between the two grids and the header boxes, the first
' letter typed in an account box opens a lister, grid columns are totalled, header fields are
' checked, and the bill header is written through MySQL stored procedures. A lister pick stores
' the account's TrnasID in the box's Tag; the save routines later read these Tags rather than the
' visible text. SaveInBillMaster inserts a new header and returns its ID, or 0 on failure.
' UpdateBillMaster rewrites an existing header. Both read the grid totals from GetNETAMOUNT,
' GetTotalPCS and GetTotalQTY, and shared form state such as CONN, COMPANY_ID, NET_AMOUNT and
' USER_ID.
Imports MySql.Data.MySqlClient
Partial Public Class porderform
    Inherits System.Windows.Forms.Form

#Region " Form Events "
    ''' <summary>
    ''' One handler serves the item grid and the add/less grid. Insert appends a row, Shift+Delete
    ''' removes the selected rows, and Shift+Insert in the add/less grid inserts at the current row.
    ''' Escape moves focus from the item grid to the add/less grid, and from there to a header box.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown, flx_AddLess.KeyDown
        ' KeyCode ignores modifiers, so Shift+Insert in the add/less grid is excluded here and
        ' left to the Shift+Insert branch below; the item grid still appends on it.
        If e.KeyCode = Keys.Insert And Not (e.Shift And sender Is flx_AddLess) Then InsertNewRowAtLast(sender)
        ' A plain Delete is not handled here; only Shift+Delete removes rows, passing 0 straight
        ' to RemoveSelectedRows.
        If e.Shift And e.KeyCode = Keys.Delete Then RemoveSelectedRows(sender, 0)
        If e.KeyCode = Keys.Escape Then
            ' The grids are told apart by their Name, compared in upper case, so the letter case
            ' of the Name property does not matter.
            If CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_Entry".ToUpper Then
                flx_AddLess.Focus()
            ElseIf CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_AddLess".ToUpper Then
                ' Leaving the add/less grid goes to the broker box when gp_trans is visible, and
                ' to the delivery box otherwise.
                If gp_trans.Visible Then
                    txt_broker.Focus()
                Else
                    txt_delivto.Focus()
                End If
            End If
        End If
        ' Only the add/less grid acts on Shift+Insert here, inserting at the current row. The item
        ' grid already appended a row in the first test.
        If e.Shift And e.KeyCode = Keys.Insert Then
            If CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_AddLess".ToUpper Then
                InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
            End If
        End If
    End Sub

    Private Sub txt_MainAc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_MainAc.KeyPress, txt_Account.KeyPress, _
                                         txt_VucherNo.KeyPress, txtmsk_Date.KeyPress, txt_bill.KeyPress, _
                                         txtmsk_chDate.KeyPress, txt_challan.KeyPress
        ' Character code 13 is Enter. Sending a Tab moves focus to the next control in tab order,
        ' so all seven boxes can be filled using Enter alone.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_MainAc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_MainAc.TextChanged
        ' While LOADING is set, no lookup runs and the Tag is left as it is.
        If LOADING Then Exit Sub

        Dim tab As New DataTable

        Try
            ' The Tag carries the chosen account's TrnasID, which the save routines read with Val.
            ' Emptying the box resets it to 0.
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                tab = (New accountLister.listerfrm).LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.PCKLister, txt_MainAc.Text, "0", _
                                                                           COMPANY_ID, CONN, 0, Val(txt_Account.Tag))
                If tab.Rows.Count > 0 Then
                    txt_MainAc.Tag = tab.Rows(0)("TrnasID")
                    txt_MainAc.Text = tab.Rows(0)("Account")
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            ' Failures go to the shared Exceptions reporter under "FireLister", and the Finally
            ' disposes the table either way.
            Exceptions(ex.Message, "FireLister")
        Finally
            tab.Dispose()
        End Try
    End Sub

    Private Sub txt_Account_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Account.TextChanged
        If LOADING Then Exit Sub

        Dim tab As New DataTable

        Try
            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0
            ElseIf txt_Account.Text.Length = 1 Then
                tab = (New accountLister.listerfrm).LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.PartiesLister, _
                                                                           txt_Account.Text, "0", COMPANY_ID, CONN, 0, Val(txt_MainAc.Tag))
                If tab.Rows.Count > 0 Then
                    txt_Account.Tag = tab.Rows(0)("TrnasID")
                    txt_Account.Text = tab.Rows(0)("Account")
                    ' The party's TDS percentage and packing rate are copied into the form fields
                    ' PARTY_TDS_PERC and _PACKING_PERC.
                    PARTY_TDS_PERC = Val(tab.Rows(0)("TDSPER"))
                    _PACKING_PERC = Val(tab.Rows(0)("PCK_RATE"))

                    ' The delivery party takes both the name and the ID of the chosen party, but
                    ' only while the delivery box is still blank.
                    If txt_delivto.Text.Trim.Length = 0 Then
                        txt_delivto.Text = txt_Account.Text
                        txt_delivto.Tag = txt_Account.Tag
                    End If
                    txt_VucherNo.Focus()
                Else
                    txt_Account.Tag = 0
                    If txt_delivto.Text.Trim.Length = 0 Then
                        txt_delivto.Text = ""
                        txt_delivto.Tag = 0
                    End If
                    ' With no party chosen, PARTY_TDS_PERC drops to 0.
                    PARTY_TDS_PERC = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            tab.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an integer from the digits of the order number and skips every other character; for
    ''' example, "PO-12A3" collects "0123" and returns 123. The accumulator starts as "0", so a box
    ''' with no digits returns 0. Integer.Parse sits after the Try, so a digit string beyond the
    ''' Integer range throws to the caller. Both save routines call this inside their own Try, which
    ''' rolls back on that exception.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim BILLNO As String = "0"
        Dim s As Object
        Try
            For I As Integer = 1 To txt_bill.Text.Trim.Length
                s = Mid(txt_bill.Text.Trim, I, 1)
                ' += on two Strings concatenates, so digits are kept in their original order
                ' instead of being summed.
                If IsNumeric(s) Then BILLNO += CStr(s)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            s = Nothing
        End Try
        Return Integer.Parse(BILLNO)
    End Function

    ''' <summary>
    ''' Calls each header field's Validating handler directly, passing Nothing for both arguments,
    ''' then reads ErrProvdr for the same five controls in a fixed order. Only the first field that
    ''' has an error is reported and focused, and True is returned only when all five are clear.
    ''' </summary>
    Private Function ValidateChallan() As Boolean
        ValidateChallan = False
        Try
            txt_MainAc_Validating(Nothing, Nothing)
            txt_Account_Validating(Nothing, Nothing)
            txt_VucherNo_Validating(Nothing, Nothing)
            txt_Bill_Validating(Nothing, Nothing)
            txtmsk_Date_Validating(Nothing, Nothing)

            If ErrProvdr.GetError(txt_MainAc) <> "" Then
                MessageBox.Show("Menu Account not valid.", My.Application.Info.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_MainAc.Focus()
            ElseIf ErrProvdr.GetError(txt_Account) <> "" Then
                MessageBox.Show("Purchase Vendor Account not valid.", My.Application.Info.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_Account.Focus()
            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                MessageBox.Show("Voucher number not valid.", My.Application.Info.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_VucherNo.Focus()
            ElseIf ErrProvdr.GetError(txt_bill) <> "" Then
                MessageBox.Show("Order number not valid.", My.Application.Info.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_bill.Focus()
            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                MessageBox.Show("Transaction date not valid.", My.Application.Info.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtmsk_Date.Focus()
            Else
                ValidateChallan = True
            End If
        Catch ex As Exception
            ' An exception raised by any of the handlers counts as a failed check.
            ValidateChallan = False
            Exceptions(ex.Message, "ValidateChallan")
        End Try
    End Function

    ''' <summary>
    ''' Sums the amount column over grid rows 1 and up, skipping rows whose item code is blank or 0.
    ''' For example, item codes 5, blank and 7 with amounts 100, 50 and 25.5 give 125.5. Any
    ''' exception returns 0.
    ''' </summary>
    Private Function GetNETAMOUNT() As Double
        GetNETAMOUNT = 0
        Try
            With flx_Entry
                ' A negative result from FindColumn leaves the total at 0 without reading any
                ' cell.
                If FindColumn("AMOUNT") >= 0 Then
                    For RowNo As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(RowNo, "itemcode")) > 0 Then
                            GetNETAMOUNT += Val(.GetDataDisplay(RowNo, "amount"))
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            GetNETAMOUNT = 0
            Exceptions(ex.Message, "GetNETAMOUNT")
        End Try
    End Function

    ''' <summary>
    ''' Uses the same row filter as GetNETAMOUNT, applied to the PCS column. The result is Integer
    ''' while Val returns Double, so each running sum is converted back to Integer with banker's
    ''' rounding. For example, 1.5 + 1.5 gives 2, then 2 + 1.5 = 3.5 gives 4.
    ''' </summary>
    Private Function GetTotalPCS() As Integer
        GetTotalPCS = 0
        Try
            With flx_Entry
                If FindColumn("PCS") >= 0 Then
                    For RowNo As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(RowNo, "itemcode")) > 0 Then
                            GetTotalPCS += Val(.GetDataDisplay(RowNo, "PCS"))
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            GetTotalPCS = 0
            Exceptions(ex.Message, "GetTotalPCS")
        End Try
    End Function

    ''' <summary>
    ''' Uses the same row filter, applied to QTY. The running sum stays Double, so fractional
    ''' quantities are kept.
    ''' </summary>
    Private Function GetTotalQTY() As Double
        GetTotalQTY = 0
        Try
            With flx_Entry
                If FindColumn("QTY") >= 0 Then
                    For RowNo As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(RowNo, "itemcode")) > 0 Then
                            GetTotalQTY += Val(.GetDataDisplay(RowNo, "QTY"))
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            GetTotalQTY = 0
            Exceptions(ex.Message, "GetTotalQTY")
        End Try
    End Function
#End Region

#Region " Save Functions "
    'ID Created while saving. It is used for Bill Details saving
    Private Function SaveInBillMaster() As Integer
        ' Returns the TrnasID taken from Services.GetMaxNo on billmaster, which is also sent as
        ' pTrnasID. Any failure returns 0 instead.
        SaveInBillMaster = 0

        Dim CMD As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim TRN As MySqlTransaction = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            CMD = CONN.CreateCommand
            ' The transaction opens on CONN before the parameters are built, so the group lookup
            ' and the grid totals below run while it is open. A failure at any point before Commit
            ' rolls the insert back.
            TRN = CONN.BeginTransaction
            CMD.CommandTimeout = CONN.ConnectionTimeout
            CMD.CommandType = CommandType.StoredProcedure
            ' Each parameter name added below must match a parameter of the Insert_Bill_Master
            ' procedure.
            CMD.CommandText = "Insert_Bill_Master" 'Name of the Stored procedure 
            CMD.Transaction = TRN
            With CMD
                SaveInBillMaster = Services.GetMaxNo("billmaster", "TrnasID", "", CONN)
                .Parameters.AddWithValue("pTrnasID", SaveInBillMaster)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pCoID", COMPANY_ID)
                .Parameters.AddWithValue("pMenuType", MENU_TYPE)
                .Parameters.AddWithValue("pAcTrnasID", Val(txt_Account.Tag))

                'Finding group of acc. is DAL/DPP
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(txt_Account.Tag), CONN))


                .Parameters.AddWithValue("pmnuAcTransID", Val(txt_MainAc.Tag))
                .Parameters.AddWithValue("pBill", txt_bill.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pChalln", txt_challan.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pBillDate", VALIDATOR.GetValidFormattedDate(txtmsk_Date.Text))
                .Parameters.AddWithValue("pBrokerCode", Val(txt_broker.Tag))
                .Parameters.AddWithValue("pTranportrCode", Val(cmb_transport.Tag))
                .Parameters.AddWithValue("pHasteCode", Val(cmb_haste.Tag))
                .Parameters.AddWithValue("pLRNumber", VALIDATOR.GetStringToSave(txt_lrno.Text.Trim.ToUpper))
                .Parameters.AddWithValue("pLRDate", VALIDATOR.GetValidFormattedDate(txt_msk_lrdate.Text))
                .Parameters.AddWithValue("pCaseNo", VALIDATOR.GetStringToSave(txt_case_no.Text))
                .Parameters.AddWithValue("pNoOfCases", VALIDATOR.GetStringToSave(txt_cases.Text))
                .Parameters.AddWithValue("pWeight", Val(txt_weight.Text))
                .Parameters.AddWithValue("pFreight", Val(txt_freight.Text))
                .Parameters.AddWithValue("pDhara", Val(txt_dhara.Text))
                .Parameters.AddWithValue("pPayDays", Val(txt_pdays.Text))
                .Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text.Trim, 30))
                ' pNetAmount, pActualNetAmount and pact_recamt come from the form fields
                ' NET_AMOUNT and ACTUAL_NET_AMOUNT. pGAmt is the item-grid sum, recomputed by
                ' GetNETAMOUNT at save time.
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                .Parameters.AddWithValue("pOrderNo", 0)
                ' The order, created and updated dates are all today's date as yyyy/MM/dd strings.
                ' Fixed zeros and empty strings fill the columns this form does not capture.
                .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUserID", USER_ID)
                .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pSlipVoucher", 0)
                .Parameters.AddWithValue("pUpd", "0")
                .Parameters.AddWithValue("pRecPayAmount", 0)
                .Parameters.AddWithValue("pchecker", "")
                .Parameters.AddWithValue("pEPTID", EPT_ID)
                .Parameters.AddWithValue("pGAmt", GetNETAMOUNT)
                .Parameters.AddWithValue("pDelivery", Val(txt_delivto.Tag))
                .Parameters.AddWithValue("pDestination", VALIDATOR.GetStringToSave(txt_desti.Text.Trim))
                ' DateTime.Parse reads the masked text in the current culture and throws on an
                ' incomplete date. The Catch handles that by rolling back and returning 0. The due
                ' date and check date reuse the bill date, while pchdt comes from the challan date
                ' box.
                .Parameters.AddWithValue("pduedate", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo)
                .Parameters.AddWithValue("pchdt", Format(DateTime.Parse(txtmsk_chDate.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                .Parameters.AddWithValue("plotno", "")
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPCS)
                .Parameters.AddWithValue("ptot_qty", GetTotalQTY)
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", "")
                .Parameters.AddWithValue("pINV_TYPE", "")
                .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)

                .ExecuteNonQuery()
            End With
            TRN.Commit()

        Catch ex As Exception
            SaveInBillMaster = 0
            ' TRN is still Nothing if BeginTransaction itself failed, so the rollback is guarded.
            If TRN IsNot Nothing Then TRN.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            CMD.Dispose()
            ' The wait cursor set at the start is restored here on both success and failure.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    'It is used for Bill Details saving
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        ' Rewrites the header identified by BillMasterTransID with the current form values through
        ' Update_Bill_Master, inside a transaction of its own. An ID of 0 or less skips all
        ' database work and returns False.
        UpdateBillMaster = False

        Dim CMD As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim TRN As MySqlTransaction = Nothing

        Try
            If BillMasterTransID > 0 Then
                Me.Cursor = Cursors.WaitCursor
                CMD = CONN.CreateCommand
                TRN = CONN.BeginTransaction
                CMD.CommandTimeout = CONN.ConnectionTimeout
                CMD.CommandType = CommandType.StoredProcedure
                CMD.CommandText = "Update_Bill_Master" 'Name of the Stored procedure 
                CMD.Transaction = TRN
                With CMD
                    .Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                    .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)

                    .Parameters.AddWithValue("pAcTrnasID", Val(txt_Account.Tag))
                    .Parameters.AddWithValue("pmnuAcTransID", Val(txt_MainAc.Tag))
                    .Parameters.AddWithValue("pBill", txt_bill.Text.ToUpper)
                    .Parameters.AddWithValue("pChalln", txt_challan.Text.ToUpper)
                    .Parameters.AddWithValue("pBillDate", VALIDATOR.GetValidFormattedDate(txtmsk_Date.Text))
                    .Parameters.AddWithValue("pBrokerCode", Val(txt_broker.Tag))
                    .Parameters.AddWithValue("pTranportrCode", Val(cmb_transport.Tag))
                    .Parameters.AddWithValue("pHasteCode", Val(cmb_haste.Tag))
                    .Parameters.AddWithValue("pLRNumber", VALIDATOR.GetStringToSave(txt_lrno.Text.Trim.ToUpper))
                    .Parameters.AddWithValue("pLRDate", VALIDATOR.GetValidFormattedDate(txt_msk_lrdate.Text))
                    .Parameters.AddWithValue("pCaseNo", VALIDATOR.GetStringToSave(txt_case_no.Text))
                    .Parameters.AddWithValue("pNoOfCases", VALIDATOR.GetStringToSave(txt_cases.Text))
                    .Parameters.AddWithValue("pWeight", Val(txt_weight.Text))
                    .Parameters.AddWithValue("pFreight", Val(txt_freight.Text))
                    .Parameters.AddWithValue("pDhara", Val(txt_dhara.Text))
                    .Parameters.AddWithValue("pPayDays", Val(txt_pdays.Text))
                    .Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text))
                    .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    .Parameters.AddWithValue("pOrderNo", 0)
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(txt_Account.Tag), CONN))
                    .Parameters.AddWithValue("pEPTID", EPT_ID)
                    .Parameters.AddWithValue("pGAmt", GetNETAMOUNT)
                    .Parameters.AddWithValue("pDelivery", Val(txt_delivto.Tag))
                    .Parameters.AddWithValue("pDestination", VALIDATOR.GetStringToSave(txt_desti.Text.Trim))
                    .Parameters.AddWithValue("pduedate", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo)
                    .Parameters.AddWithValue("pchecker", "")
                    .Parameters.AddWithValue("pchdt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", "")
                    .Parameters.AddWithValue("pterms", "")
                    .Parameters.AddWithValue("ptot_pcs", GetTotalPCS)
                    .Parameters.AddWithValue("ptot_qty", GetTotalQTY)
                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")
                    .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                    .ExecuteNonQuery()
                    ' True is set before Commit; if Commit throws, the Catch resets it to False
                    ' and rolls back.
                    UpdateBillMaster = True
                End With
                TRN.Commit()
            End If
        Catch ex As Exception
            UpdateBillMaster = False
            If TRN IsNot Nothing Then TRN.Rollback()
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            ' CMD stays Nothing when the ID check skipped the block, so Dispose is guarded.
            If CMD IsNot Nothing Then CMD.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

End Class
