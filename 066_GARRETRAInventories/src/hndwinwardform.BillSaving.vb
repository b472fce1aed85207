Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports RaldaDor
Imports RaldaDor.Services
Imports GARRETRA.Validators

Imports GARRETRA.Validators.verify
Imports MySql.Data.MySqlClient
Imports accountLister
Imports printdilog


Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts the bill header through Insert_Bill_Master and returns its new TrnasID, or 0 when
    ''' the insert raised an error.
    ''' </summary>
    Private Function SaveInBillMaster() As Integer
        Dim BillmasterID As Integer = 0
        Dim cmd As MySqlCommand = Nothing
        Dim trn As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            cmd = CONN.CreateCommand
            trn = CONN.BeginTransaction

            ' CommandTimeout takes the connection's timeout, in seconds.
            cmd.CommandTimeout = CONN.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Insert_Bill_Master"
            cmd.Transaction = trn
            With cmd
                ' The TrnasID is taken from GetMaxNo before the insert and is the value handed
                ' back to the caller.
                BillmasterID = GetMaxNo("billmaster", "TrnasID", "", CONN)
                .Parameters.AddWithValue("pTrnasID", BillmasterID)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pCoID", COMPANY_ID)
                .Parameters.AddWithValue("pMenuType", MENU_TYPE)
                ' Account, main account, broker, transport and similar ids travel in the Tag of
                ' each box, not in its Text.
                .Parameters.AddWithValue("pAcTrnasID", Val(txt_Account.Tag))
                .Parameters.AddWithValue("pGCODE", GetAccountPartyGroupID(Val(txt_Account.Tag), CONN))
                .Parameters.AddWithValue("pmnuAcTransID", Val(txt_MainAc.Tag))
                .Parameters.AddWithValue("pBill", txt_bill.Text.Trim.ToUpper())
                .Parameters.AddWithValue("pChalln", txt_challan.Text.Trim.ToUpper())
                .Parameters.AddWithValue("pBillDate", VALIDATOR.GetValidFormattedDate(txtmsk_Date.Text))
                .Parameters.AddWithValue("pBrokerCode", Val(txt_broker.Tag))
                .Parameters.AddWithValue("pTranportrCode", Val(cmb_transport.Tag))
                .Parameters.AddWithValue("pHasteCode", Val(cmb_haste.Tag))
                .Parameters.AddWithValue("pLRNumber", VALIDATOR.GetStringToSave(txt_lrno.Text, 20))
                .Parameters.AddWithValue("pLRDate", VALIDATOR.GetValidFormattedDate(txt_msk_lrdate.Text))
                .Parameters.AddWithValue("pCaseNo", VALIDATOR.GetStringToSave(txt_case_no.Text, 20))
                .Parameters.AddWithValue("pNoOfCases", VALIDATOR.GetStringToSave(txt_cases.Text, 10))
                .Parameters.AddWithValue("pWeight", Val(txt_weight.Text))
                .Parameters.AddWithValue("pFreight", Val(txt_freight.Text))
                .Parameters.AddWithValue("pDhara", Val(txt_dhara.Text))
                .Parameters.AddWithValue("pPayDays", Val(txt_pdays.Text))
                .Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text, 100))
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                .Parameters.AddWithValue("pOrderNo", 0)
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
                .Parameters.AddWithValue("pDestination", VALIDATOR.GetStringToSave(txt_desti.Text, 50))
                ' The due date is always set to the bill date from txtmsk_Date.
                .Parameters.AddWithValue("pduedate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_chDate.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                .Parameters.AddWithValue("plotno", TXT_LOT_DESG.Text)
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPCS())
                .Parameters.AddWithValue("ptot_qty", GetTotalQTY())
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", "")
                .Parameters.AddWithValue("pINV_TYPE", "")
                .Parameters.AddWithValue("pact_recamt", GetNETAMOUNT)
                .ExecuteNonQuery()

            End With
            trn.Commit()
        Catch ex As Exception
            ' A return of 0 is how callers can tell the header was not saved.
            BillmasterID = 0
            If trn IsNot Nothing Then trn.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            cmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return BillmasterID
    End Function
    ''' <summary>
    ''' Rewrites the header of an existing bill through Update_Bill_Master. It returns True only
    ''' when the procedure ran without an error.
    ''' </summary>
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        Dim ReturnValue As Boolean = False
        Dim cmd As MySqlCommand = Nothing
        Dim trn As MySqlTransaction = Nothing
        Try
            ' An ID of 0 or less starts no command and no transaction, which is why Catch and
            ' Finally check them for Nothing.
            If BillMasterTransID > 0 Then
                Me.Cursor = Cursors.WaitCursor
                cmd = CONN.CreateCommand
                trn = CONN.BeginTransaction
                cmd.CommandTimeout = CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "Update_Bill_Master"
                cmd.Transaction = trn
                With cmd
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
                    .Parameters.AddWithValue("pLRNumber", VALIDATOR.GetStringToSave(txt_lrno.Text, 20))
                    .Parameters.AddWithValue("pLRDate", VALIDATOR.GetValidFormattedDate(txt_msk_lrdate.Text))
                    .Parameters.AddWithValue("pCaseNo", VALIDATOR.GetStringToSave(txt_case_no.Text, 20))
                    .Parameters.AddWithValue("pNoOfCases", VALIDATOR.GetStringToSave(txt_cases.Text, 10))
                    .Parameters.AddWithValue("pWeight", Val(txt_weight.Text))
                    .Parameters.AddWithValue("pFreight", Val(txt_freight.Text))
                    .Parameters.AddWithValue("pDhara", Val(txt_dhara.Text))
                    .Parameters.AddWithValue("pPayDays", Val(txt_pdays.Text))
                    .Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text, 100))
                    .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    .Parameters.AddWithValue("pOrderNo", 0)
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pGCODE", GetAccountPartyGroupID(Val(txt_Account.Tag), CONN))
                    .Parameters.AddWithValue("pEPTID", EPT_ID)
                    .Parameters.AddWithValue("pGAmt", GetNETAMOUNT)
                    .Parameters.AddWithValue("pDelivery", Val(txt_delivto.Tag))
                    .Parameters.AddWithValue("pDestination", VALIDATOR.GetStringToSave(txt_desti.Text, 50))
                    .Parameters.AddWithValue("pduedate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                    .Parameters.AddWithValue("pchecker", "")
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", TXT_LOT_DESG.Text)
                    .Parameters.AddWithValue("pterms", "")
                    .Parameters.AddWithValue("ptot_pcs", GetTotalPCS())
                    .Parameters.AddWithValue("ptot_qty", GetTotalQTY())
                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")
                    .Parameters.AddWithValue("pact_recamt", GetNETAMOUNT)
                    .ExecuteNonQuery()

                    ReturnValue = True

                End With
                trn.Commit()
            End If
        Catch ex As Exception
            ReturnValue = False
            If trn IsNot Nothing Then trn.Rollback()
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Replaces every item row of the bill with the grid's rows, written in grid order through
    ''' Insert_BillTransaction or Insert_ctrans depending on _WRITE_TABLE.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        ' ReturnValue starts as True, so a grid with no row worth saving still reports success.
        Dim ReturnValue As Boolean = True
        Dim CHILD_PROC_NAME As String = ""
        Dim upperLimitOfDeclaration As Integer = 0
        Dim SCHEMA_INFOS() As String
        Dim columName As String
        Dim PARAM_COLUMN_NAME As String
        Dim schemaPruned As Boolean = False
        ' The btrans schema is fetched once, before the loop, and colInfo is changed in place
        ' further down. It must not be read again per row.
        Dim colInfo As DataRowCollection = GetSchema("btrans", GetConnectedDatabaseName, CONN).Tables(0).Rows
        Dim TransID As String = ""
        Dim cmd As MySqlCommand = Nothing
        Dim trn As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            'All items of the current Bill are removed first and then
            'appended again in the order of the grid every time the
            'transaction is saved. The command is prepared once and a
            'final call to Commit flushes all the inserted rows to the database.
            If _WRITE_TABLE = "BTRANS" Then
                ' The old items are removed on CONN before BeginTransaction runs below, so the
                ' removal is not part of that transaction.
                RemoveItemsFromBill(Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, COMPANY_ID, CONN, 0)
                CHILD_PROC_NAME = "Insert_BillTransaction"
            Else
                RemoveItemsFromBill(Fetch.RemoveWhatFromBill.QualityItems_challan, NewBillMasterTransID, COMPANY_ID, CONN, 0)
                CHILD_PROC_NAME = "Insert_ctrans"
            End If


            cmd = CONN.CreateCommand
            trn = CONN.BeginTransaction
            cmd.CommandTimeout = CONN.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = CHILD_PROC_NAME
            cmd.Transaction = trn
            With cmd
                ' Starting at 1 skips the first grid row, which is the fixed header by default.
                For r As Integer = 1 To flx_Entry.Rows.Count - 1
                    'If the ItemCode is empty or not a valid numeral, the appending of this
                    'row is skipped.
                    If Val(flx_Entry.Item(r, "ItemCode")) > 0 Then
                        'Also Rows, which has quantity and pcs of '0' value, should be skipped.
                        If (Val(flx_Entry.Item(r, "conpcs")) + Val(flx_Entry.Item(r, "conqty")) > 0) Then
                            For i As Integer = 0 To flx_Entry.Cols.Count - 1
                                ' Grid column names are trimmed and upper-cased, and each
                                ' parameter is "p" plus that name. The schema comparison at 283
                                ' depends on this form.
                                columName = flx_Entry.Cols.Item(i).Name.Trim.ToUpper()
                                'If the fetched coloumn value is empty, then a default value
                                'is set according to the column's datatype.
                                If IsDBNull(flx_Entry.Item(r, columName)) = True Or IsNothing(flx_Entry.Item(r, columName)) Then
                                    SCHEMA_INFOS = GetSchemaInfo("btrans", columName, CONN).Split(";")
                                    'datatype has been fetched, it is checked whether the datatype is an INT or DOUBLE
                                    'or TINYINT(Boolean/BIT). If this case is true, the the paramname is added with the
                                    'default value as zero.
                                    Select Case Mid(SCHEMA_INFOS(1), 1, 3).ToString().ToUpper()
                                        Case "int".ToUpper(), "dou".ToUpper(), "tin".ToUpper()
                                            .Parameters.AddWithValue("p" + columName, 0)
                                            'Next check whether the given datatype is varchar or char, then the default
                                            'parameter is set as 'Null string' with len = 0
                                        Case "var".ToUpper(), "cha".ToUpper()
                                            .Parameters.AddWithValue("p" + columName, "")
                                            'Finally check whether the given column name is a Date field then default
                                            'value is set, which is "26/05/1979". This date format varies from country to country.
                                            'while facing up the problem of date miss match while saving, this case
                                            'statrement should be reviewed and updated.
                                        Case "dat".ToUpper()
                                            .Parameters.AddWithValue("p" + columName, Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End Select
                                Else
                                    If columName.ToUpper = "Desc1".ToUpper Then
                                        'If the column stiped has Value, check whether the current column is
                                        'Desc1 and source
                                        'column has itm_name retreived from the item search
                                        'Function. There are occurances that desc1 has been changed from the item
                                        'chooser. In this situation I choosed to preserve the desc1 as updated
                                        'by the user not as it is in the itemmaster table.
                                        If SearchColumns("inw_itm_name") Then
                                            'because desc is defined as
                                            'varchar it's length is restricted to 79 letters
                                            'whereas grid accepts 255 letters.To meet the database's requirement only
                                            'firt 79 letters are passed to the database.
                                            .Parameters.AddWithValue("p" + columName, Mid(flx_Entry.Item(r, "inw_itm_name"), 1, 79))
                                        Else
                                            ' Mid keeps at most the first 79 characters; a shorter
                                            ' value is passed whole.
                                            .Parameters.AddWithValue("p" + columName, Mid(flx_Entry.Item(r, columName), 1, 79))
                                        End If
                                    ElseIf columName.ToUpper = "ITEMCODE" Then
                                        If SearchColumns("inw_itm_name") Then
                                            ' When the inw_itm_name column exists, the item code
                                            ' is taken from kfc_acid instead of the ItemCode cell.
                                            .Parameters.AddWithValue("p" + columName, flx_Entry.Item(r, "kfc_acid"))
                                        Else
                                            .Parameters.AddWithValue("p" + columName, flx_Entry.Item(r, columName))
                                        End If


                                    ElseIf columName.ToUpper = "Desc2".ToUpper Then
                                        'due to the mismatch of lenght of desc2 which holds 2000 letters in grid
                                        'it's maximum lenght is restricted to match with database defined lenght.
                                        .Parameters.AddWithValue("p" + columName, Mid(flx_Entry.Item(r, columName), 1, 499))
                                    Else
                                        .Parameters.AddWithValue("p" + columName, flx_Entry.Item(r, columName))
                                    End If
                                End If
                            Next


                            ' The schema list is pruned only once, while the first saved grid row
                            ' is being written. Every schema column already added as a parameter from the
                            ' grid is removed, and later rows reuse the pruned colInfo, so the
                            ' loop below adds only the columns the grid does not hold.
                            If Not schemaPruned Then
                                schemaPruned = True
                                For paramIndex As Integer = 0 To .Parameters.Count - 1
                                    'Columns already supplied from the grid are removed from the schema
                                    'information, so that only the remaining columns are appended from
                                    'the schema. The parameter name is converted to the column name and
                                    'every matching row of the schema collection is removed.
                                    PARAM_COLUMN_NAME = Mid(.Parameters.Item(paramIndex).ParameterName, 2, .Parameters.Item(paramIndex).ParameterName.Length).Trim.ToUpper()
                                    upperLimitOfDeclaration = 0
                                    ' The index moves on only when nothing was removed, because
                                    ' Remove shifts the next schema row into the same index. This
                                    ' removes every matching row, duplicates included.
                                    Do While (colInfo.Count - 1) >= upperLimitOfDeclaration
                                        If colInfo(upperLimitOfDeclaration)("ColName").ToString.Trim.ToUpper = PARAM_COLUMN_NAME Then
                                            colInfo.Remove(colInfo(upperLimitOfDeclaration))
                                        Else
                                            upperLimitOfDeclaration = upperLimitOfDeclaration + 1
                                        End If
                                    Loop
                                Next
                            End If

                            'appending the remaining rows from schema
                            'The remaining columns are read from the colInfo collection. TrnasID, BillTransID,
                            'CompanyID, MENU_TYPE, PQty, PPcs (SQty, SPcs for an entry taking goods out of stock)
                            'and billDt get their own values. Other columns get
                            'a default value by datatype: '0' for number columns, '' for String and char,
                            '0' for Bool and TinyInt, and the standard date for date columns.
                            For ictr As Integer = 0 To colInfo.Count - 1
                                columName = colInfo(ictr)("ColName").ToString.Trim.ToUpper

                                If columName = "TrnasID".ToUpper Then
                                    ' Each item row gets a TrnasID built from the bill's TrnasID
                                    ' padded to 12 digits, a point, and the grid row index padded
                                    ' to 3 digits; bill 57, row 3 gives "000000000057.003". The
                                    ' row index makes it unique within the bill, and a row above
                                    ' 999 gets four digits after the point.
                                    TransID = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) + "." + Format(r, Replace(Space(3), " ", "0"))
                                    .Parameters.AddWithValue("p" + "TrnasID", TransID)
                                ElseIf columName = "BillTransID".ToUpper Then
                                    .Parameters.AddWithValue("p" + "BillTransID", NewBillMasterTransID)
                                ElseIf columName = "CompanyID".ToUpper Then
                                    .Parameters.AddWithValue("p" + "CompanyID", COMPANY_ID)
                                ElseIf columName = "MENU_TYPE".ToUpper Then
                                    .Parameters.AddWithValue("p" + "MENU_TYPE", MENU_TYPE)
                                ElseIf columName = STOCK_QTY.ToUpper Then
                                    ' PQty is read from the displayed text of the Qty column, not
                                    ' from conqty.
                                    .Parameters.AddWithValue("p" + STOCK_QTY, Val(flx_Entry.GetDataDisplay(r, "Qty")))
                                ElseIf columName = STOCK_PCS.ToUpper Then
                                    ' A negative FindColumn result means the grid has no pcs
                                    ' column, so PPcs falls back to 0.
                                    If FindColumn("pcs") >= 0 Then
                                        .Parameters.AddWithValue("p" + STOCK_PCS, Val(flx_Entry.GetDataDisplay(r, "pcs")))
                                    Else
                                        .Parameters.AddWithValue("p" + STOCK_PCS, 0)
                                    End If

                                ElseIf columName = "billDt".ToUpper Then
                                    .Parameters.AddWithValue("p" + "billDt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                                Else
                                    Select Case Mid(colInfo(ictr)("DataType"), 1, 3).ToString().ToUpper()
                                        Case "int".ToUpper(), "dou".ToUpper(), "tin".ToUpper()
                                            .Parameters.AddWithValue("p" & colInfo(ictr)("ColName"), 0)
                                        Case "var".ToUpper(), "cha".ToUpper()
                                            .Parameters.AddWithValue("p" & colInfo(ictr)("ColName"), "")
                                        Case "dat".ToUpper()
                                            .Parameters.AddWithValue("p" & colInfo(ictr)("ColName"), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End Select
                                End If
                            Next

                            .ExecuteNonQuery()
                            ' Parameters are cleared after each row because the whole set is
                            ' rebuilt for the next row; leaving them would add duplicate parameter
                            ' names.
                            .Parameters.Clear()
                            ReturnValue = True
                        End If
                    End If

                Next
            End With
            trn.Commit()
        Catch ex As Exception
            ReturnValue = False
            If trn IsNot Nothing Then trn.Rollback()
            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            cmd.Dispose()
            colInfo = Nothing
            SCHEMA_INFOS = Nothing
            Me.Cursor = Cursors.Default
        End Try

        Return ReturnValue
    End Function
    ''' <summary>
    ''' Rejects an empty or zero voucher number and offers to load an existing bill of the same
    ''' company and menu type that already uses the number.
    ''' </summary>
    Private Sub txt_VucherNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        ' Excluding TrnasID equal to txt_bill.Tag stops the bill already loaded on the form from
        ' matching itself. A new bill has Tag 0, so every voucher with this number, company and
        ' menu type counts.
        Dim EditID As Integer = EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag).ToString, CONN, False)
        ' A blank box is caught here. Text with spaces only falls through to the next check, where
        ' Val gives 0.
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + vbNewLine + "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + vbNewLine + "Voucher Number should be a valid numeral Greater than Zero.")
        ElseIf EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag).ToString, CONN, False) <> 0 Then
            If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                ' This form's voucher and edit-mode reservations are released before it switches
                ' to the existing bill.
                ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
                ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
                ' The existing bill's TrnasID goes into txt_bill.Tag before PrepareToLoadBill
                ' runs.
                txt_bill.Tag = EditID
                ' LOADING is True only for the duration of the load.
                LOADING = True
                PrepareToLoadBill()
                LOADING = False
            Else
                ' e.Cancel is never set in this handler, so focus can still leave the box; the
                ' ErrorProvider is the only mark.
                ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." + vbNewLine + "A Voucher, with this number already exist.")
            End If
        Else
            ' The previous error is cleared only when every check passes.
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub

End Class
