' Saves and checks a sales order bill held on this form. UpdateBillMaster writes the header fields
' of an existing billmaster row through the Update_Bill_Master stored procedure.
' SaveBillTransactions first calls Services.RemoveItemsFromBill for the bill, then inserts one
' ctrans row per grid line through Insert_ctrans. The Validating handlers report problems only
' through ErrProvdr and never set e.Cancel. The voucher handler can switch the form to another
' bill through PrepareToLoadBill. Shared state includes CONN, COMPANY_ID, MENU_TYPE, LOADING,
' EDIT_MODE and the keys held in control Tag properties.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Product
Imports System.ComponentModel
Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after ExecuteNonQuery completes for a positive ID. A zero or negative ID
    ''' returns False without touching the database, and any exception is reported through
    ''' Exceptions and also returns False.
    ''' </summary>
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        UpdateBillMaster = False

        Try

            ' Only an existing bill key is updated; a new bill has no TrnasID yet to pass to the
            ' procedure.
            If BillMasterTransID > 0 Then
                Me.Cursor = Cursors.WaitCursor
                Using oComm As New MySqlCommand("Update_Bill_Master", CONN)
                    oComm.CommandTimeout = CONN.ConnectionTimeout
                    oComm.CommandType = CommandType.StoredProcedure
                    oComm.Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                    oComm.Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                    ' The selected account keys live in the Tag properties and the text only shows
                    ' names; Val turns a missing or non-numeric key into 0.
                    oComm.Parameters.AddWithValue("pAcTrnasID", Val(txt_Account.Tag))
                    oComm.Parameters.AddWithValue("pmnuAcTransID", Val(txt_MainAc.Tag))
                    oComm.Parameters.AddWithValue("pBill", txt_bill.Text.ToUpper)
                    oComm.Parameters.AddWithValue("pChalln", txt_challan.Text.ToUpper)

                    ' Dates go through VALIDATOR so the procedure receives its expected format
                    ' rather than the masked text as typed.
                    oComm.Parameters.AddWithValue("pBillDate", VALIDATOR.GetValidFormattedDate(txtmsk_Date.Text, verify.GARRETRA_RETRUN_DATES.FillingDate))
                    oComm.Parameters.AddWithValue("pBrokerCode", Val(txt_broker.Tag))
                    oComm.Parameters.AddWithValue("pTranportrCode", Val(cmb_transport.Tag))
                    oComm.Parameters.AddWithValue("pHasteCode", Val(cmb_haste.Tag))

                    ' GetStringToSave caps each free-text field at its column width (20, 10, 30
                    ' and 50 below) before it is sent.
                    oComm.Parameters.AddWithValue("pLRNumber", VALIDATOR.GetStringToSave(txt_lrno.Text, 20, True))
                    oComm.Parameters.AddWithValue("pLRDate", VALIDATOR.GetValidFormattedDate(txt_msk_lrdate.Text, verify.GARRETRA_RETRUN_DATES.FillingDate))
                    oComm.Parameters.AddWithValue("pCaseNo", VALIDATOR.GetStringToSave(txt_case_no.Text, 20, True))
                    oComm.Parameters.AddWithValue("pNoOfCases", VALIDATOR.GetStringToSave(txt_cases.Text, 10, True))
                    oComm.Parameters.AddWithValue("pWeight", Val(txt_weight.Text))
                    oComm.Parameters.AddWithValue("pFreight", Val(txt_freight.Text))
                    oComm.Parameters.AddWithValue("pDhara", Val(txt_dhara.Text))
                    oComm.Parameters.AddWithValue("pPayDays", Val(txt_pdays.Text))
                    oComm.Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text, 30, True))

                    ' pNetAmount and pActualNetAmount take the form-level totals, while pGAmt and
                    ' pact_recamt below call GetNETAMOUNT at save time.
                    oComm.Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    oComm.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)

                    ' This form sends no order reference, so the order number is fixed at 0 and
                    ' the order date is today.
                    oComm.Parameters.AddWithValue("pOrderNo", 0)
                    oComm.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))

                    oComm.Parameters.AddWithValue("pUpdatedUser", USER_ID)
                    oComm.Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    ' The party group is looked up from the account key on every save, so a
                    ' changed account also updates the group code.
                    oComm.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), CONN))

                    oComm.Parameters.AddWithValue("pEPTID", _eptId)
                    oComm.Parameters.AddWithValue("pGAmt", GetNETAMOUNT())
                    oComm.Parameters.AddWithValue("pDelivery", Val(txt_delivto.Tag))
                    oComm.Parameters.AddWithValue("pDestination", VALIDATOR.GetStringToSave(txt_desti.Text, 50, True))
                    ' DateTime.Parse throws on an unparsable bill date; the Catch block then
                    ' reports it and the method returns False. The due date, pchdt and pcheckdt
                    ' all equal the bill date.
                    oComm.Parameters.AddWithValue("pduedate", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    oComm.Parameters.AddWithValue("pbillno", GetNumeralBillNo(""))
                    oComm.Parameters.AddWithValue("pchecker", "")
                    oComm.Parameters.AddWithValue("pchdt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    oComm.Parameters.AddWithValue("pcheckdt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    oComm.Parameters.AddWithValue("pgodown", "")
                    oComm.Parameters.AddWithValue("plotno", "")
                    oComm.Parameters.AddWithValue("pterms", "")
                    ' The piece and quantity totals come from GetTotalPCS and GetTotalQTY when the
                    ' save runs, not from stored fields.
                    oComm.Parameters.AddWithValue("ptot_pcs", GetTotalPCS())
                    oComm.Parameters.AddWithValue("ptot_qty", GetTotalQTY())
                    oComm.Parameters.AddWithValue("pEXCNG_AMT", 0)
                    oComm.Parameters.AddWithValue("pEXCNG_RATE", 0)
                    oComm.Parameters.AddWithValue("pTAX_TYPE", "")
                    oComm.Parameters.AddWithValue("pINV_TYPE", "")
                    oComm.Parameters.AddWithValue("pact_recamt", GetNETAMOUNT())
                    oComm.ExecuteNonQuery()
                    Return True
                End Using
            End If
        Catch ex As Exception
            UpdateBillMaster = False
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            ' This runs even after the early Return inside Using, so the cursor is always
            ' restored.
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Returns True unless an exception occurs, including when no grid row has an item code. Rows
    ''' inserted before a failure stay inserted, because each row runs its own ExecuteNonQuery.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        SaveBillTransactions = True
        Dim FunctionName As String = ""
        Dim ColIndex As Integer = 0
        Dim TrnsColArr() As String
        Dim ColName As String
        Dim oParamName As String
        Dim DataTypeName As String
        Dim ColDescPruned As Boolean = False
        ' Column name and data type rows for ctrans are fetched once per call. They are then
        ' pruned to the columns the grid does not supply.
        Dim ColDesc As DataRowCollection = Services.GetSchema("ctrans", Services.GetConnectedDatabaseName, CONN).Tables(0).Rows
        Dim BTRANSID As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor


            FunctionName = "Insert_ctrans"

            ' This runs before any insert, so the bill's lines are always written fresh from the
            ' grid instead of being matched row by row.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan, NewBillMasterTransID, COMPANY_ID, CONN, 0)

            Using oComm As New MySqlCommand("Insert_ctrans", CONN)

                oComm.CommandTimeout = CONN.ConnectionTimeout
                oComm.CommandType = CommandType.StoredProcedure
                With oComm
                    ' Starts at 1, so grid row 0 is never saved.
                    For RowIndex As Integer = 1 To flx_Entry.Rows.Count - 1

                        ' Rows without a positive ItemCode, such as a blank trailing row, are
                        ' skipped and consume no parameters.
                        If Val(flx_Entry(RowIndex, "ItemCode")) > 0 Then


                            ' Every grid column becomes a parameter named "p" plus its uppercased
                            ' name. Grid column names must therefore match Insert_ctrans parameter
                            ' names.
                            For ColumnIndex As Integer = 0 To flx_Entry.Cols.Count - 1
                                ColName = flx_Entry.Cols(ColumnIndex).Name.Trim().ToUpper
                                If IsDBNull(flx_Entry(RowIndex, ColName)) Or IsNothing(flx_Entry(RowIndex, ColName)) Then
                                    ' For an empty cell, the second ";"-separated field of the
                                    ' schema info gives the type. Its first three letters choose
                                    ' the default: INT, DOU or TIN give 0, VAR or CHA give an
                                    ' empty string, and DAT gives a fixed date. Any other type
                                    ' adds no parameter.
                                    TrnsColArr = Services.GetSchemaInfo("ctrans", ColName, CONN).Split(";")
                                    DataTypeName = Mid(TrnsColArr(1), 1, 3).ToUpper()
                                    If DataTypeName = "int".ToUpper() Or DataTypeName = "dou".ToUpper() Or DataTypeName = "tin".ToUpper() Then
                                        .Parameters.AddWithValue("p" & ColName, 0)
                                    ElseIf DataTypeName = "var".ToUpper() Or DataTypeName = "cha".ToUpper() Then
                                        .Parameters.AddWithValue("p" & ColName, "")
                                    ElseIf DataTypeName = "dat".ToUpper() Then
                                        .Parameters.AddWithValue("p" & ColName, Format(DateTime.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End If
                                Else
                                    ' Descriptions are cut with Mid to 40 characters for Desc1 and
                                    ' 90 for Desc2. For example, a 55-character Desc1 is saved as
                                    ' its first 40.
                                    If ColName.ToUpper = "Desc1".ToUpper Then
                                        .Parameters.AddWithValue("p" & ColName, Mid(flx_Entry(RowIndex, ColName), 1, 40))
                                    ElseIf ColName.ToUpper = "Desc2".ToUpper Then
                                        .Parameters.AddWithValue("p" & ColName, Mid(flx_Entry(RowIndex, ColName), 1, 90))
                                    Else
                                        .Parameters.AddWithValue("p" & ColName, flx_Entry(RowIndex, ColName))
                                    End If

                                End If
                            Next

                            ' Pruning happens only once, on the first row that is saved. Every column added for that row
                            ' removes its schema row, so afterwards ColDesc holds only ctrans
                            ' columns without a grid column. Later rows reuse that list.
                            If Not ColDescPruned Then


                                ' Each parameter name, minus its leading "p", is compared with the
                                ' schema rows and every match is removed. The index only advances
                                ' when nothing is removed, because Remove shifts the following
                                ' rows down.
                                For ParamIndex As Integer = 0 To .Parameters.Count - 1

                                    oParamName = Mid(.Parameters(ParamIndex).ParameterName, 2, .Parameters(ParamIndex).ParameterName.Length).Trim().ToUpper()
                                    ColIndex = 0
                                    While ColIndex <= (ColDesc.Count - 1)
                                        If ColDesc(ColIndex).Item("ColName").ToString().Trim().ToUpper() = oParamName Then
                                            ColDesc.Remove(ColDesc(ColIndex))
                                        Else
                                            ColIndex += 1
                                        End If
                                    End While
                                Next
                                ColDescPruned = True
                            End If

                            ' Whatever ctrans columns remain are not in the grid. They get values
                            ' computed here or a type default, so the procedure always receives a
                            ' full parameter set.
                            For TmpColIndex As Integer = 0 To ColDesc.Count - 1
                                Select Case ColDesc(TmpColIndex).Item("ColName").ToString().Trim().ToUpper()
                                    Case "TrnasID".ToUpper()
                                        ' The line key is the bill ID padded to 12 digits, a dot,
                                        ' then the row index padded to 3. For example, bill 57,
                                        ' row 2 gives "000000000057.002". It is also written back
                                        ' to the grid's BTRANID cell.
                                        BTRANSID = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) & "." & Format(RowIndex, Replace(Space(3), " ", "0"))
                                        .Parameters.AddWithValue("p" & "TrnasID", BTRANSID)
                                        flx_Entry(RowIndex, "BTRANID") = BTRANSID : Continue For
                                    Case "BillTransID".ToUpper()
                                        .Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID) : Continue For
                                    Case "CompanyID".ToUpper()
                                        .Parameters.AddWithValue("p" & "CompanyID", COMPANY_ID) : Continue For
                                    Case "MENU_TYPE".ToUpper()
                                        .Parameters.AddWithValue("p" & "MENU_TYPE", MENU_TYPE) : Continue For
                                    Case "PQty".ToUpper()
                                        ' GetDataDisplay reads the shown text, so Val parses the
                                        ' formatted quantity. Text that does not start with a
                                        ' number gives 0.
                                        .Parameters.AddWithValue("p" & "PQty", Val(flx_Entry.GetDataDisplay(RowIndex, "Qty"))) : Continue For
                                    Case "PPcs".ToUpper()
                                        ' If the grid has no pcs column, PPcs is saved as 0.
                                        If FindColumn("pcs") >= 0 Then .Parameters.AddWithValue("p" & "PPcs", Val(flx_Entry.GetDataDisplay(RowIndex, "pcs"))) Else .Parameters.AddWithValue("p" & "PPcs", 0) : Continue For
                                    Case "PARTY_ID"
                                        .Parameters.AddWithValue("p" & "PARTY_ID", Val(txt_Account.Tag)) : Continue For
                                    Case "billDt".ToUpper()
                                        .Parameters.AddWithValue("p" & "billDt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd")) : Continue For
                                    Case Else
                                        ' Uses the same three-letter type defaults as the
                                        ' empty-cell branch above, read from the DataType field of
                                        ' the schema row.
                                        DataTypeName = Mid(ColDesc(TmpColIndex).Item("DataType"), 1, 3).ToString().ToUpper()
                                        If DataTypeName = "int".ToUpper() Or DataTypeName = "dou".ToUpper() Or DataTypeName = "tin".ToUpper() Then
                                            .Parameters.AddWithValue("p" & ColDesc(TmpColIndex).Item("ColName"), 0)
                                        ElseIf DataTypeName = "var".ToUpper() Or DataTypeName = "cha".ToUpper() Then
                                            .Parameters.AddWithValue("p" & ColDesc(TmpColIndex).Item("ColName"), "")
                                        ElseIf DataTypeName = "dat".ToUpper() Then
                                            .Parameters.AddWithValue("p" & ColDesc(TmpColIndex).Item("ColName"), Format(DateTime.Parse("26/05/1979"), "yyyy/MM/dd"))
                                        End If
                                End Select
                            Next
                            .ExecuteNonQuery()
                            ' The one command is reused for every row, so its parameters are
                            ' cleared after each insert before the next row adds its own.
                            .Parameters.Clear()
                            SaveBillTransactions = True

                        End If
                    Next

                End With


            End Using
        Catch ex As Exception
            SaveBillTransactions = False
            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            ColDesc = Nothing
            TrnsColArr = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub txt_VucherNo_Validating(sender As Object, e As CancelEventArgs) Handles txt_VucherNo.Validating
        Dim CountID As Integer
        ' CountID holds the EntryExist result for the same filter used below. If the user chooses
        ' to load, it becomes txt_bill.Tag, the key PrepareToLoadBill reads.
        CountID = Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag), CONN, False)
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be provided.")
            Exit Sub
        End If

        ' Val gives 0 for text like "abc" as well as "0", so both are reported as not a valid
        ' numeral.
        If Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be a valid numeral Greater than Zero.")
            Exit Sub
        End If

        ' The duplicate check is scoped to this company and menu type and excludes the bill now
        ' open (TrnasID taken from txt_bill.Tag). Re-validating the current voucher therefore does
        ' not flag itself.
        If Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag), CONN, False) Then
            If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Reservations held for this form are released before it switches to the other
                ' bill.
                Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, CONN)
                Services.ReleaseEditModeReserveations(CInt(Me.Tag), _DSERIAL, MENU_TYPE, CONN)
                txt_bill.Tag = CountID
                ' LOADING stays True while the other bill's values fill the controls.
                LOADING = True
                PrepareToLoadBill()
                LOADING = False
            Else
                ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & vbNewLine & "A Voucher, with this number already exist.")
            End If
        Else
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub
    Private Sub txt_Bill_Validating(sender As Object, e As CancelEventArgs) Handles txt_bill.Validating
        Dim TmpBillArr() As String
        ' The bill text is rebuilt from the first two ";"-separated parts that SetBillStyleOrder
        ' returns, and the rebuilt text is what gets checked and saved.
        TmpBillArr = Services.SetBillStyleOrder(txt_bill.Text).Split(";")
        txt_bill.Text = TmpBillArr(0) & TmpBillArr(1)

        If txt_bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_bill, "Invalid Bill Number reference." & vbNewLine & "Bill Number should be provided.")
            Exit Sub
        End If
        ' Bill references must be unique per account and menu type, excluding the open bill.
        ' Backslashes and quotes are doubled so the text fits inside the quoted SQL literal.
        If Services.EntryExist("billmaster", "AcTrnasID=" & Val(txt_Account.Tag) & " AND Bill='" & txt_bill.Text.Replace("\", "\\").Replace("'", "''") & "' AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag), Nothing, False) Then
            ErrProvdr.SetError(txt_bill, "Ambiguous Bill reference detected." & vbNewLine & "A Bill, with this reference already exist.")
            Exit Sub
        Else
            ' A blank challan defaults to the accepted bill reference.
            If txt_challan.Text.Trim.Length = 0 Then
                txt_challan.Text = txt_bill.Text.Trim
            End If
            ErrProvdr.SetError(txt_bill, "")
        End If
    End Sub

    Private Sub txtmsk_Date_Validating(sender As Object, e As CancelEventArgs) Handles txtmsk_Date.Validating
        If VALIDATOR.ValidateTrasactionDate(txtmsk_Date.Text, COMPANY_ID, CONN, MENU_TYPE, True, False, True) = False Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid Date.")
        Else
            ' A valid bill date is copied into the LR date and challan date boxes, so those follow
            ' the bill date unless edited afterwards.
            txt_msk_lrdate.Text = txtmsk_Date.Text
            txtmsk_chDate.Text = txtmsk_Date.Text
            ErrProvdr.SetError(txtmsk_Date, "")
        End If
    End Sub

    Private Sub txt_MainAc_Validating(sender As Object, e As CancelEventArgs) Handles txt_MainAc.Validating
        ' Blank text and a zero key are reported separately. Text can be typed without an account
        ' being picked, which leaves the Tag key at 0.
        If txt_MainAc.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Menu account can't be blank.")
        Else
            If Val(txt_MainAc.Tag) = 0 Then
                ErrProvdr.SetError(txt_MainAc, "Invalid Menu account Key.")
            Else
                ErrProvdr.SetError(txt_MainAc, "")
            End If
        End If
    End Sub
    Private Sub txt_Account_Validating(sender As Object, e As CancelEventArgs) Handles txt_Account.Validating
        If txt_Account.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Account, "Sale Order account can't be blank.")
        Else
            If Val(txt_Account.Tag) = 0 Then
                ErrProvdr.SetError(txt_Account, "Invalid Sale Order account Key.")
            Else
                ErrProvdr.SetError(txt_Account, "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the bill keyed by txt_bill.Tag in three steps: master, lines, then add/less entries.
    ''' Each step runs only if the one before it succeeded. Returns True and sets EDIT_MODE only
    ''' when all three succeed; otherwise it names the failed step in a message and returns False.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            ' EDIT_MODE starts False so a partial load is never treated as an editable bill.
            EDIT_MODE = False
            lbl_process.Text = "Loading..."
            pic_proc.Visible = True
            btn_Save.Enabled = False
            btn_Print.Enabled = False
            btn_Refresh.Enabled = False
            btn_Next.Enabled = False
            btn_Previous.Enabled = False
            btn_Close.Enabled = False
            btn_copybill.Enabled = False
            chkbx_moving.Enabled = False
            _VOUCHERCLEARED = False

            ' DoEvents lets the "Loading..." label, the progress picture and the disabled buttons
            ' repaint before the loads run.
            Application.DoEvents()
            LOADING = True
            If LoadBillMaster(CInt(txt_bill.Tag)) Then
                If LoadBillTransactions(CInt(txt_bill.Tag)) Then
                    If LoadBillAddLessTrasactions(CInt(txt_bill.Tag)) Then
                        EDIT_MODE = True
                        ' Next and Previous are re-enabled only here, on the success path; the
                        ' Finally block does not touch them.
                        ManagePreNextButns()
                        txt_bill.Focus()
                        Return True
                    Else
                        MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbNewLine & "Bill Voucher " & txt_bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            PrepareToLoadBill = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            ' Runs on success, failure or exception, so the form is never left with its buttons
            ' disabled or LOADING still True.
            btn_Save.Enabled = True
            btn_Print.Enabled = True
            btn_Refresh.Enabled = True
            btn_Close.Enabled = True
            btn_copybill.Enabled = True
            chkbx_moving.Enabled = True
            lbl_process.Text = ""
            pic_proc.Visible = False
            Application.DoEvents()
            btn_Save.Enabled = True
            LOADING = False
            Me.Cursor = Cursors.Default
        End Try
    End Function


End Class
