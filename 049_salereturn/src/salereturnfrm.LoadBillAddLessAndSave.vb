' Loads a saved bill's add/less rows into the flx_AddLess grid, checks the header fields and
' add/less rates, and runs the save or update sequence for a sale return voucher. The caption of
' btn_Save picks the branch. A new voucher gets a fresh ID from SaveInBillMaster, while an update
' reuses the ID held in txt_Bill.Tag. Both branches clear the bill's old item and add/less rows
' and then write, in nested order, the bill rows, the add/less rows, their GARRETRA copies,
' round-off, item-wise and GST accounts. Each of those writes runs only after the one before it
' returns True. Before that chain starts, the handler sets the shared ITEMWISE_VAT_POSTING and
' SINGLE_ACCOUNT_POSTING flags and caches SchemaDataTable, and the later save routines read these.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.Enumerations

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "Local Variables"

    '==============================VARIABLES FOR APP OPTIONS==============================
    '==============================VARIABLES FOR APP OPTIONS==============================

    '==============================VARIABLES FOR CLASSES==============================
    '==============================VARIABLES FOR CLASSES==============================

    'Item wise vat or Combine Amount with Total 

#End Region

#Region "Common Function For Bill Save Update Page"
    ''' <summary>
    ''' Load Bill Add Less Transaction In Grid
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        ' The result starts at False. It becomes True only after the grid has been filled, or cut
        ' back to its header for an empty result.
        LoadBillAddLessTrasactions = False
        Dim ds As New DataSet
        ' Only the first table of the returned set is read. Its column names are matched to grid
        ' columns below.
        ds = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn)
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dr As DataRow
        Dim dc As System.Data.DataColumn
        Dim r As Integer = 0
        Dim c As Integer = 0
        Dim rnge As CellRange
        Try
            ' An empty result still counts as success. The grid is cut back to its header row in
            ' the Else branch.
            If dt.Rows.Count > 0 Then
                With flx_AddLess
                    ' Redraw stays off while many cells are written. The Finally block turns it
                    ' back on even when loading throws part way through.
                    .Redraw = False
                    ' Keeping one row leaves only the header (row 0), so rows from a previously
                    ' shown bill are dropped. The counter r then follows each added row, starting
                    ' at 1.
                    .Rows.Count = 1
                    Dim arrayEpt As String()
                    For Each dr In dt.Rows
                        ' Only the first ";"-separated segment is used, in the Behavior branch. An
                        ' Expression whose first segment is "OnAmount" leaves that row's OnAmount
                        ' cell unshaded.
                        arrayEpt = dr("Expression").ToString().Split(";")
                        .Rows.Add()
                        r += 1
                        For Each dc In dt.Columns
                            ' CompareEPTColumns gives the grid column index for a data column
                            ' name. A negative result means the grid has no such column, and that
                            ' value is skipped.
                            c = CompareEPTColumns(flx_AddLess, dc.ColumnName)
                            If c >= 0 Then
                                ' Names are compared case-insensitively by upper-casing both
                                ' sides, so "srno" and "SRNO" both match.
                                If dc.ColumnName.ToUpper() = "SrNo".ToUpper Then
                                    ' The serial number is zero-padded to two digits with a
                                    ' trailing dot. For example, 3 becomes "03." and 12 becomes
                                    ' "12.".
                                    .Item(r, c) = IIf(IsDBNull(dr(dc.ColumnName)), 0, IIf(dr(dc.ColumnName) < 10, "0" & dr(dc.ColumnName) & ".", dr(dc.ColumnName) & "."))
                                ElseIf dc.ColumnName.ToUpper() = "PostInAccount".ToUpper Then
                                    ' The stored flag picks the check state. "1" gives a ticked
                                    ' box, "-1" gives no checkbox plus a shaded cell, and any
                                    ' other value gives an unticked box.
                                    If dr(dc.ColumnName) = "1" Then
                                        .SetCellCheck(r, c, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    ElseIf dr(dc.ColumnName) = "-1" Then
                                        .SetCellCheck(r, c, C1.Win.C1FlexGrid.CheckEnum.None)
                                        rnge = .GetCellRange(r, c)
                                        ' StyleNew gives this one cell its own style, so the
                                        ' shading does not spread to the rest of the column.
                                        rnge.StyleNew.BackColor = _bckColor
                                    Else
                                        .SetCellCheck(r, c, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    End If
                                ElseIf dc.ColumnName.ToUpper() = "OutPutAmount".ToUpper Then
                                    ' A null output amount shows as 0, and the cell is always
                                    ' shaded.
                                    .Item(r, c) = IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName))
                                    rnge = .GetCellRange(r, c)
                                    rnge.StyleNew.BackColor = _bckColor
                                ElseIf dc.ColumnName.ToUpper() = "Behavior".ToUpper Then
                                    .Item(r, c) = IIf(IsDBNull(dr(dc.ColumnName)), "", dr(dc.ColumnName))
                                    ' The shaded cell is in the OnAmount column, found through
                                    ' flxALCols rather than c. This happens for each row whose
                                    ' expression does not start with OnAmount.
                                    If arrayEpt(0).ToUpper <> "OnAmount".ToUpper Then
                                        rnge = .GetCellRange(r, flxALCols.OnAmount)
                                        rnge.StyleNew.BackColor = _bckColor
                                    End If
                                    ' A behavior of "tds", in any letter case, shades that row's
                                    ' PostInAC cell.
                                    If dr(dc.ColumnName).ToString().ToUpper = "tds".ToUpper Then
                                        rnge = .GetCellRange(r, flxALCols.PostInAC)
                                        rnge.StyleNew.BackColor = _bckColor
                                    End If
                                ElseIf dc.ColumnName.ToUpper() = "amount".ToUpper Then
                                    ' Val then Format gives three decimals. For example, 12.5
                                    ' becomes "12.500" and a null amount becomes "0.000".
                                    .Item(r, c) = Format(Val(IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName))), "0.000")
                                    rnge = .GetCellRange(r, c)
                                    rnge.StyleNew.BackColor = _bckColor
                                Else
                                    ' Any other matched column is copied as is, with null shown as
                                    ' 0.
                                    .Item(r, c) = IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .Redraw = True
                    LoadBillAddLessTrasactions = True
                End With
            Else
                ' With no saved add/less rows, only the header row is kept.
                flx_AddLess.Rows.Count = 1
                LoadBillAddLessTrasactions = True
            End If
        Catch EX As Exception
            ' Reports through Exceptions with the method name, and returns False to the caller.
            LoadBillAddLessTrasactions = False
            Exceptions(EX.Message, "LoadBillAddLessTrasactions")
        Finally
            ' Runs on every path, so the grid is never left with drawing switched off.
            flx_AddLess.Redraw = True
            rnge = Nothing
            ds.Dispose()
            dt.Dispose()
            dr = Nothing
        End Try
    End Function
