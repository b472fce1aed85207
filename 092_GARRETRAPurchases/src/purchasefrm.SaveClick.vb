' Saves a purchase bill from the form, either as a new voucher or as an update of the bill already
' loaded, and also checks the voucher number as it is typed and looks up broker IDs. The save
' handler runs its guard checks first: company closed, voucher locked or fixed, entry validation,
' TDS, tax and invoice type, add/less rates, HSN, credit limit and privilege. It then writes the
' bill master, item lines, add/less lines, their GARRETRA postings, round-off, optional item-wise
' VAT and GST accounts, in a nested order where each step runs only after the previous one reports
' success. The bill's transaction ID comes from SaveInBillMaster for a new bill and from
' txt_Bill.Tag for an update. The voucher-number validator can move txt_Bill.Tag to another
' existing bill and load it.
Imports System.Drawing.Printing
Imports GARRETRA.Common
Imports GARRETRA.Options
Imports GARRETRA.Common.comfunc
Imports C1.Win.C1FlexGrid
Imports System.Linq
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.TaxBands
Imports GARRETRA.Users
Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Save button's caption picks the branch: the exact text "&amp;Save [Ctrl+S]" means add,
    ''' and any other caption means modify the bill in txt_Bill.Tag. Both branches write in the same
    ''' order. They differ in where the ID comes from, the status sent to
    ''' SaveGARRETRABillTransactions ("@" on update), the log action, and what follows a successful
    ''' save.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' Write-off flag passed to SaveInBillMaster and SaveGARRETRABillTransactions. It stays "0"
        ' unless CO_PUR_ASK_BILL_CLEAR is "1" and the user answers Yes.
        Dim sStatus As String = "0"
        ' Created up front so the Finally block has something to dispose even when an early check
        ' exits.
        Dim dt As New DataTable
        Try
            ' These three checks end the save without a message from this method. Text in a Tag
            ' that Val cannot read as a number gives 0.
            If _ComnFunc.IsCompanyClosed(Services.GetConnectedDatabaseName, _CompanyID, conn) Then
                Exit Sub
            End If
            If _ComnFunc.IsVoucherLocked(Val(txt_Bill.Tag), conn, _CompanyID, _AcYear) Then
                Exit Sub
            End If
            If _ComnFunc.IsFixedVoucher(Val(txt_Bill.Tag), _mnuType, _CompanyID, conn) Then
                Exit Sub
            End If
            ' Every exit below is inside the Try, so the Finally block always puts the cursor
            ' back.
            Cursor = Cursors.WaitCursor
            If Not ValidateEntries() Then
                MessageBox.Show("Invalid entries found. Check your entries, including Item details.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Answering No to the TDS prompt for the chosen account cancels the save.
            If Services.TDSConfirmation(Val(txt_Account.Tag), flx_AddLess, conn) = Windows.Forms.DialogResult.No Then Exit Sub

            If TAX_TYPE_ENABLE And cmb_taxtype.Text.Trim.Length = 0 Then
                MessageBox.Show("Tax Type should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cmb_taxtype.Focus()
                Exit Sub
            End If
            If INV_TYPE_ENABLE And cmb_invtype.Text.Trim.Length = 0 Then
                MessageBox.Show("Invoice Type should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cmb_invtype.Focus()
                Exit Sub
            End If
            ' The buttons are disabled so a second click or a close cannot interrupt the save. The
            ' Finally block re-enables them on every path, including the early exits just below.
            btn_Save.Enabled = False
            btn_Close.Enabled = False
            ' A positive return is taken as the add/less row to correct. The grid cursor moves to
            ' that row's RateAmount cell and the save stops.
            Dim RowNo As Integer = CheckALRates()
            If RowNo > 0 Then
                flx_AddLess.Row = RowNo
                flx_AddLess.Col = flxALCols.RateAmount
                Exit Sub
            End If

            ' When SchemaDataTable is already set, it is replaced with the first table of the
            ' btrans schema read from the connected database.
            If Not IsNothing(SchemaDataTable) Then
                Dim ds As New DataSet
                ds = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn)
                SchemaDataTable = ds.Tables(0)
            End If

            If Not CheckHSN() Then
                MessageBox.Show("HSN Code missing.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Preparing Itemwise_payables
            If APP_OPTIONS.CO_ENBL_VAT = "1" Then
                ' Only VAT-enabled companies with item-wise VAT call VATSummery. In every other
                ' case ITEMWISE_VAT_POSTING is forced False, which skips the item-wise add/less
                ' saves after round-off.
                If ITEMWISE_VAT Then
                    VATSummery()
                Else
                    ITEMWISE_VAT_POSTING = False
                End If
            Else
                ITEMWISE_VAT_POSTING = False
            End If


            ' Reverse-charge bills turn single-account posting off. This handler only clears the
            ' flag and never sets it back to True.
            If CHK_RCM.Checked Then
                SINGLE_ACCOUNT_POSTING = False
            End If

            ' An exceeded credit limit stops the save before anything is written.
            If _ComnFunc.IsCreditLimitExceeded(Me, Val(txt_Account.Tag), _UserID, conn, NET_AMOUNT, False, Val(txt_Bill.Tag), _mnuType) Then Exit Sub
            ' Add branch: needs the Add privilege for this menu type.
            If btn_Save.Text = "&Save [Ctrl+S]" Then
                Using privilege As New GARRETRA.Users.Privileges
                    If Not privilege.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Add, conn) Then
                        MessageBox.Show("You don't have any permission to make the purchase voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End Using
                If APP_OPTIONS.CO_PUR_ASK_BILL_CLEAR = "1" Then
                    ' The second button (No) is the default, so pressing Enter keeps the bill
                    ' uncleared with status "0".
                    If MessageBox.Show("Do you want to Write-Off this Purchase Bill?", My.Application.Info.Title & " - Confirm W/Off", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        sStatus = "1"
                    Else
                        sStatus = "0"
                    End If
                End If

                ' The progress display shown here is hidden by ShowProcess(False) in the Finally
                ' block.
                ShowProcess(True, "Saving. Please wait..")
                ' A returned ID of 0 or less counts as failure and takes the final Else branch.
                Dim lBillID As Integer = SaveInBillMaster(Val(txt_Account.Tag), Me.Tag, sStatus)
                If lBillID > 0 Then
                    ' packrate is set by a separate update once the master row exists. Val reads
                    ' the leading number, so "12.5%" stores 12.5 and text with no leading number
                    ' stores 0.
                    Services.ExecuteQuery("update billmaster set packrate=" & Val(txt_pckperc.Text) & " where (TrnasID=" & lBillID & ");", True, conn)
                    If SaveBillTransactions(lBillID) Then
                        If SaveBillAddLessTransactions(lBillID) Then
                            ' GST add/less rows are read after the local add/less lines are saved.
                            ' They are kept for SaveGSTItemwiseAccounts further down.
                            dt = _ComnFunc.GetGSTAddLessData(_CompanyID, lBillID, flx_Entry, conn, txtmsk_Date.Text, True, state_code)
                            If SaveGARRETRABillTransactions(lBillID, sStatus) Then
                                If SaveGARRETRAAddLessTransactions(lBillID) Then
                                    ' Posts the round-off in mdDifference for this bill. The last
                                    ' argument is True only when AC_POSTING is exactly "YES".
                                    _DATASERVER.SaveRoundOff(lBillID, Val(txt_Account.Tag), _mnuType, Val(txt_VucherNo.Text), txt_Bill.Text, mdDifference, _CompanyID, txtmsk_Date.Text, _AcYear, conn, True, AC_POSTING = "YES")
                                    If ITEMWISE_VAT_POSTING Then ' Need to save ITEMWISE VAT Posting
                                        SaveItemwise_AL(lBillID)
                                        SaveGARRETRAItemwise_AL(lBillID)
                                    End If

                                    ' AndAlso skips the GST save when no GST rows were found. A
                                    ' failed GST save exits before the tax update, barcode tags,
                                    ' action log and clearance steps run.
                                    If dt.Rows.Count > 0 AndAlso Not SaveGSTItemwiseAccounts(dt, lBillID) Then
                                        Exceptions("Could not Save GST Transactions into GARRETRA.", "SaveGSTItemwiseAccounts")
                                        Me.Close()
                                        Exit Sub
                                    End If
                                    ' The follow-up steps run in this order: tax totals into the
                                    ' master (RCM aware), HSN-wise GST split, unique barcode tags,
                                    ' product GST rates, then an ADD action-log entry.
                                    _ComnFunc.UpdateTaxValuesInBillMaster(lBillID, conn, CHK_RCM.Checked)
                                    _ComnFunc.SplitGSTAmountForHSN(lBillID, flx_Entry, conn)
                                    _ComnFunc.SaveUniqBarcodeTag(lBillID, _CompanyID, conn)
                                    _ComnFunc.UpdateGSTRateInProductMaster(flx_Entry, conn)
                                    _ComnFunc.WriteActionLog(MdiParent, _CompanyID, _UserID, lBillID, _mnuType, Enumerations.LogActions.ADD, conn)
                                    SaveSubItemEntries(lBillID)
                                    OrderClearance()

                                    ' RCM bills go to PrintCall. Bundle barcodes print only for
                                    ' non-RCM bills when CO_BARCD_ON_BUNDLE is "1", so the two
                                    ' never both run.
                                    If CHK_RCM.Checked Then
                                        PrintCall(lBillID, True)
                                    Else
                                        If APP_OPTIONS.CO_BARCD_ON_BUNDLE = "1" Then
                                            PrintBundleBarcodes(lBillID)
                                        End If
                                    End If


                                    ' After adding, only the item list is refreshed. The reserved
                                    ' voucher number is released before the form is cleared for
                                    ' the next bill.
                                    RefreshAllData(purchasefrm.EumRefresh.ItemList)
                                    RefreshExistedBills()
                                    btn_Previous.Enabled = True
                                    Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                                    PrepareToNewBill(REPEAT_PARTY_ACCOUNT)

                                Else
                                    Exceptions("Could not Save Add/Less Transactions into GARRETRA.", "SaveGARRETRAAddLessTransactions")
                                    Me.Close()
                                End If
                            Else
                                Exceptions("Could not Save Bill Transactions into GARRETRA.", "SaveGARRETRABillTransactions")
                                Me.Close()
                            End If
                        Else
                            Exceptions("Could not Save Add/Less Transactions.", "SaveAddLessTransactions")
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
                ' Update branch: needs the Modify privilege instead.
                Using privilege As New GARRETRA.Users.Privileges
                    If Not privilege.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Modify, conn) Then
                        MessageBox.Show("You don't have any permission to update the purchase voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End Using


                ShowProcess(True, "Updating. Please wait..")
                ' Every item of the existing bill is removed before the master is updated. The
                ' save calls below then write the grid's current lines instead of merging them
                ' with old ones.
                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.All, Val(txt_Bill.Tag), _CompanyID, conn)
                If UpdateBillMaster(Val(txt_Bill.Tag)) Then
                    Services.ExecuteQuery("update billmaster set packrate=" & Val(txt_pckperc.Text) & " where (TrnasID=" & Val(txt_Bill.Tag) & ");", True, conn)
                    If SaveBillTransactions(Val(txt_Bill.Tag)) Then
                        If SaveBillAddLessTransactions(Val(txt_Bill.Tag)) Then
                            dt = _ComnFunc.GetGSTAddLessData(_CompanyID, Val(txt_Bill.Tag), flx_Entry, conn, txtmsk_Date.Text, True, state_code)
                            ' Updates always pass "@" as the status, whatever sStatus holds.
                            If SaveGARRETRABillTransactions(Val(txt_Bill.Tag), "@") Then
                                If SaveGARRETRAAddLessTransactions(Val(txt_Bill.Tag)) Then
                                    _DATASERVER.SaveRoundOff(Val(txt_Bill.Tag), Val(txt_Account.Tag), _mnuType, Val(txt_VucherNo.Text), txt_Bill.Text, mdDifference, _CompanyID, txtmsk_Date.Text, _AcYear, conn, True, AC_POSTING = "YES")

                                    If ITEMWISE_VAT_POSTING Then ' Need to save ITEMWISE VAT Posting
                                        SaveItemwise_AL(Val(txt_Bill.Tag))
                                        SaveGARRETRAItemwise_AL(Val(txt_Bill.Tag))
                                    End If
                                    If dt.Rows.Count > 0 AndAlso Not SaveGSTItemwiseAccounts(dt, Val(txt_Bill.Tag)) Then
                                        Exceptions("Could not Save GST Transactions into GARRETRA.", "SaveGSTItemwiseAccounts")
                                        Me.Close()
                                        Exit Sub
                                    End If
                                    _ComnFunc.UpdateTaxValuesInBillMaster(Val(txt_Bill.Tag), conn, CHK_RCM.Checked)
                                    _ComnFunc.SplitGSTAmountForHSN(Val(txt_Bill.Tag), flx_Entry, conn)
                                    _ComnFunc.SaveUniqBarcodeTag(Val(txt_Bill.Tag), _CompanyID, conn)
                                    ' Same as the add branch, but with an extra False argument.
                                    _ComnFunc.UpdateGSTRateInProductMaster(flx_Entry, conn, False)
                                    _ComnFunc.WriteActionLog(MdiParent, _CompanyID, _UserID, Val(txt_Bill.Tag), _mnuType, Enumerations.LogActions.UPDATE, conn)
                                    SaveSubItemEntries(Val(txt_Bill.Tag))
                                    SetVoucherClearance()
                                    ' When _AUTO_UPDATE is set, printing, refreshing and
                                    ' navigation are all skipped and the form stays on this bill.
                                    If Not _AUTO_UPDATE Then
                                        If CHK_RCM.Checked Then
                                            PrintCall(Val(txt_Bill.Tag), True)
                                        Else
                                            If APP_OPTIONS.CO_BARCD_ON_BUNDLE = "1" Then
                                                PrintBundleBarcodes(Val(txt_Bill.Tag))
                                            End If
                                        End If

                                        RefreshAllData(purchasefrm.EumRefresh.All)
                                        RefreshExistedBills()
                                        btn_Previous.Enabled = True
                                        ' Any value other than the two move actions sends the
                                        ' focus back to the voucher number box.
                                        Select Case BILL_MOVE_SELECTED_ACTION
                                            Case "MOVE_NEXT"
                                                MoveNext()
                                            Case "MOVE_PREVIOUS"
                                                MovePrevious()
                                            Case Else
                                                txt_VucherNo.Select()
                                                txt_VucherNo.Focus()
                                        End Select

                                    End If
                                Else
                                    Exceptions("Could not Update Bill Add/Less Transactions.", "SaveGARRETRAAddLessTransactions")
                                    Me.Close()
                                End If
                            Else
                                Exceptions("Could not Update Bill Add/Less Entries.", "SaveGARRETRABillTransactions")
                                Me.Close()
                            End If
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
            ' The exception is reported and not rethrown. The Finally block still restores the
            ' buttons, progress display and cursor.
            Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
            btn_Save.Enabled = True
            btn_Close.Enabled = True
            ShowProcess(False)
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Saves each grid row's sub-entry text against the bill. Rows start at 1, and rows whose item
    ''' code reads as 0 (blank or non-numeric) are skipped.
    ''' </summary>
    Private Sub SaveSubItemEntries(ByVal billid As Integer)
        Dim nItemCode As Integer = 0
        Dim sEntry As String = ""
        Try
            With flx_Entry
                For irow As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(irow, "ITEMCODE")) > 0 Then
                        sEntry = .GetDataDisplay(irow, "isub_entry")
                        nItemCode = Val(.GetDataDisplay(irow, "itemcode"))
                        ' The fifth argument is True only for grid row 1. If row 1 has no item
                        ' code, no call in the loop passes True.
                        _DATASERVER.SaveItemSubEntries(billid, nItemCode, sEntry, True, IIf(irow = 1, True, False), conn)
                    End If
                Next
            End With
        Catch ex As Exception
            ' An exception ends the loop, so rows after the failing one are not saved.
            Exceptions(ex.Message, "SaveSubItemEntries")
        End Try
    End Sub
    ''' <summary>
    ''' Flags an empty or zero voucher number. It also offers to load another bill of this company
    ''' and menu type that already uses the number, excluding the bill now open.
    ''' </summary>
    Private Sub txt_VucherNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        ' Mono raises Validating again for the box that keeps the focus whenever the main window is activated
        ' (a closed message box activates it); Windows raises it only when the focus leaves the box.
        If Me.ActiveControl Is txt_VucherNo Then Exit Sub
        ' Gets the TrnasID of the clashing bill, or 0 when there is none. This query runs before
        ' the empty check, so an empty box searches VoucherNo=0.
        Dim lBillID As Integer = Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & _
                                                     " AND TrnasID<>" & Val(txt_Bill.Tag), conn, False)
        ' None of these branches sets e.Cancel, so the focus can still leave the box. The
        ' ErrorProvider only shows the message.
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be a valid numeral Greater than Zero.")
        ElseIf Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & _
                                   " AND TrnasID<>" & Val(txt_Bill.Tag), conn, False) <> 0 Then
            If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Both reservations tied to Me.Tag and _DSerial are released before txt_Bill.Tag
                ' is moved to the found bill. LOADING stays True only while that bill loads.
                Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
                txt_Bill.Tag = lBillID
                LOADING = True
                PrepareToLoadExistedBill()
                LOADING = False
            Else
                ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & vbNewLine & "A Voucher, with this number already exist.")
            End If
        Else
            ' Clears the error when the number is present, non-zero and unused.
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub

    ''' <summary>
    ''' The service returns a semicolon-separated string, and the first field becomes the ID, so
    ''' "7;x" gives 7. A first field that Int cannot convert, such as an empty string, is reported
    ''' and gives 0. The service call and Split sit outside the Try, so their exceptions reach the
    ''' caller.
    ''' </summary>
    Private Function GetBrokerID(ByVal BrokerName As String) As Integer
        Dim lRetValue As Integer = 0
        Dim sBrokerTranaction() As String = Services.GetBrokerTransactionID(BrokerName, txt_Account.Tag, conn).Split(";")
        Try
            lRetValue = Int(sBrokerTranaction(0))
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerID")
        End Try
        Return lRetValue
    End Function

End Class
