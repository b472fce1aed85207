' Saves the bill being edited on this form. The header row is written through the stored
' procedures Insert_Bill_Master or Update_Bill_Master, each inside its own transaction on the
' shared CONN. One ctrans row is written through Insert_ctrans for each grid row that holds an
' item code, and every such row is keyed to a bill master id passed in by the caller.
' GetTransporter turns the transport combo text into a transportermaster id, adding a new row when
' the name is absent, and both header saves call it. The Validating handlers check the voucher
' number, the bill reference and the date, and report problems only through ErrProvdr, never by
' cancelling focus. The voucher handler can also switch the form to an existing bill.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Validators
Imports GARRETRA.Common


Partial Public Class sorderform
    Inherits System.Windows.Forms.Form


#Region "DOMAIN"
    ''' <summary>
    ''' Inserts the header and returns its new id. It returns 0 whenever any step throws, including
    ''' a bad date, a parameter lookup or the procedure call, so callers can treat 0 as failure.
    ''' </summary>
    Private Function SaveInBillMaster() As Integer
        Dim NewBillMasterTransID As Integer = 0
        Dim CMD As MySqlCommand = Nothing
        Dim Tr As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            CMD = CONN.CreateCommand
            ' The transaction is opened on the shared CONN and attached to the command below. It
            ' is committed only after ExecuteNonQuery returns, so a failed insert leaves no header
            ' row.
            Tr = CONN.BeginTransaction
            CMD.CommandTimeout = CONN.ConnectionTimeout
            CMD.CommandType = CommandType.StoredProcedure
            CMD.CommandText = "Insert_Bill_Master"
            CMD.Transaction = Tr

            With CMD
                ' The id comes from Services.GetMaxNo over billmaster.TrnasID, using the column
                ' spelling as it stands. The same value is sent as pTrnasID and returned on
                ' success.
                NewBillMasterTransID = Services.GetMaxNo("billmaster", "TrnasID", "", CONN)
                .Parameters.AddWithValue("pTrnasID", NewBillMasterTransID)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pCoID", COMPANY_ID)
                .Parameters.AddWithValue("pMenuType", MENU_TYPE)
                ' Val reads the leading number of a tag. A tag of "12abc" gives 12 and a
                ' non-numeric tag gives 0, so an unselected account is sent as 0 rather than
                ' raising an error.
                .Parameters.AddWithValue("pAcTrnasID", Val(txt_Account.Tag))
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), CONN))
                .Parameters.AddWithValue("pmnuAcTransID", Val(txt_MainAc.Tag))
                ' Bill and challan both receive the same trimmed, upper-cased bill text.
                .Parameters.AddWithValue("pBill", txt_bill.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pChalln", txt_bill.Text.Trim.ToUpper)
                ' Date.Parse follows the current culture and throws on text it cannot read, which
                ' sends control to the rollback. The result is formatted as four-digit year, month
                ' and day, separated by slashes.
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pBrokerCode", Val(txt_broker.Tag))
                ' GetTransporter may insert a new transportermaster row while this command is
                ' still being built, before the header insert runs.
                .Parameters.AddWithValue("pTranportrCode", GetTransporter())
                .Parameters.AddWithValue("pHasteCode", IsHasteExisted())
                ' Lorry-receipt, case, weight, freight, dhara and pay-day fields are always sent
                ' as empty or zero from this form.
                .Parameters.AddWithValue("pLRNumber", "")
                .Parameters.AddWithValue("pLRDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pCaseNo", "")
                .Parameters.AddWithValue("pNoOfCases", 0)
                .Parameters.AddWithValue("pWeight", 0)
                .Parameters.AddWithValue("pFreight", 0)
                .Parameters.AddWithValue("pDhara", 0)
                .Parameters.AddWithValue("pPayDays", 0)
                .Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text, 400, True))
                ' The same GetNETAMOUNT value is sent for NetAmount, ActualNetAmount, GAmt and
                ' act_recamt.
                .Parameters.AddWithValue("pNetAmount", GetNETAMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", GetNETAMOUNT)
                .Parameters.AddWithValue("pOrderNo", txt_order.Text.ToUpper)
                ' Order, created and updated dates take today's date, while the due, LR, chdt and
                ' checkdt dates take the bill date typed in txtmsk_Date.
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
                .Parameters.AddWithValue("pDelivery", Val(TXT_DELV_TO.Tag))
                .Parameters.AddWithValue("pDestination", txt_desti.Text.ToUpper.Trim)
                .Parameters.AddWithValue("pduedate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo)
                .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                ' The lotno column receives the rate-level combo text.
                .Parameters.AddWithValue("plotno", cmb_ratelvl.Text)
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPCS)
                .Parameters.AddWithValue("ptot_qty", GetTotalQTY)
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", "")
                .Parameters.AddWithValue("pINV_TYPE", "")
                .Parameters.AddWithValue("pact_recamt", GetNETAMOUNT)
                .ExecuteNonQuery()
            End With
            Tr.Commit()

        Catch ex As Exception
            NewBillMasterTransID = 0
            ' Tr is still Nothing when BeginTransaction itself failed, so the rollback is skipped
            ' in that case.
            If Tr IsNot Nothing Then Tr.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            ' The wait cursor set at the start is restored on both success and failure.
            CMD.Dispose()
            Cursor = Cursors.Default
        End Try
        Return NewBillMasterTransID
    End Function

    ''' <summary>
    ''' Rewrites the header whose id is passed in, sending the insert's parameters by name. It does
    ''' not send CoID, MenuType, UserID, CreatedOn, SlipVoucher, Upd or RecPayAmount.
    ''' </summary>
    Private Function UpdateBillMaster(BillMasterTransID As Integer) As Boolean
        ' False is the default result; only a completed call followed by a commit leaves True.
        UpdateBillMaster = False
        Dim CMD As MySqlCommand = Nothing
        Dim Tr As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            CMD = CONN.CreateCommand
            ' As in the insert, the command runs inside a transaction on the shared CONN.
            Tr = CONN.BeginTransaction
            CMD.CommandTimeout = CONN.ConnectionTimeout
            CMD.CommandType = CommandType.StoredProcedure
            CMD.CommandText = "Update_Bill_Master"
            CMD.Transaction = Tr

            With CMD
                .Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pAcTrnasID", Val(txt_Account.Tag))
                .Parameters.AddWithValue("pBill", txt_bill.Text.ToUpper)
                .Parameters.AddWithValue("pChalln", txt_bill.Text.ToUpper)
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pBrokerCode", Val(txt_broker.Tag))
                .Parameters.AddWithValue("pTranportrCode", GetTransporter())
                .Parameters.AddWithValue("pHasteCode", IsHasteExisted())
                .Parameters.AddWithValue("pLRNumber", "")
                .Parameters.AddWithValue("pLRDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pCaseNo", "")
                .Parameters.AddWithValue("pNoOfCases", 0)
                .Parameters.AddWithValue("pWeight", 0)
                .Parameters.AddWithValue("pFreight", 0)
                .Parameters.AddWithValue("pDhara", 0)
                .Parameters.AddWithValue("pPayDays", 0)
                .Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text, 400, True))
                .Parameters.AddWithValue("pNetAmount", GetNETAMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", GetNETAMOUNT)
                .Parameters.AddWithValue("pOrderNo", txt_order.Text.ToUpper)
                .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pmnuAcTransID", Val(txt_MainAc.Tag))
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), CONN))
                .Parameters.AddWithValue("pEPTID", EPT_ID)
                .Parameters.AddWithValue("pGAmt", GetNETAMOUNT)
                .Parameters.AddWithValue("pDelivery", Val(TXT_DELV_TO.Tag))
                .Parameters.AddWithValue("pDestination", txt_desti.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pduedate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo)
                .Parameters.AddWithValue("pchecker", "")
                .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                .Parameters.AddWithValue("plotno", cmb_ratelvl.Text)
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPCS)
                .Parameters.AddWithValue("ptot_qty", GetTotalQTY)
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", "")
                .Parameters.AddWithValue("pINV_TYPE", "")
                .Parameters.AddWithValue("pact_recamt", GetNETAMOUNT)
                .ExecuteNonQuery()
                ' True is set before Commit. If the commit throws, the catch resets the result to
                ' False and rolls back.
                UpdateBillMaster = True
            End With
            Tr.Commit()

        Catch ex As Exception
            UpdateBillMaster = False
            If Tr IsNot Nothing Then Tr.Rollback()
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            CMD.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Replaces the item rows of the given bill with the grid contents and returns True unless
    ''' something throws. A grid with no item codes still clears the old rows and returns True. No
    ''' transaction wraps the inserts.
    ''' </summary>
    Private Function SaveBillTransactions(NewBillMasterTransID As Integer) As Boolean
        SaveBillTransactions = True
        Dim TableName As String = ""
        Dim DaysGone As Integer = 0
        Dim TokenToUse() As String
        Dim ColumnName As String
        Dim LocalColumnName As String
        ' Column list of the ctrans table, read once. It is later pruned down to the columns that
        ' no grid column supplies.
        Dim SchemaRows As  _
        DataRowCollection = Services.GetSchema("ctrans",  _
        Services.GetConnectedDatabaseName, CONN).Tables(0).Rows
        Dim outTRNASID As String = ""
        Dim CMD As MySqlCommand = Nothing
        Dim ISUB_ENTRY_EXISTED As Boolean = False
        Dim lItem_Code As Integer = 0
        Dim DeletionQRY As String = ""
        Dim SchemaPruned As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            TableName = "Insert_ctrans"
            ' Existing item rows are removed through Services.RemoveItemsFromBill and their
            ' item_sub_entry rows deleted, so the loop below writes the whole grid afresh for this
            ' bill id.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan  _
            , NewBillMasterTransID, COMPANY_ID, CONN, 0)
            ' The bill id is an Integer concatenated into the SQL, and the statement carries its
            ' own commit.
            DeletionQRY = "delete from item_sub_entry where (billtransid=" & NewBillMasterTransID & "); commit;"
            _COMFNC.ExecuteQry(DeletionQRY, CONN)
            ' Sub-design entries are saved only when FindColumn returns more than 0 for
            ' isub_entry.
            If Me.FindColumn("isub_entry") > 0 Then ISUB_ENTRY_EXISTED = True
            CMD = CONN.CreateCommand
            With CMD
                .CommandTimeout = CONN.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = TableName
                ' Rows are read from index 1 up, so grid row 0 is never saved.
                For ROWNUM As Integer = 1 To flx_Entry.Rows.Count - 1
                    'validate it.
                    If Val(flx_Entry.Item(ROWNUM, "ItemCode")) > 0 Then

                        lItem_Code = flx_Entry.Item(ROWNUM, "ItemCode")

                        ' Each grid column becomes a parameter named "p" plus the column name,
                        ' upper-cased and trimmed.
                        For COLNUM As Integer = 0 To flx_Entry.Cols.Count - 1
                            ColumnName = flx_Entry.Cols(COLNUM).Name.Trim.ToUpper

                            ' For an empty cell, the default depends on the second ";" token from
                            ' GetSchemaInfo for btrans. Its first three letters pick 0 for INT,
                            ' DOU or TIN, an empty string for VAR or CHA, and a fixed date for
                            ' DAT. Any other type, such as one starting "DEC", adds no parameter
                            ' for that column.
                            If IsDBNull(flx_Entry.Item(ROWNUM, ColumnName)) Or  _
                            IsNothing(flx_Entry.Item(ROWNUM, ColumnName)) Then

                                TokenToUse = Services. _
                                    GetSchemaInfo("btrans", ColumnName, CONN).Split(";")

                                Select Case Mid(TokenToUse(1), 1, 3).ToUpper
                                    Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                        .Parameters.AddWithValue("p" & ColumnName, 0)
                                    Case "var".ToUpper, "cha".ToUpper
                                        .Parameters.AddWithValue("p" & ColumnName, "")
                                    Case "dat".ToUpper
                                        .Parameters.AddWithValue("p" & ColumnName, Format _
                                (New Date(1979, 5, 26), "yyyy/MM/dd"))
                                End Select

                            Else
                                ' Desc1 is cut to its first 79 characters and Desc2 to 90. Mid
                                ' returns shorter text unchanged.
                                If ColumnName.ToUpper() = "Desc1".ToUpper() Then
                                    .Parameters.AddWithValue("p" & ColumnName, _
                                                            Mid(flx_Entry.Item(ROWNUM, ColumnName), _
                                                            1, 79))
                                ElseIf ColumnName.ToUpper() = "Desc2".ToUpper() Then
                                    .Parameters.AddWithValue("p" & ColumnName, _
                                                            Mid(flx_Entry.Item(ROWNUM, ColumnName), _
                                                            1, 90))
                                Else
                                    .Parameters.AddWithValue("p" & ColumnName,  _
                                flx_Entry.Item(ROWNUM, ColumnName))
                                End If

                            End If

                        Next

                        ' The pruning runs once, on the first grid row that holds an item code. After it,
                        ' SchemaRows keeps only the ctrans columns no grid column supplies, and
                        ' every later row reuses that pruned list.
                        If Not SchemaPruned Then
                            ' Each parameter name has its leading "p" dropped and is compared with
                            ' every ColName. On a match the row is removed and the same index is
                            ' checked again, because the next row has shifted into it. On no match
                            ' the index grows and GoTo restarts the Do Until test. The loop ends
                            ' once the index passes the last remaining row.
                            For pVal As Integer = 0 To .Parameters.Count - 1
                                LocalColumnName = Mid(CMD.Parameters(pVal).ParameterName, 2,  _
                                CMD.Parameters(pVal).ParameterName.Length).Trim.ToUpper
                                DaysGone = 0
GotoNextColoumn:
                                Do Until SchemaRows.Count - 1 < DaysGone

                                    If SchemaRows(DaysGone).Item("ColName").ToString.Trim.ToUpper _
                                    = LocalColumnName Then
                                        SchemaRows.Remove(SchemaRows(DaysGone))
                                    Else
                                        DaysGone = DaysGone + 1
                                        GoTo GotoNextColoumn
                                    End If

                                Loop

                            Next
                            SchemaPruned = True
                        End If
                        ' Each ctrans column left after pruning is filled here, by name or by its
                        ' DataType, on every saved row.
                        For ADDITIONNOW As Integer = 0 To SchemaRows.Count - 1
                            ColumnName = SchemaRows(ADDITIONNOW).Item("ColName").ToString.Trim.ToUpper
                            Select Case ColumnName
                                Case "TrnasID".ToUpper
                                    ' The row key joins the bill id padded to 12 digits and the
                                    ' grid row padded to 3. Bill 42 at grid row 3 gives
                                    ' "000000000042.003".
                                    outTRNASID = Format(NewBillMasterTransID,  _
                                    Replace(Space(12), " ", "0")) & "." & Format(ROWNUM,  _
                                    Replace(Space(3), " ", "0"))
                                    .Parameters.AddWithValue("p" & "TrnasID",  _
                                    outTRNASID)
                                Case "BillTransID".ToUpper
                                    .Parameters.AddWithValue("p" & "BillTransID",  _
                                    NewBillMasterTransID)
                                Case "CompanyID".ToUpper
                                    .Parameters.AddWithValue("p" & "CompanyID",  _
                                    COMPANY_ID)
                                Case "MENU_TYPE".ToUpper
                                    .Parameters.AddWithValue("p" & "MENU_TYPE",  _
                                    MENU_TYPE)
                                ' A ctrans column named pQty gets the parameter "ppQty", filled
                                ' with the displayed Qty value read through Val.
                                Case "pQty".ToUpper
                                    .Parameters.AddWithValue("p" & "pQty", _
                                    Val(flx_Entry.GetDataDisplay(ROWNUM, "Qty")))
                                Case "pPcs".ToUpper
                                    ' Here the pcs column counts when FindColumn returns 0 or
                                    ' more. When it is absent, the parameter is sent as 0.
                                    If FindColumn("pcs") >= 0 Then
                                        .Parameters.AddWithValue("p" & "pPcs", _
                                        Val(flx_Entry.GetDataDisplay(ROWNUM, "pcs")))
                                    Else
                                        .Parameters.AddWithValue("p" & "pPcs",  _
                                        0)
                                    End If

                                Case "billDt".ToUpper
                                    .Parameters.AddWithValue("p" & "billDt",  _
                                    Format(Date.Parse(txtmsk_Date.Text),  _
                                    "yyyy/MM/dd"))
                                ' Remaining columns get the same three-letter type defaults as
                                ' empty grid cells, taken from the schema DataType column instead.
                                Case Else
                                    Dim pType = Mid(SchemaRows(ADDITIONNOW).Item("DataType"), 1,  _
                                    3).ToString.ToUpper
                                    Select Case pType
                                        Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                            .Parameters.AddWithValue("p" & _
                                            SchemaRows(ADDITIONNOW).Item("ColName"), 0)
                                        Case "var".ToUpper, "cha".ToUpper
                                            .Parameters.AddWithValue("p" & _
                                            SchemaRows(ADDITIONNOW).Item("ColName"), "")
                                        Case "dat".ToUpper
                                            .Parameters.AddWithValue("p" & _
                                            SchemaRows(ADDITIONNOW).Item("ColName"), Format( _
                                                New Date(1979, 5, 26), "yyyy/MM/dd"))
                                    End Select
                            End Select
                        Next
                        ' One insert runs per grid row. Clearing the parameters makes the next row
                        ' start empty, while the pruned SchemaRows is reused as it stands.
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                        SaveBillTransactions = True

                        If ISUB_ENTRY_EXISTED Then

                            ' The sub-design entry for this row is saved with the bill id, the
                            ' displayed isub_entry value and the row's item code.
                            dataSave.SaveItemSubDesignEntry(NewBillMasterTransID, flx_Entry.GetDataDisplay(ROWNUM, "isub_entry"), False, _
                                                            lItem_Code, CONN)

                        End If

                    End If
                Next
            End With

        Catch ex As Exception
            ' A failure stops the loop at the failing row. Rows inserted before it, and the
            ' earlier deletions, are not undone here.
            SaveBillTransactions = False
            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            CMD.Dispose()
            SchemaRows = Nothing
            TokenToUse = Nothing
            Cursor = Cursors.Default
        End Try
    End Function

#End Region

#Region "GET MASTER CREDENTIALS"

    ''' <summary>
    ''' Returns the transporter id for the combo text. It returns 0 for blank text or on any
    ''' failure.
    ''' </summary>
    Private Function GetTransporter() As Integer
        GetTransporter = 0
        Dim IQry As String = ""
        Dim Transporter As String = cmb_transport.Text
        Try
            If Transporter.Trim.Length = 0 Then Exit Function
            ' The result of EntryExist is taken as the id. The lookup uses the text as typed,
            ' escaped, and zero or less counts as not found.
            GetTransporter = Services. _
                EntryExist("transportermaster",  _
                "TrnsName='" & MySqlHelper.EscapeString(Transporter) & "'",  _
                CONN, False)
            If GetTransporter <= 0 Then
                ' A missing transporter gets a new id from GetMaxNo and is stored trimmed and
                ' upper-cased. If the insert query reports failure, the result falls back to 0.
                GetTransporter = Services.GetMaxNo("transportermaster", "TrnasID", "", CONN)
                IQry = "insert into transportermaster " & _
                "(TrnasID,TrnsName) values (" & GetTransporter & ",'" & _
                MySqlHelper.EscapeString(Transporter.Trim.ToUpper) & "'); commit;"
                If Not Services.ExecuteQuery(IQry, True, CONN) Then
                    GetTransporter = 0
                End If
            End If
        Catch ex As Exception
            GetTransporter = 0
            Exceptions(ex.Message, "GetTransporter")
        End Try
    End Function

#End Region
#Region "VALIDATION"
    Private Sub txt_VucherNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        ' Mono raises Validating for the focused box of a window it disposes (CloseMe has let go of Services then);
        ' Windows does not validate a window that goes.
        If Me.Disposing Then Exit Sub
        ' Looks for another bill with this voucher number, company and menu type, leaving out the
        ' bill whose id is in txt_bill.Tag. Val turns "0012" into 12 and non-numeric text into 0.
        ' The id found is the one loaded when the user accepts.
        Dim BillTransIDUnderUpdate As Integer = Services.EntryExist("billmaster", _
                                                                    "VoucherNo=" & Val(txt_VucherNo.Text) & _
                                                                    " AND CoID=" & COMPANY_ID & _
                                                                    " AND MenuType=" & MENU_TYPE & _
                                                                    " AND TrnasID<>" & Val(txt_bill.Tag), CONN, False)
        ' Checks run in order: empty text, then a value of zero, then a duplicate. e.Cancel is
        ' never set, so focus can still leave the box.
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & ControlChars.NewLine & _
                               "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & ControlChars.NewLine & _
                               "Voucher Number should be a valid numeral Greater than Zero.")
        Else
            If Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & _
                                   " AND CoID=" & COMPANY_ID & _
                                   " AND MenuType=" & MENU_TYPE & _
                                   " AND TrnasID<>" & Val(txt_bill.Tag), CONN, False) <> 0 Then
                If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Before loading the other bill, the voucher and edit-mode reservations held
                    ' under Me.Tag and _DSERIAL are released.
                    Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
                    Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
                    txt_bill.Tag = BillTransIDUnderUpdate
                    ' LOADING stays True for the whole of PrepareToLoadBill and is reset right
                    ' after it.
                    LOADING = True
                    PrepareToLoadBill()
                    LOADING = False

                Else
                    ' Declining the load leaves the duplicate number in the box, flagged with an
                    ' error.
                    ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & _
                                       ControlChars.NewLine & _
                                       "A Voucher, with this number already exist.")


                End If
            Else
                ErrProvdr.SetError(txt_VucherNo, "")
            End If
        End If
    End Sub
    Private Sub txt_Bill_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_bill.Validating
        ' The typed text is replaced by the first two ";" tokens from Services.SetBillStyleOrder,
        ' joined with nothing between them.
        Dim TokenToUse() As String = Services.SetBillStyleOrder(txt_bill.Text).Split(";")
        txt_bill.Text = TokenToUse(0) & TokenToUse(1)
        If txt_bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_bill, "Invalid Consumption Challan Number reference." & ControlChars.NewLine & _
                               "Challan Number should be provided.")
        ElseIf Services.EntryExist("billmaster", "CoID=" & COMPANY_ID & _
                                   " AND Bill='" & MySqlHelper.EscapeString(txt_bill.Text) & _
                                   "' AND MenuType=" & MENU_TYPE & _
                                   " AND TrnasID<>" & Val(txt_bill.Tag), Nothing, False) <> 0 Then
            ErrProvdr.SetError(txt_bill, "Ambiguous Consumption Challan detected." & _
                               ControlChars.NewLine & _
                               "A challan, with this reference already exist.")
        Else
            ErrProvdr.SetError(txt_bill, "")
        End If

    End Sub
    Private Sub txtmsk_Date_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating

        ' The date is judged by VALIDATOR.ValidateTrasactionDate for this company and menu type.
        ' Only its True or False result decides whether the error is shown.
        If Not VALIDATOR.ValidateTrasactionDate(txtmsk_Date.Text, COMPANY_ID, CONN, MENU_TYPE, True, False, True) Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid Date.")
        Else
            ErrProvdr.SetError(txtmsk_Date, "")
        End If

    End Sub

#End Region

End Class
