' Saves or updates a purchase-return bill from the form's grids and fields, and reloads its
' add/less lines back into the add/less grid. btn_Save_Click drives saving: ValidateEntries and
' CheckALRates must pass first. Then the bill master, item lines, add/less lines and GARRETRA
' postings are written in a fixed nested order, each step only if the previous one succeeded.
' Takas, item-wise GST postings, tax totals, HSN split, voucher clearance and logging follow. The
' voucher-number validator is shared between save-time checks and field validation, and can switch
' the form to an existing bill.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid

Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

#Region " FUNCTIONS "
    ''' <summary>
    ''' Fills flx_AddLess from the saved add/less rows of a bill, mapping each DataTable column to a
    ''' grid column by name. Returns True when the grid was rebuilt, including the empty case, and
    ''' False only on an exception.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        Dim bRetValue As Boolean = False
        Dim DS As New DataSet

        DS = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn)

        Dim DT As New DataTable
        DT = DS.Tables(0)

        Dim DR As DataRow
        Dim DCL As DataColumn
        Dim iRow As Integer = 0
        Dim iCol As Integer = 0
        Dim CellRange As CellRange
        Dim ObjectType() As String

        Dim flxGrid As C1FlexGrid

        Try
            If DT.Rows.Count > 0 Then
                flxGrid = Me.flx_AddLess
                With flxGrid
                    .Redraw = False
                    ' Keeps only the header row, so DataTable row k lands in grid row k (iRow is
                    ' incremented right after each Rows.Add).
                    .Rows.Count = 1

                    For Each DR In DT.Rows
                        ' The first ';'-separated token of Expression decides below whether the
                        ' OnAmount cell is shaded.
                        ObjectType = DR.Item("Expression").ToString.Split(";")
                        .Rows.Add()
                        iRow += 1
                        For Each DCL In DT.Columns
                            ' A negative index means the grid has no such column, so that
                            ' DataTable column is skipped.
                            iCol = CompareEPTColumns(Me.flx_AddLess, DCL.ColumnName)
                            If iCol >= 0 Then
                                If DCL.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' Serial numbers are shown two-digit with a trailing dot: 7
                                    ' becomes "07." and 12 becomes "12."; a null shows 0.
                                    .Item(iRow, iCol) = If(IsDBNull(DR.Item(DCL.ColumnName)) = True, CObj(0), If(DR.Item(DCL.ColumnName) < 10, "0" & DR.Item(DCL.ColumnName) & ".", DR.Item(DCL.ColumnName) & "."))
                                ElseIf DCL.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' "1" shows a ticked box, "-1" shows no checkbox and shades
                                    ' the cell, and any other value shows an unticked box.
                                    If DR.Item(DCL.ColumnName) = "1" Then
                                        .SetCellCheck(iRow, iCol, CheckEnum.Checked)
                                    ElseIf DR.Item(DCL.ColumnName) = "-1" Then
                                        .SetCellCheck(iRow, iCol, CheckEnum.None)
                                        CellRange = .GetCellRange(iRow, iCol)
                                        CellRange.StyleNew.BackColor = _bckColor
                                    Else
                                        .SetCellCheck(iRow, iCol, CheckEnum.Unchecked)
                                    End If
                                ElseIf DCL.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    .Item(iRow, iCol) = IIf(IsDBNull(DR.Item(DCL.ColumnName)) = True, 0, DR.Item(DCL.ColumnName))
                                    CellRange = .GetCellRange(iRow, iCol)
                                    CellRange.StyleNew.BackColor = _bckColor
                                ElseIf DCL.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(iRow, iCol) = IIf(IsDBNull(DR.Item(DCL.ColumnName)) = True, "", DR.Item(DCL.ColumnName))
                                    ' When the expression does not start with OnAmount, the
                                    ' OnAmount cell of the row is shaded.
                                    If ObjectType(0).ToUpper <> "OnAmount".ToUpper Then
                                        CellRange = .GetCellRange(iRow, flxALCols.OnAmount)
                                        CellRange.StyleNew.BackColor = _bckColor
                                    End If

                                    ' TDS lines get their post-in-account cell shaded as well.
                                    If DR.Item(DCL.ColumnName).ToString.ToUpper = "tds".ToUpper Then
                                        CellRange = .GetCellRange(iRow, flxALCols.PostInAC)
                                        CellRange.StyleNew.BackColor = _bckColor
                                    End If
                                ElseIf DCL.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' Amounts are shown with three decimals, e.g. 12.5 becomes
                                    ' "12.500"; a null becomes "0.000".
                                    .Item(iRow, iCol) = Format(Val(IIf(IsDBNull(DR.Item(DCL.ColumnName)) = True, 0, DR.Item(DCL.ColumnName))), "0.000")
                                    CellRange = .GetCellRange(iRow, iCol)
                                    CellRange.StyleNew.BackColor = _bckColor
                                Else
                                    .Item(iRow, iCol) = IIf(IsDBNull(DR.Item(DCL.ColumnName)) = True, 0, DR.Item(DCL.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .Redraw = True
                    bRetValue = True
                End With
                flxGrid = Nothing
            Else
                Me.flx_AddLess.Rows.Count = 1
                bRetValue = True
            End If
        Catch ex As Exception
            bRetValue = False
            Call Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            CellRange = Nothing
            ' Restores drawing even if filling failed halfway, so the grid is never left frozen.
            Me.flx_AddLess.Redraw = True
            DS.Dispose()
            DT.Dispose()
            DR = Nothing
        End Try

        Return bRetValue
    End Function

    ''' <summary>
    ''' Scans add/less rows and returns the first grid row whose add/less id is set but whose
    ''' rate/amount is zero or negative. Returns 0 when all such rows are valid, and also when an
    ''' exception occurs; the caller uses a non-zero result to put the cursor on that cell.
    ''' </summary>
    Private Function CheckALRates() As Integer
        Dim iRow As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor

            With flx_AddLess
                'READING ADD/LESS ROWS.....
                For iRow = 1 To .Rows.Count - 1
                    ' Rows without an add/less id (blank lines) are not checked.
                    If Val(.Item(iRow, flxALCols.TransID)) > 0 Then
                        If Val(.Item(iRow, flxALCols.RateAmount)) <= 0 Then
                            MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return iRow
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CheckALRates")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Reruns the field validators so ErrProvdr holds current errors, then checks the lot number
    ''' and the error states and totals in order. Only the first failing condition decides the False
    ''' result.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Dim bRetValue As Boolean = True

        Try
            ' The handlers are called directly with Nothing as the event args. They only set
            ' ErrProvdr messages, and the voucher check may also load an existing bill if the user
            ' agrees.
            txt_MainAc_Validating(txt_MainAc, Nothing)
            txt_MainAc_Validating(txt_Account, Nothing)
            txt_Bill_Validating(txt_Bill, Nothing)
            txtmsk_Date_Validating(txtmsk_Date, Nothing)
            txt_VucherNo_Validating(txt_VucherNo, Nothing)

            If txt_LotNo.Text.Trim.Length > 0 Then
                ' The same lot number may not appear twice for one party; the current bill
                ' (TrnasID from txt_Bill.Tag) is excluded so re-saving it does not match itself.
                If Services.EntryExist("billmaster", "AcTrnasID=" & Val(txt_Account.Tag) & " AND lotno='" & MySqlHelper.EscapeString(txt_LotNo.Text) & "' AND TrnasID<>" & Val(txt_Bill.Tag), conn) > 0 Then
                    MessageBox.Show("Lot Number already existed with this Party.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bRetValue = False
                    ' Exit Function returns the function's default value False, not bRetValue.
                    Exit Function
                End If
            End If

            If ErrProvdr.GetError(txt_Account) <> "" Then
                bRetValue = False
            ElseIf ErrProvdr.GetError(txt_Bill) <> "" Then
                bRetValue = False
            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                bRetValue = False
            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                bRetValue = False
            ElseIf Me.flx_Entry.Rows.Count <= 1 Then
                bRetValue = False
            ElseIf NET_AMOUNT = 0 Then
                bRetValue = False
            ElseIf Val(flx_ETotals.Item(0, "Qty")) = 0 And ACTUAL_NET_AMOUNT = 0 Then
                bRetValue = False
            Else
                bRetValue = True
            End If

        Catch ex As Exception
            bRetValue = False
            Call Exceptions(ex.Message, "ValidateEntries")
        End Try

        Return bRetValue
    End Function

    ''' <summary>
    ''' Chooses add or update mode by the Save button's caption and then writes the bill in
    ''' dependent steps.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim retVal As Integer = 0
        Dim repeatBillID As Integer = 0
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor

            If ValidateEntries() = False Then
                MessageBox.Show("Invalid entries found. Check the entries, including Item details.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Both buttons are disabled while saving and re-enabled in Finally, so early exits
            ' also restore them.
            btn_Save.Enabled = False
            btn_Close.Enabled = False

            retVal = Me.CheckALRates
            If retVal > 0 Then
                ' Moves the add/less grid cursor to the first row with a bad rate so the user can
                ' correct it.
                flx_AddLess.Row = retVal
                flx_AddLess.Col = flxALCols.RateAmount
                Exit Sub
            End If

            If IsNothing(SchemaDataTable) = False Then
                Dim DS As New DataSet
                DS = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn)
                SchemaDataTable = DS.Tables(0)
            End If

            If btn_Save.Text = "&Save [Ctrl+S]" Then

                Call ShowProcess(True, "Saving. Please wait..")

                ' Returns the new bill's id; 0 or less means the master insert failed and the form
                ' is closed.
                repeatBillID = SaveInBillMaster(txt_Account.Tag, Me.Tag)
                If repeatBillID > 0 Then
                    ' retVal is reused here as the broken-challan id written back, which is always
                    ' 0 on this path.
                    retVal = 0
                    Call Services.ExecuteQuery("update billmaster set brkchlnid=" & retVal & ",refacid=" & Val(txt_REFAC.Tag) & " where (TrnasID=" & repeatBillID & ");", True, conn)
                    ' The nested Ifs mean a failure in a later posting step silently skips
                    ' everything after it, while failures in the master or item-line steps report
                    ' and close the form.
                    If SaveBillTransactions(repeatBillID) Then
                        If SaveBillAddLessTransactions(repeatBillID) Then

                            ' The GST add/less data is read after the add/less lines are saved and
                            ' before the GARRETRA postings. It is posted item-wise further down.
                            dt = _ComnFunc.GetGSTAddLessData(_CompanyID, repeatBillID, Me.flx_Entry, conn, txtmsk_Date.Text, True)

                            If SaveGARRETRABillTransactions(repeatBillID) Then
                                If SaveGARRETRAAddLessTransactions(repeatBillID) Then

                                    If NON_PURCHASE_ENTRY = False Then
                                        ' Taka details are saved either taka-wise or as
                                        ' non-purchase takas depending on the entry mode flags.
                                        Call SaveTakas(TAKAWISE_ENTRY, repeatBillID)
                                    Else
                                        Call SaveNonPurchaseTakas(repeatBillID)
                                    End If

                                    If dt.Rows.Count > 0 Then
                                        ' Posts one account transaction per GST add/less row read
                                        ' earlier; skipped when there is none.
                                        Call SaveGSTItemwiseAccounts(dt, repeatBillID)
                                    End If

                                    Call _ComnFunc.UpdateTaxValuesInBillMaster(repeatBillID, conn)

                                    ' Split GST into HSN wise
                                    Call _ComnFunc.SplitGSTAmountForHSN(repeatBillID, Me.flx_Entry, conn)

                                    Call SetVoucherClearance(repeatBillID)

                                    Call _ComnFunc.WriteActionLog(Me.MdiParent, _CompanyID, _UserID, repeatBillID, _mnuType, GARRETRA.Common.Enumerations.LogActions.ADD, conn)
                                    Call PrintCall(repeatBillID, True)
                                    Call RefreshAllData(EumRefresh.ItemList)
                                    Call RefreshExistedBills()
                                    btn_Previous.Enabled = True

                                    ' Frees the voucher number reserved for this new bill only
                                    ' after everything is posted and printed.
                                    Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)

                                    Call _ComnFunc.ManageReturnAndNotes(txt_sbill.Tag, txt_sbill.Text, repeatBillID, txtmsk_Date.Text, _mnuType, NET_AMOUNT, conn, Me.MdiParent, _CompanyID)

                                    ' Resets the form for the next bill, keeping the party if
                                    ' REPEAT_PARTY_ACCOUNT is set.
                                    Call PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                End If
                            End If
                        End If
                    Else
                        Call Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions")
                        Me.Close()
                    End If
                Else
                    Call Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster")
                    Me.Close()
                End If
            Else
                Call ShowProcess(True, "Updating. Please wait..")
                ' In update mode the id comes from txt_Bill.Tag, and the same chain is run against
                ' the existing bill.
                If UpdateBillMaster(txt_Bill.Tag) = True Then
                    retVal = 0
                    Call Services.ExecuteQuery("update billmaster set brkchlnid=" & retVal & ",refacid=" & Val(txt_REFAC.Tag) & " where (TrnasID=" & txt_Bill.Tag & ");", True, conn)
                    If SaveBillTransactions(txt_Bill.Tag) Then
                        If SaveBillAddLessTransactions(txt_Bill.Tag) Then
                            dt = _ComnFunc.GetGSTAddLessData(_CompanyID, txt_Bill.Tag, Me.flx_Entry, conn, txtmsk_Date.Text, True)

                            If SaveGARRETRABillTransactions(txt_Bill.Tag) Then
                                If SaveGARRETRAAddLessTransactions(txt_Bill.Tag) Then

                                    If NON_PURCHASE_ENTRY = False Then
                                        Call SaveTakas(TAKAWISE_ENTRY, txt_Bill.Tag)
                                    Else
                                        Call SaveNonPurchaseTakas(txt_Bill.Tag)
                                    End If

                                    If dt.Rows.Count > 0 Then
                                        Call SaveGSTItemwiseAccounts(dt, txt_Bill.Tag)
                                    End If

                                    Call _ComnFunc.UpdateTaxValuesInBillMaster(txt_Bill.Tag, conn)

                                    ' Split GST into HSN wise
                                    Call _ComnFunc.SplitGSTAmountForHSN(txt_Bill.Tag, Me.flx_Entry, conn)

                                    Call SetVoucherClearance(txt_Bill.Tag)

                                    Call _ComnFunc.WriteActionLog(Me.MdiParent, _CompanyID, _UserID, txt_Bill.Tag, _mnuType, GARRETRA.Common.Enumerations.LogActions.Update, conn)

                                    Call _ComnFunc.ManageReturnAndNotes(txt_sbill.Tag, txt_sbill.Text, txt_Bill.Tag, txtmsk_Date.Text, _mnuType, NET_AMOUNT, conn, Me.MdiParent, _CompanyID)

                                    ' Unlike add mode, printing happens after the return/notes
                                    ' handling here, and the form stays on the same bill with the
                                    ' voucher field selected.
                                    Call PrintCall(txt_Bill.Tag, False)
                                    Call RefreshAllData(EumRefresh.ItemList)
                                    txt_VucherNo.SelectAll()
                                    txt_VucherNo.Focus()
                                End If
                            End If
                        End If
                    Else
                        Call Exceptions("Could not Update Bill Transactions.", "SaveBillTransactions")
                        Me.Close()
                    End If
                Else
                    Call Exceptions("Could not Update Bill Master.", "SaveInBillMaster")
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            Call Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            dt.Dispose()
            btn_Save.Enabled = True
            btn_Close.Enabled = True
            Call ShowProcess(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Posts one GARRETRA transaction per row of d, taking the account, amount, add/less id, rate and
    ''' on-amount from that row. The narration comes from cell (3,1) of flx_Misc_Defalt.
    ''' </summary>
    Private Sub SaveGSTItemwiseAccounts(ByVal d As DataTable, ByVal billid As Integer)
        Dim ReverseChargeAccountID As Integer = _ComnFunc.GetReverseChargeAccountID(conn)
        Try
            For Each r As DataRow In d.Rows
                Call Services.SaveGARRETRATransaction(txt_VucherNo.Text, billid, txt_Bill.Text, txt_Account.Tag, r.Item("actransid"), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), r.Item("amount"), flx_Misc_Defalt.Item(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "", "0", _UserID, "", Date.Parse("26/05/1979"), "0", r.Item("altransid"), r.Item("rateamount"), r.Item("onamount"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, False, 0, False, 0, "", "ITEM", "", "", "0", Date.MinValue, False, 0)
            Next
        Catch ex As Exception
            Call Exceptions(ex.Message, "SaveGSTItemwiseAccounts")
        End Try
    End Sub

    ''' <summary>
    ''' Sets or clears the ErrProvdr error for the voucher number. Empty text, a value that Val
    ''' reads as 0 (e.g. "abc"), and a number already used by another bill of the same company and
    ''' menu type are rejected.
    ''' </summary>
    Private Sub txt_VucherNo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
        Dim nRowID As Integer = Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn)

        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbCrLf & "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbCrLf & "Voucher Number should be a valid numeral Greater than Zero.")
        ElseIf Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn) <> 0 Then
            ' Answering Yes switches the form to the bill that already holds this voucher number
            ' instead of flagging an error.
            If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                ' The current voucher and edit reservations are released before the other bill is
                ' loaded.
                Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)

                txt_Bill.Tag = nRowID
                ' LOADING is set around the load so other handlers can tell the fields are being
                ' filled by code.
                LOADING = True
                Call PrepareToLoadExistedBill()
                LOADING = False
            Else
                ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & vbCrLf & "A Voucher, with this number already exist.")
            End If
        Else
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub

    ''' <summary>
    ''' Looks up the broker's transaction id for the current party and returns the first
    ''' ';'-separated token as an integer, e.g. "45;..." gives 45. If that token cannot be
    ''' converted, the error is reported and 0 is returned.
    ''' </summary>
    Private Function GetBrokerID(ByVal BrokerName As String) As Integer
        Dim ID As Integer = 0
        Dim A() As String = Services.GetBrokerTransactionID(BrokerName, txt_Account.Tag, conn).Split(";")

        Try
            ID = Int(A(0))
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetBrokerID")
        End Try

        Return ID
    End Function

#End Region

End Class
