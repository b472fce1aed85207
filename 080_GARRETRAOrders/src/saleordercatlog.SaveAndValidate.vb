' Saves a sale order from this form and loads its add/less charges back into the grid.
' btn_Save_Click drives the save: it runs the blocked-party checks, then ValidateEntries, which
' re-runs the field validators and reads their ErrProvdr messages. It then runs CheckALRates over
' flx_AddLess, followed by the pending-days, VAT and credit-limit checks. The button caption picks
' the mode: an insert goes through SaveInBillMaster, and an update changes the bill whose ID is in
' txt_Bill.Tag. Either way, the catalog, reference-account, transaction, add/less and alias writes
' follow in a fixed order. LoadBillAddLessTrasactions refills flx_AddLess from stored rows,
' matching each column to the grid by name.
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region " Load Bill Transactions AddLess Transaction "


    '17-3-2020
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        ' Returns True both when rows were loaded and when the bill has none; it returns False
        ' only when an exception is caught during filling.
        Dim _Result As Boolean = False
        Dim dsX_ As New DataSet
        ' Only table 0 of the returned set is read, and its column names decide where each value
        ' lands, because each name is looked up in the grid through CompareEPTColumns.
        dsX_ = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn)
        Dim dtTrans As New DataTable
        dtTrans = dsX_.Tables(0)
        Dim I As Integer = 0
        Dim TempCell As C1.Win.C1FlexGrid.CellRange
        Dim BillAddLess_Transactions As DataRow
        Dim ColumnNames As DataColumn
        Dim _ColIndex As Integer = 0
        Dim splitter() As String

        Try
            If dtTrans.Rows.Count > 0 Then
                With flx_AddLess
                    ' Redraw stays off while the grid fills, and the Finally block turns it back
                    ' on, so the grid repaints even after an error.
                    .Redraw = False
                    ' Setting Rows.Count to 1 keeps only header row 0 and drops earlier rows, so I
                    ' (starting at 0, bumped after each Rows.Add) always matches the index of the
                    ' row just added.
                    .Rows.Count = 1
                    For Each BillAddLess_Transactions In dtTrans.Rows
                        ' The first ';'-separated part of Expression is compared with "OnAmount"
                        ' further down. An empty Expression still yields one empty element, so
                        ' splitter(0) always exists.
                        splitter = BillAddLess_Transactions("Expression").ToString.Split(CChar(";"))
                        .Rows.Add()
                        I = I + 1
                        For Each ColumnNames In dtTrans.Columns
                            ' A negative index means the data column has no matching grid column,
                            ' so its value is skipped.
                            _ColIndex = CompareEPTColumns(flx_AddLess, ColumnNames.ColumnName)
                            If _ColIndex >= 0 Then
                                If ColumnNames.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' SrNo is shown as two digits with a trailing dot, so 7
                                    ' becomes "07." and 12 becomes "12.". A null SrNo shows 0.
                                    .Item(I, _ColIndex) = If(IsDBNull(BillAddLess_Transactions(ColumnNames.ColumnName)), 0, IIf(BillAddLess_Transactions(ColumnNames.ColumnName) < 10, "0" & BillAddLess_Transactions(ColumnNames.ColumnName) & ".", BillAddLess_Transactions(ColumnNames.ColumnName) & "."))

                                ElseIf ColumnNames.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' PostInAccount has three states: "1" is checked, "-1" gets no
                                    ' checkbox and a shaded cell, and any other value is
                                    ' unchecked.
                                    If BillAddLess_Transactions(ColumnNames.ColumnName) = "1" Then
                                        .SetCellCheck(I, _ColIndex, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    ElseIf BillAddLess_Transactions(ColumnNames.ColumnName) = "-1" Then
                                        .SetCellCheck(I, _ColIndex, C1.Win.C1FlexGrid.CheckEnum.None)
                                        TempCell = .GetCellRange(I, _ColIndex)
                                        TempCell.StyleNew.BackColor = _bckColor
                                    Else
                                        .SetCellCheck(I, _ColIndex, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    End If
                                ElseIf ColumnNames.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    ' OutPutAmount gets the same _bckColor shading used on the
                                    ' Amount cell, and null shows as 0.
                                    .Item(I, _ColIndex) = IIf(IsDBNull(BillAddLess_Transactions(ColumnNames.ColumnName)), 0, BillAddLess_Transactions(ColumnNames.ColumnName))
                                    TempCell = .GetCellRange(I, _ColIndex)
                                    TempCell.StyleNew.BackColor = _bckColor
                                ElseIf ColumnNames.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(I, _ColIndex) = IIf(IsDBNull(BillAddLess_Transactions(ColumnNames.ColumnName)), "", BillAddLess_Transactions(ColumnNames.ColumnName))
                                    ' The comparison ignores case. It shades the fixed
                                    ' flxALCols.OnAmount column, not _ColIndex, whenever the
                                    ' expression's first part is anything other than "OnAmount".
                                    If splitter(0).ToUpper <> "OnAmount".ToUpper Then
                                        TempCell = .GetCellRange(I, flxALCols.OnAmount)
                                        TempCell.StyleNew.BackColor = _bckColor
                                    End If
                                    If BillAddLess_Transactions(ColumnNames.ColumnName).ToString.ToUpper = "tds".ToUpper Then
                                    End If
                                ElseIf ColumnNames.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' The amount always shows three decimals: 12.5 becomes
                                    ' "12.500", and null gives "0.000".
                                    .Item(I, _ColIndex) = Format(Val(IIf(IsDBNull(BillAddLess_Transactions(ColumnNames.ColumnName)), 0, BillAddLess_Transactions(ColumnNames.ColumnName))), "0.000")
                                    TempCell = .GetCellRange(I, _ColIndex)
                                    TempCell.StyleNew.BackColor = _bckColor
                                Else
                                    ' Any other matched column is copied as it is, with DBNull
                                    ' shown as 0.
                                    .Item(I, _ColIndex) = IIf(IsDBNull(BillAddLess_Transactions(ColumnNames.ColumnName)), 0, BillAddLess_Transactions(ColumnNames.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .Redraw = True
                    _Result = True
                End With
            Else
                'There are no Add/Less tranasctions in the Bill.Need to return True.
                flx_AddLess.Rows.Count = 1
                _Result = True
            End If
        Catch ex As Exception
            _Result = False
            ' The error is reported under this method's name, and the caller receives False.
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            TempCell = Nothing
            flx_AddLess.Redraw = True
                dsX_.Dispose()
                dtTrans.Dispose()
                BillAddLess_Transactions = Nothing
        End Try
        Return _Result
    End Function

#End Region

#Region " Check if Rate of AddLess transactions is Valid or Not "

    ''' <summary>
    ''' Returns the grid row of the first add/less line that has TransID &gt; 0 but a Rate/Amount
    ''' &lt;= 0, or 0 when every such line is valid. For example, if row 3 has TransID 5 and a blank
    ''' rate, Val("") gives 0 and the function returns 3. Rows with no TransID are ignored. If an
    ''' exception is caught it is reported and 0 is returned, which the caller treats as valid.
    ''' </summary>
    Private Function CheckALRates() As Integer
        Dim _Result As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor

            With flx_AddLess
                Dim I As Integer = 1
                ' Starts at 1 to skip the header row. Exit For makes the warning appear only once,
                ' for the first bad row.
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, flxALCols.TransID)) > 0 Then
                        If Val(.Item(I, flxALCols.RateAmount)) <= 0 Then
                            MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            _Result = I
                            Exit For

                        End If
                    End If
                Next
            End With


        Catch ex As Exception
            Exceptions(ex.Message, "CheckALRates")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return _Result
    End Function

#End Region

#Region " Validate Entries "

    ''' <summary>
    ''' The Validating handlers are called directly with Nothing as the event args so that each
    ''' ErrProvdr message reflects the current text. Any non-empty message on the checked controls
    ''' makes the result False.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Dim _Result As Boolean = True
        Try
            ' txt_MainAc_Validating runs for both txt_MainAc and txt_Account, but only
            ' txt_Account's error is tested below.
            txt_MainAc_Validating(txt_MainAc, Nothing)
            txt_MainAc_Validating(txt_Account, Nothing)
            txt_Bill_Validating(txt_Bill, Nothing)
            txtmsk_Date_Validating(txtmsk_Date, Nothing)
            txt_VucherNo_Validating(txt_VucherNo, Nothing)
            If ErrProvdr.GetError(txt_Account) <> "" Then  ''Validate Account.
                _Result = False
            ElseIf ErrProvdr.GetError(txt_Bill) <> "" Then
                _Result = False
            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                _Result = False
            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                _Result = False
            ElseIf flx_Entry.Rows.Count <= 1 Then
                _Result = False

            Else
                _Result = True
            End If
        Catch ex As Exception
            _Result = False
            Exceptions(ex.Message, "ValidateEntries")
        End Try
        Return _Result
    End Function

#End Region

#Region " Save Button Click "

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            ' The broker code comes from the UserData of row 0 of flx_Misc_Defalt, and Val turns a
            ' non-numeric value into 0.
            Me._BrokerCode = CInt(Val(flx_Misc_Defalt.Rows(0).UserData))
            ' The account and then the broker are checked for a block, and a blocked party stops
            ' the save before any validation.
            If _ComnFunc.IsBlockedParty(CInt(Val(txt_Account.Tag)), True, conn) = True Then
                Exit Sub
            End If
            If _ComnFunc.IsBlockedParty(Me._BrokerCode, False, conn) = True Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            If ValidateEntries() = False Then
                MessageBox.Show("Invalid entries found. Check the entries, including Item details.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Both buttons are disabled to prevent a second click during the save. Every Exit Sub
            ' below still runs the Finally block, which re-enables them.
            btn_Save.Enabled = False
            btn_Close.Enabled = False


            ' When a row is invalid, the grid cursor moves to that row's RateAmount cell.
            ' CheckALRates has already shown the warning.
            Dim _InvalidALRow As Integer = CheckALRates()
            If _InvalidALRow > 0 Then
                flx_AddLess.Row = _InvalidALRow
                flx_AddLess.Col = flxALCols.RateAmount
                Exit Sub
            End If

          
            ' The schema of DATA_SAVING_TABLE in the connected database is reloaded only when
            ' SchemaDataTable already holds a table.
            If Not IsNothing(SchemaDataTable) Then
                    Dim ds As New DataSet
                    ds = Services.GetSchema(DATA_SAVING_TABLE, Services.GetConnectedDatabaseName, conn)
                    SchemaDataTable = ds.Tables(0)
                End If

                Dim _NoOfDays As Integer = 0
                ' When the party has bills pending beyond the day limit, _90daysfrm is shown with
                ' _NoOfDays, and the save continues only if xShow returns True.
                If _ComnFunc.IsBillPendingDaysOverDays(True, CInt(Val(txt_Account.Tag)), conn, Me._CompanyID, _AcYear, _NoOfDays, 0) Then
                    Dim frmX As New GARRETRA.Common._90daysfrm
                    If Not frmX.xShow(Me.MdiParent, _NoOfDays) Then Exit Sub
                End If
                ' ITEMWISE_VAT_POSTING is forced to False unless VAT is enabled and item-wise VAT
                ' is on. When it is False, SaveItemwise_AL is skipped further down.
                If APP_OPTIONS.CO_ENBL_VAT = "1" Then

                    If ITEMWISE_VAT Then VATSummery() Else ITEMWISE_VAT_POSTING = False
                Else
                    ITEMWISE_VAT_POSTING = False
                End If

                ' The current NET_AMOUNT is stored in ACTUAL_NET_AMOUNT and checked against the
                ' party's credit limit, and the save stops if the limit is exceeded.
                Dim ACTUAL_AMOUNT As Double = NET_AMOUNT
                ACTUAL_NET_AMOUNT = NET_AMOUNT
            If (_ComnFunc.IsCreditLimitExceeded(CType(Me, Form), CInt(Val(txt_Account.Tag)), Me._UserID, conn, ACTUAL_AMOUNT, False, CInt(Val(txt_Bill.Tag)), Me._mnuType)) Then
                Exit Sub
            End If

            ' Only the exact caption "&Save [Ctrl+S]" means insert. Any other caption updates the
            ' bill whose ID is in txt_Bill.Tag.
            If btn_Save.Text = "&Save [Ctrl+S]" Then
                    Dim _PrivState As Boolean
                    Using UM As New GARRETRA.Users.Privileges
                        ' The insert privilege for this menu is checked only in the insert branch.
                        _PrivState = UM.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Insert, conn)
                        If _PrivState = False Then
                            MessageBox.Show("You don't have any permission to make the sale Order.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End Using
                    ShowProcess(True, "Saving. Please wait..")
                    ' A positive return is the new bill ID, and each follow-up billmaster update
                    ' below uses it as TrnasID.
                    Dim _NewTransID As Integer = SaveInBillMaster(CInt(txt_Account.Tag), CInt(Me.Tag))
                    If _NewTransID > 0 Then
                    If CATLOG_ENBL = True Then
                        ' Text values pass through EscapeString and numeric fields through Val, so
                        ' non-numeric input is stored as 0. With the catalog disabled, the catalog
                        ' fields are reset to blank or zero while TARIFNO is still saved.
                        Services.ExecuteQuery("Update billmaster set CATYPE='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_CATLOG.Text) & "', CATID=" & Val(TXT_BARCODE.Text) & ",CAT_PCS=" & Val(TXT_PCS.Text) & ",CAT_QTY=" & Val(TXT_QTY.Text) & ",RATE_LVL=" & Val(CMB_RATE_LVL.Text) & ",TARIFNO='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_TARIF.Text) & "'  where (TrnasID=" & _NewTransID & "); commit;", True, conn)
                    Else
                        Services.ExecuteQuery("Update billmaster set CATYPE=' ', CATID=" & CInt(0) & ",CAT_PCS=" & CInt(0) & ",CAT_QTY=" & CInt(0) & ",RATE_LVL=" & CInt(0) & ",TARIFNO='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_TARIF.Text) & "' where (TrnasID=" & _NewTransID & "); commit;", True, conn)
                    End If
                    ' The reference account ID is taken from TXT_REFAC.Tag.
                    Services.ExecuteQuery("update billmaster set refacid=" & Val(TXT_REFAC.Tag) & " where (TrnasID=" & _NewTransID & ");", True, conn)
                        ' The steps run as a chain: item transactions, then add/less lines, then
                        ' AL_ITEM_DEC removal, item-wise add/less, alias and challan clearance. A
                        ' failure at any stage is reported and the form closes.
                        If SaveBillTransactions(_NewTransID) Then
                            If SaveBillAddLessTransactions(_NewTransID) Then
                                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AL_ITEM_DEC, _NewTransID, _CompanyID, conn, 0)
                                If ITEMWISE_VAT_POSTING Then SaveItemwise_AL(_NewTransID)
                            UpdateAlias(_NewTransID)
                            CheckChallanClrearance()

                                ClearCartonEntry(False)
                                ClearYarnCarton(False)

                                ' After printing, the item list is refreshed and the voucher
                                ' reservation held for this form's Tag and _DSerial is released.
                                ' The form is then reset for a new bill, keeping the party when
                                ' REPEAT_PARTY_ACCOUNT is set.
                                PrintCall(_NewTransID, True)


                                RefreshAllData(EumRefresh.ItemList)

                                Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSerial, conn)

                                PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                            Else
                                Exceptions("Could not Save Bill Add/Less Transactions.", "SaveBillAddLessTransactions")
                                Me.Close()
                            End If
                        Else
                            Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions")
                            Me.Close()
                        End If
                    Else
                        Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster")
                        Me.Close()
                    End If
                Else
                    ' An update is refused when IsInvoiceGenerated returns True.
                    If IsInvoiceGenerated() Then
                        Exit Sub
                    End If

                    ShowProcess(True, "Updating. Please wait..")
                    If UpdateBillMaster(CInt(txt_Bill.Tag)) Then
                    If CATLOG_ENBL = True Then
                        ' In this branch CATID is read from TXT_BARCODE.Tag rather than its Text,
                        ' and TARIFNO is not written.
                        Services.ExecuteQuery("Update billmaster set CATYPE='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_CATLOG.Text) & "', CATID=" & Val(TXT_BARCODE.Tag) & ",CAT_PCS=" & Val(TXT_PCS.Text) & ",CAT_QTY=" & Val(TXT_QTY.Text) & ",RATE_LVL=" & Val(CMB_RATE_LVL.Text) & " where (TrnasID=" & txt_Bill.Tag & ");", True, conn)

                    Else
                        Services.ExecuteQuery("Update billmaster set CATYPE=' ', CATID=" & CInt(0) & ",CAT_PCS=" & CInt(0) & ",CAT_QTY=" & CInt(0) & ",RATE_LVL=" & CInt(0) & " where (TrnasID=" & txt_Bill.Tag & ");", True, conn)

                    End If
                    Services.ExecuteQuery("update billmaster set refacid=" & Val(TXT_REFAC.Tag) & " where (TrnasID=" & txt_Bill.Tag & ");", True, conn)

                    If SaveBillTransactions(CInt(txt_Bill.Tag)) Then
                            If SaveBillAddLessTransactions(CInt(txt_Bill.Tag)) Then
                                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AL_ITEM_DEC, CInt(txt_Bill.Tag), _CompanyID, conn, 0)
                                If ITEMWISE_VAT_POSTING Then SaveItemwise_AL(CInt(txt_Bill.Tag))
                            UpdateAlias(CInt(txt_Bill.Tag))
                            CheckChallanClrearance()


                            ClearCartonEntry(False)
                            ClearYarnCarton(False)

                            RefreshAllData(EumRefresh.ItemList)
                            ' BILL_MOVE_SELECTED_ACTION decides what happens after an update:
                            ' "MOVE_NEXT" and "MOVE_PREVIOUS" load the neighbouring bill, and any
                            ' other value closes the form.
                            Select Case BILL_MOVE_SELECTED_ACTION
                                Case "MOVE_NEXT"
                                    MoveNext()
                                Case "MOVE_PREVIOUS"
                                    MovePrevious()
                                Case Else
                                    Me.Close()
                            End Select
                        Else
                                Exceptions("Could not Update Bill Add/Less Transactions.", "SaveBillAddLessTransactions")
                                Me.Close()
                            End If
                        Else
                            Exceptions("Could not Update Bill Transactions.", "SaveBillTransactions")
                            Me.Close()
                        End If
                    Else
                        Exceptions("Could not Update Bill Master.", "SaveInBillMaster")
                        Me.Close()
                    End If
                End If
            Catch ex As Exception
            Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            ' Runs on every exit path, including the early Exit Sub calls, so the buttons,
            ' progress display and cursor are always restored.
            btn_Save.Enabled = True
            btn_Close.Enabled = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region " UpdateAlias "

    ''' <summary>
    ''' Copies _PARTYNAME and _PARTYADD into the bill's alias columns, storing Nothing as an empty
    ''' string and escaping both. Errors are reported but not rethrown, so the rest of the save
    ''' still runs.
    ''' </summary>
    Private Sub UpdateAlias(ByVal billid As Integer)
        Dim _Str As String = ""
        Try

            _Str = "update billmaster set alias='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_PARTYNAME, "")) & "',alias_add='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_PARTYADD, "")) & "' where (TrnasID=" & billid & ");commit;"
            Services.ExecuteQuery(_Str, True, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateAlias")
        End Try
    End Sub

#End Region

#Region " Txt VoucherNo Validating "

    ''' <summary>
    ''' Sets the ErrProvdr message that ValidateEntries reads. Because it never uses e, it can be
    ''' called with Nothing. Empty text and text where Val gives 0 (such as "0" or "abc") are
    ''' rejected before the database is asked.
    ''' </summary>
    Private Sub txt_VucherNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be a valid numeral Greater than Zero.")
        Else
            Dim _Result As Integer = 0
            ' The current bill ID from txt_Bill.Tag is passed along with the number, company and
            ' menu. A result of -1 marks the number invalid, and any other result clears the
            ' error.
            _Result = CInt(_ComnFunc.CheckDuplicateVoucher(CInt(Val(txt_VucherNo.Text)), Me._CompanyID, Me._mnuType, Me._parantMenu, CInt(Val(txt_Bill.Tag)), conn))
            If _Result > 0 Then
                ErrProvdr.SetError(txt_VucherNo, "")
            ElseIf _Result = -1 Then
                '' Previous Voucher Number Not Found. 
                ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number.")
            Else
                ErrProvdr.SetError(txt_VucherNo, "")
            End If
        End If
    End Sub

#End Region

#Region " Gets Broker ID "

    ''' <summary>
    ''' Takes the first ';'-separated part of the service's reply as the broker ID, with Int
    ''' dropping any fraction, so "12.7;x" gives 12. A non-numeric first part is reported and 0 is
    ''' returned. The service call sits outside the Try, so its exceptions reach the caller.
    ''' </summary>
    Private Function GetBrokerID(ByVal BrokerName As String) As Integer
        Dim _Result As Integer = 0
        Dim Resulter() As String = Services.GetBrokerTransactionID(BrokerName, CInt(txt_Account.Tag), conn).Split(CChar(";"))
        Try
            _Result = CInt(Int(Resulter(0)))
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerID")
        End Try
        Return _Result
    End Function

#End Region


End Class