#End Region
#Region "Common Function For Validations"
    ''' <summary>
    ''' When an Add/Less rate is missing or invalid, show a message
    ''' </summary>
    ''' <returns>Error Row Number When Rate missing or invalid</returns>
    Private Function CheckALRates() As Integer
        ' Zero means every checked row passed. Otherwise the result is the grid row of the first
        ' bad rate, which btn_Save_Click uses to move the cursor there.
        CheckALRates = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            'Validation of Missing rate in Add/Less area
            With flx_AddLess
                ' Starts at 1 to skip the header row.
                For i As Integer = 1 To .Rows.Count - 1
                    ' Only rows carrying an add/less TransID are checked. Blank rows give Val 0
                    ' and are ignored.
                    If Val(.Item(i, flxALCols.TransID)) > 0 Then
                        ' Text that is not a number also fails, because Val returns 0. For
                        ' example, Val("abc") is 0.
                        If Val(.Item(i, flxALCols.RateAmount)) <= 0 Then
                            MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Stops at the first bad row, so the message appears once. Finally
                            ' still restores the cursor.
                            Return i
                        End If
                    End If
                Next
            End With
        Catch EX As Exception
            Exceptions(EX.Message, "CheckALRates")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Validate the header fields and check that the entry grid has rows
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ValidateEntries() As Boolean
        ' Starts True. Each failed field check below returns False at once.
        ValidateEntries = True
        Try
            ' The Validating handlers are called directly so ErrProvdr messages are refreshed
            ' before they are read. The same handler serves both txt_MainAc and txt_Account, but
            ' only txt_Account's message is tested below.
            txt_MainAc_Validating(txt_MainAc, Nothing)
            txt_MainAc_Validating(txt_Account, Nothing)
            txt_Bill_Validating(txt_Bill, Nothing)
            txtmsk_Date_Validating(txtmsk_Date, Nothing)
            txt_VucherNo_Validating(txt_VucherNo, Nothing)
            ' Any non-empty ErrorProvider text counts as a failure. The fields are tested in
            ' order, and the first one with a message ends the check.
            If ErrProvdr.GetError(txt_Account) <> "" Then
                Return False
            ElseIf ErrProvdr.GetError(txt_Bill) <> "" Then
                Return False
            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                Return False
            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                Return False
            End If

            'Check Whether Any Entry Is Prevailes Or Not In Flex Entry Grid
            If flx_Entry.Rows.Count <= 1 Then
                ' Row 0 is the header, so a count of 1 or less means no item lines have been
                ' entered.
                Return False
            Else
                Return True
            End If
        Catch EX As Exception
            Exceptions(EX.Message, "ValidateEntries")
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Checks come first: company closed, voucher locked, fixed voucher, field validation, add/less
    ''' rates and GST rates. Any failure exits before anything is written.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Dim PDFClientMail As String = Services.GetEMail(CInt(Val(txt_Account.Tag)), conn)
        ' DTGstAdd is created up front so the Finally block can always dispose it.
        Dim DTGstAdd As New DataTable, stateCode As Integer = 0
        Try
            'Check for Company Closed
            If _ComnFunc.IsCompanyClosed(Services.GetConnectedDatabaseName, _CompanyID, conn) Then Exit Sub

            'Check for Voucher Locked Dated 26/10/2012
            If _ComnFunc.IsVoucherLocked(txt_Bill.Tag, conn, _CompanyID, _AcYear, True) = True Then Exit Sub

            'Checking Fixed Voucher Dated on 04-04-2014
            If _ComnFunc.IsFixedVoucher(CInt(txt_Bill.Tag), _mnuType, _CompanyID, conn) = True Then Exit Sub

            ' The early exits above come before any UI change. From here on, Finally restores the
            ' cursor, buttons and progress display on every exit path.
            Me.Cursor = Cursors.WaitCursor
            'Validating Entries
            If ValidateEntries() = False Then
                MessageBox.Show("Invalid entries found. Check entries, including Item details.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Both buttons stay disabled during the save to block a second click. Finally
            ' re-enables them.
            btn_Save.Enabled = False : btn_Close.Enabled = False

            ' erow can only be 0 or a data row, because row 0 is the header. A positive value
            ' selects that row's rate cell so the user can correct it.
            Dim erow As Integer = CheckALRates()
            If erow > 0 Then
                flx_AddLess.Row = erow
                flx_AddLess.Col = flxALCols.RateAmount
                Exit Sub
            End If

            ' The btrans schema is fetched once and kept in SchemaDataTable for later saves on
            ' this form.
            If IsNothing(SchemaDataTable) Then
                Dim ds As New DataSet : ds = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn)
                SchemaDataTable = ds.Tables(0)
            End If

            ' ITEMWISE_VAT_POSTING is forced False unless the VAT option is "1" and ITEMWISE_VAT
            ' is set. Only then does VATSummery run, and the flag keeps its current value. The
            ' flag later decides whether the item-wise add/less rows are written.
            If APP_OPTIONS.CO_ENBL_VAT = "1" Then
                If ITEMWISE_VAT Then
                    VATSummery()
                Else
                    ITEMWISE_VAT_POSTING = False
                End If
            Else
                ITEMWISE_VAT_POSTING = False
            End If

            ' A ticked RCM box turns SINGLE_ACCOUNT_POSTING off. An unticked box leaves the flag
            ' as it was.
            If RcmCheckBox.Checked Then
                SINGLE_ACCOUNT_POSTING = False
            End If

            'Validate GST Tax and Add Less tax rates
            If _ComnFunc.ValidateGSTRates(flx_Entry, flx_AddLess, _CompanyID, Val(txt_Account.Tag), conn, "", False) = False Then Exit Sub

            'Save Operation START
            If btn_Save.Text = "&Save [Ctrl+S]" Then
                Dim BillTransID As Integer
                ' The Using block disposes the privilege object. A new voucher needs Add rights,
                ' and the update branch checks Edit rights.
                Using _Privileges As New GARRETRA.Users.Privileges
                    If _Privileges.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Add, conn) = False Then
                        MessageBox.Show("You don't have any permission to make the sale return voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End Using

                ' Finally hides this progress display again.
                ShowProcess(True, "Saving. Please wait..")

                'Save in BillMaster
                BillTransID = SaveInBillMaster(CInt(txt_Account.Tag), CInt(Me.Tag))

                ' A value of 0 or less means the master row was not saved, and the form is closed
                ' after reporting.
                If BillTransID > 0 Then
                    ' stateCode stays 0 unless saveStateCodeInBill is set. Either way, the
                    ' following query writes it to state_id together with the tariff text, which
                    ' is upper-cased, trimmed and passed through MySqlHelper.EscapeString.
                    If saveStateCodeInBill Then
                        stateCode = _ComnFunc.GetPartyStateCodeForInvoiceSaving(CInt(Val(txt_Account.Tag)), BillTransID, conn)
                    End If

                    'Save in BillMaster Ends
                    Services.ExecuteQuery("update billmaster set state_id=" & stateCode & ",tarifno='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_TARIF.Text.ToUpper.Trim) & "' where (trnasid=" & BillTransID & "); commit;", True, conn)

                    'Programmers Added 16/02/2011
                    'Old Records Delete from Billtrans and BillAddLess
                    Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AL_ITEM_DEC, BillTransID, _CompanyID, conn, 0)

                    'Save Bill Transactions in BillTrans
                    'Save in BillAddLess 
                    If SaveBillTransactions(BillTransID, 0, 0, 0) Then
                        ' The old rows were removed just before, so these writes rebuild the
                        ' bill's item and add/less rows from the grids. Each nested step runs only
                        ' when the one before it returned True.
                        If SaveBillAddLessTransactions(BillTransID) Then
                            ' The GST add/less figures are read after BillAddLess has been
                            ' written. They are used only once the GARRETRA tables are saved as well.
                            DTGstAdd = _ComnFunc.GetGSTAddLessData(_CompanyID, BillTransID, flx_Entry, conn, txtmsk_Date.Text, True, state_code)
                            'Programmers Added GARRETRA BILLTRANS AND BILLADDLESS 
                            'BillTrans Transactions Save
                            If SaveGARRETRABillTransactions(BillTransID) Then
                                ' The GARRETRA copies are written only after both of the form's
                                ' own tables have been saved.
                                If SaveGARRETRAAddLessTransactions(BillTransID) Then
                                    'Saving Roundoff Amount
                                    _DATASAVE.SaveRoundOff(BillTransID, CInt(Val(txt_Account.Tag)), _mnuType, Val(txt_VucherNo.Text), txt_Bill.Text, mdDifference, _CompanyID, txtmsk_Date.Text, _AcYear, conn, True, AC_POSTING = "YES")
                                    ' Item-wise add/less rows, and their GARRETRA copy, are
                                    ' written only when the VAT setup above left
                                    ' ITEMWISE_VAT_POSTING set.
                                    If ITEMWISE_VAT_POSTING Then
                                        'SAVE IN ITEMWISE ADDLESS
                                        SaveItemwise_AL(BillTransID)
                                        SaveGARRETRAItemwise_AL(BillTransID)
                                    End If
                                    ' GST item-wise accounts are saved only when the GST add/less
                                    ' query returned rows.
                                    If DTGstAdd.Rows.Count > 0 Then
                                        SaveGSTItemwiseAccounts(DTGstAdd, BillTransID)
                                    End If
                                    ' These three tax updates run after every bill row has been
                                    ' written. Each one takes the bill ID or the entry grid.
                                    _ComnFunc.UpdateTaxValuesInBillMaster(BillTransID, conn, RcmCheckBox.Checked)
                                    _ComnFunc.SplitGSTAmountForHSN(BillTransID, flx_Entry, conn, "")
                                    _ComnFunc.UpdateGSTRateInProductMaster(flx_Entry, conn, False)

                                    'Delete retuned items
                                    _ComnFunc.ManageReturnAndNotes(txt_sbill.Tag, txt_sbill.Text, BillTransID, txtmsk_Date.Text, _mnuType, NET_AMOUNT, conn, Me.MdiParent, _CompanyID)

                                    ' Logged as ADD here, and as UPDATE in the update branch.
                                    _ComnFunc.WriteActionLog(Me.MdiParent, _CompanyID, _UserID, BillTransID, _mnuType, LogActions.ADD, conn, "")

                                    'Printing voucher 
                                    PrintCall(BillTransID, True)
                                    ' After printing, the new-voucher path creates the purchase
                                    ' return and refreshes lists. It then releases the voucher
                                    ' reservation held under Me.Tag and _DSerial and resets the
                                    ' form, passing REPEAT_PARTY_ACCOUNT.
                                    GeneratePurchaseReturn(BillTransID)
                                    RefreshAllData(EumRefresh.ItemList)
                                    RefreshExistedBills()
                                    Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                                    PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                Else
                                    Exceptions("Could not Save Add/Less Transactions into GARRETRA.", "SaveGARRETRAAddLessTransactions")
                                    ' A failed step is reported by name and the form is closed. No
                                    ' later step in the chain runs.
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
                ' The update branch works on the existing bill whose ID is in txt_Bill.Tag,
                ' instead of a newly saved master.
                Using _Privileges As New GARRETRA.Users.Privileges
                    If _Privileges.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.Edit, conn) = False Then
                        MessageBox.Show("You don't have any permission to update the sale return voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End Using

                ShowProcess(True, "Updating. Please wait..")

                'Update qurey
                If UpdateBillMaster(txt_Bill.Tag) = True Then
                    ' Same state-code rule as for a new voucher. This query also rewrites coid
                    ' with the current _CompanyID.
                    If saveStateCodeInBill Then
                        stateCode = _ComnFunc.GetPartyStateCodeForInvoiceSaving(CInt(Val(txt_Account.Tag)), CInt(txt_Bill.Tag), conn)
                    End If

                    Services.ExecuteQuery("update billmaster set state_id=" & stateCode & ",coid=" & _CompanyID & ",tarifno='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_TARIF.Text.ToUpper.Trim) & "' where (trnasid=" & CInt(txt_Bill.Tag) & "); commit;", True, conn)

                    'Programmers Added 16/02/2011
                    'Old Records Delete from Billtrans and BillAddLess
                    Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AL_ITEM_DEC, txt_Bill.Tag, _CompanyID, conn, 0)

                    'Save Bill Transactions in BillTrans
                    'Save in BillAddLess 
                    If SaveBillTransactions(txt_Bill.Tag, 0, 0, 0) Then
                        ' Same nested chain as a new voucher. Each step runs only when the one
                        ' before it returned True.
                        If SaveBillAddLessTransactions(txt_Bill.Tag) Then
                            DTGstAdd = _ComnFunc.GetGSTAddLessData(_CompanyID, txt_Bill.Tag, flx_Entry, conn, txtmsk_Date.Text, True, state_code)
                            'Programmers Added GARRETRA BILLTRANS AND BILLADDLESS
                            'BillTrans Transactions Save
                            If SaveGARRETRABillTransactions(txt_Bill.Tag) Then
                                If SaveGARRETRAAddLessTransactions(txt_Bill.Tag) Then
                                    'Saving Roundoff Amount
                                    _DATASAVE.SaveRoundOff(txt_Bill.Tag, CInt(Val(txt_Account.Tag)), _mnuType, Val(txt_VucherNo.Text), txt_Bill.Text, mdDifference, _CompanyID, txtmsk_Date.Text, _AcYear, conn, True, AC_POSTING = "YES")
                                    If ITEMWISE_VAT_POSTING Then
                                        SaveItemwise_AL(txt_Bill.Tag)
                                        SaveGARRETRAItemwise_AL(txt_Bill.Tag)
                                    End If
                                    If DTGstAdd.Rows.Count > 0 Then
                                        SaveGSTItemwiseAccounts(DTGstAdd, txt_Bill.Tag)
                                    End If
                                    _ComnFunc.UpdateTaxValuesInBillMaster(txt_Bill.Tag, conn, RcmCheckBox.Checked)
                                    _ComnFunc.SplitGSTAmountForHSN(txt_Bill.Tag, flx_Entry, conn, "")
                                    _ComnFunc.UpdateGSTRateInProductMaster(flx_Entry, conn, False)

                                    'Delete retuned items
                                    _ComnFunc.ManageReturnAndNotes(txt_sbill.Tag, txt_sbill.Text, txt_Bill.Tag, txtmsk_Date.Text, _mnuType, NET_AMOUNT, conn, Me.MdiParent, _CompanyID)

                                    ' Logged as UPDATE against the existing bill ID.
                                    _ComnFunc.WriteActionLog(Me.MdiParent, _CompanyID, _UserID, txt_Bill.Tag, _mnuType, LogActions.UPDATE, conn, "")

                                    ' Unlike a new voucher, an update does not print, create a
                                    ' purchase return or refresh existing bills. It releases the
                                    ' reservation and moves to the next bill with MoveNext.
                                    RefreshAllData(EumRefresh.ItemList)
                                    Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                                    MoveNext()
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
            ' Any unexpected error is reported under the combined save/update label.
            Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            ' Finally also runs after each Exit Sub inside Try, including the privilege and
            ' validation exits, so the UI is always restored.
            If Not IsNothing(DTGstAdd) Then DTGstAdd.Dispose()
            btn_Save.Enabled = True : btn_Close.Enabled = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
