' Recalculates formula columns and column totals for the sales order grids, handles keyboard
' navigation and account lookups on the entry fields, and writes the order header through the
' Insert_Bill_Master stored procedure. EvaluatateFormulaAndTotals reads each visible column's
' pipe-separated UserData to decide whether to recompute a cell and whether to total the column
' into flx_ETotals or flxSubTotal. The account text boxes store the chosen account's TrnasID in
' their Tag, and SaveInBillMaster reads those Tags back. ValidateChallan should pass before
' SaveInBillMaster runs, which also uses the GetNETAMOUNT, GetTotalPCS, GetTotalQTY and
' GetNumeralBillNo helpers.
Imports GARRETRA.Validators
Imports GARRETRA
Imports System.Drawing.Printing.PrinterSettings
Imports MySql.Data.MySqlClient

Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes every formula cell of row mRow in the given grid, then rebuilds the total of each
    ''' totalled column from all rows. Errors go to Exceptions under this method's name, and the
    ''' cursor is restored in Finally, so a failure part-way leaves the columns already processed
    ''' updated and the rest unchanged.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer, ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim tmpArr() As String = Nothing
        Try
            With flx
                Me.Cursor = Cursors.WaitCursor
                ' Columns are processed left to right, so an expression in one column sees this
                ' row's freshly recomputed values from earlier columns but the old values of later
                ' ones.
                For ColIndex As Integer = 1 To .Cols.Count - 1
                    If .Cols(ColIndex).Visible = True Then
                        If Not IsNothing(.Cols(ColIndex).UserData) Then
                            ' UserData is a "|"-separated string of at least four fields: field 3
                            ' holds the expression, field 2 is "1" when the column is totalled,
                            ' and field 1 controls zeroing of Amount. Fewer fields raise an index
                            ' error, which the Catch reports.
                            tmpArr = .Cols(ColIndex).UserData.ToString.Split("|")
                            If tmpArr(3).Trim.Length > 0 Then
                                ' An expression starting with "IIF{" (case-insensitive) goes to
                                ' EvaluateMultipleDecisionExpression; any other non-blank
                                ' expression goes to EvaluateExpression.
                                If Mid(tmpArr(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    'it is decision/multiple exrpression column
                                    'calculate decision expression 
                                    If .Cols(ColIndex).Name.ToUpper = "Amount".ToUpper Then   'IF COLUMN EXPRESSION CONTAINS ITEM RATE THEN BY CHANGING ITEM ONLY EXPRESSION MUST BE COMPUTED
                                        ' Amount is recomputed only when FindColumn reports a Rate
                                        ' column and this row's Rate is positive. With Rate 0 or
                                        ' blank, Amount is forced to 0 only when field 1 is "0";
                                        ' otherwise the typed amount stays.
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx(mRow, ColIndex) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, tmpArr(3)), .Cols(ColIndex).Format)
                                            Else
                                                If tmpArr(1) = "0" Then
                                                    .Item(mRow, "Amount") = 0
                                                End If
                                            End If
                                        End If
                                    Else
                                        flx(mRow, ColIndex) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, tmpArr(3)), .Cols(ColIndex).Format)
                                    End If
                                Else
                                    If .Cols(ColIndex).Name.ToUpper = "Rate".ToUpper Then
                                        ' The Rate column ignores its own expression and is filled
                                        ' by ComputeItemVATRate for this row and column.
                                        flx(mRow, ColIndex) = Format(EvaluatEv.ComputeItemVATRate(flx, mRow, ColIndex, "30/06/2017", 0), .Cols(ColIndex).Format)
                                    Else
                                        'normal expression
                                        If .Cols(ColIndex).Name.ToUpper = "Amount".ToUpper Then   'IF COLUMN EXPRESSION CONTAINS ITEM RATE THEN BY CHANGING ITEM ONLY EXPRESSION MUST BE COMPUTED
                                            If FindColumn("RATE") >= 0 Then
                                                If Val(.Item(mRow, "Rate")) > 0 Then
                                                    flx(mRow, ColIndex) = Format(EvaluatEv.EvaluateExpression(flx, mRow, tmpArr(3), "", 0, 0, False), .Cols(ColIndex).Format)
                                                Else
                                                    If tmpArr(1) = "0" Then
                                                        .Item(mRow, "Amount") = 0
                                                    End If
                                                End If
                                            End If
                                        Else
                                            flx(mRow, ColIndex) = Format(EvaluatEv.EvaluateExpression(flx, mRow, tmpArr(3), "", 0, 0, False), .Cols(ColIndex).Format)
                                        End If
                                    End If
                                End If
                            End If
                            ' Totals for flx_Entry go to row 0 of flx_ETotals. Any other grid
                            ' totals into row 0 of flxSubTotal, in the same column index.
                            If flx.Name.ToUpper = "FLX_ENTRY" Then
                                'totalling is to be computed
                                If tmpArr(2) = "1" Then
                                    ' The total is rebuilt from zero over every data row rather
                                    ' than adjusted by the change. For example, rows holding
                                    ' 100.00 and 250.50 give 350.50 in the total column's format.
                                    ' Val turns blank or non-numeric cells into 0.
                                    flx_ETotals(0, ColIndex) = 0 'set total to 0 
                                    For rowIx As Integer = 1 To .Rows.Count - 1
                                        flx_ETotals(0, ColIndex) = Format(Val(flx_ETotals(0, ColIndex)) + Val(.Item(rowIx, ColIndex)), flx_ETotals.Cols(ColIndex).Format)
                                    Next
                                Else
                                    ' Columns not flagged for totalling get an empty total cell,
                                    ' clearing any earlier figure.
                                    flx_ETotals(0, ColIndex) = ""
                                End If
                            Else
                                'total is to be computed
                                If tmpArr(2) = "1" Then
                                    flxSubTotal(0, ColIndex) = 0 'set total to 0 
                                    For rowIx As Integer = 1 To .Rows.Count - 1
                                        ' In this grid, rows whose first entry column displays
                                        ' nothing count as unused and are left out of the
                                        ' subtotal.
                                        If .GetDataDisplay(rowIx, GetFirstEntryCol).Trim.Length > 0 Then
                                            'evaluate total only if item selected
                                            flxSubTotal(0, ColIndex) = Format(Val(flxSubTotal(0, ColIndex)) + Val(.Item(rowIx, ColIndex)), flxSubTotal.Cols(ColIndex).Format)
                                        End If
                                    Next
                                Else
                                    flxSubTotal(0, ColIndex) = ""
                                End If
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            ' The cursor is reset here so it returns to normal even when an evaluation throws.
            tmpArr = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Shared by both grids. Insert appends a row, Shift+Delete removes the selected rows of
    ''' whichever grid raised the event, and Escape moves focus onward.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown, flx_AddLess.KeyDown
        If e.KeyCode = Keys.Insert Then
            InsertNewRowAtLast(sender)
        End If
        If e.Shift And e.KeyCode = Keys.Delete Then
            RemoveSelectedRows(sender, 0)
        End If

        ' Escape walks focus from the entry grid to the add/less grid. From add/less it goes to
        ' the broker box when the transport group is shown, otherwise to the delivery box.
        If e.KeyCode = Keys.Escape Then
            If CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_Entry".ToUpper Then
                flx_AddLess.Focus()
            ElseIf CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_AddLess".ToUpper Then
                If gp_trans.Visible = True Then
                    txt_broker.Focus()
                Else
                    txt_delivto.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txt_MainAc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_MainAc.KeyPress, txt_VucherNo.KeyPress, txtmsk_Date.KeyPress, txt_bill.KeyPress, txtmsk_chDate.KeyPress, txt_challan.KeyPress
        ' Enter in these header fields is turned into Tab, so the user moves field to field with
        ' Enter.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")

    End Sub

    Private Sub txt_MainAc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_MainAc.TextChanged
        ' LOADING suppresses the lookup while the form fills the text programmatically, so loading
        ' a saved order does not pop up the lister.
        If LOADING = True Then Return
        Dim dt As New DataTable
        Try
            ' Clearing the box sets Tag to 0, which the save treats as no main account.
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                ' The lister opens only when the text reaches exactly one character. The other
                ' account box's Tag is passed along, so each lookup knows the account chosen in
                ' the other box. At any other length Tag is left as it is, so it keeps the picked
                ' ID while the text is edited.
                dt = New accountLister.listerfrm().LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.LISTER_MAC_ACCOUNT, txt_MainAc.Text, "0", COMPANY_ID, CONN, 0, Val(txt_Account.Tag))
                If dt.Rows.Count > 0 Then
                    ' Tag carries the selected account's TrnasID. Val(txt_MainAc.Tag) is what
                    ' SaveInBillMaster stores as pmnuAcTransID.
                    txt_MainAc.Tag = dt.Rows(0)("TrnasID")
                    txt_MainAc.Text = dt.Rows(0)("Account")
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub txt_Account_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Account.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Enter advances only after an account has been picked (Tag > 0), so the user cannot
            ' leave the box with Enter on typed text alone.
            If Val(txt_Account.Tag) > 0 Then
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub

    Private Sub txt_Account_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.TextChanged
        If LOADING = True Then Return
        Dim dt As New DataTable
        Try
            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0
            ElseIf txt_Account.Text.Length = 1 Then
                ' Same one-character trigger as the main account box, passing the main account's
                ' Tag to the lister.
                dt = New accountLister.listerfrm().LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.LISTER_MAC_ACCOUNT, txt_Account.Text, "0", COMPANY_ID, CONN, 0, Val(txt_MainAc.Tag))
                If dt.Rows.Count > 0 Then
                    txt_Account.Tag = dt.Rows(0)("TrnasID")
                    txt_Account.Text = dt.Rows(0)("Account")
                    ' The party's TDS percentage is kept in PARTY_TDS_PERC for later use; a failed
                    ' lookup resets it to 0.
                    PARTY_TDS_PERC = Val(dt.Rows(0)("TDSPER"))
                    ' The delivery party defaults to the selected account only when the user has
                    ' not already filled it in, so an existing delivery choice is never
                    ' overwritten.
                    If txt_delivto.Text.Trim.Length = 0 Then
                        txt_delivto.Text = txt_Account.Text
                        txt_delivto.Tag = txt_Account.Tag
                    End If
                    SendKeys.Send("{TAB}")
                Else
                    ' No match leaves the account unselected (Tag 0), which the Enter handler
                    ' above treats as not ready to advance.
                    txt_Account.Tag = 0
                    If txt_delivto.Text.Trim.Length = 0 Then
                        txt_delivto.Text = ""
                        txt_delivto.Tag = 0
                    End If
                    PARTY_TDS_PERC = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds an integer bill number from the digits of the trimmed txt_bill text, returning 0 when
    ''' there are none.
    ''' </summary>
    Private Function GetNumeralBillNo(Optional ByVal copybillno As String = "") As Integer
        Dim sTMP As String = "0"
        Dim CH As Object
        Dim sbillno As String
        sbillno = IIf(copybillno.Trim.Length = 0, txt_bill.Text, copybillno)
        Try
            ' Non-digit characters are dropped and the digits are joined in order after a leading
            ' "0". For example, "SO-12A3" becomes "0123", which parses to 123, and "ABC" stays
            ' "0", which parses to 0.
            For i As Integer = 1 To txt_bill.Text.Trim.Length
                CH = Mid(txt_bill.Text.Trim, i, 1)
                If IsNumeric(CH) Then
                    sTMP = sTMP & CH
                End If

            Next


        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            CH = Nothing
        End Try
        ' Integer.Parse sits outside the Try, so a digit run beyond the Integer range throws to
        ' the caller.
        Return Integer.Parse(sTMP)
    End Function
    ''' <summary>
    ''' Runs the header fields' Validating handlers so ErrProvdr holds fresh errors, then reports
    ''' only the first failing field and focuses it. It returns True only when none of the five
    ''' fields has an error.
    ''' </summary>
    Private Function ValidateChallan() As Boolean
        ValidateChallan = False
        Try
            ' The handlers are called with Nothing for sender and event args, so they must not
            ' rely on either.
            txt_MainAc_Validating(Nothing, Nothing)
            txt_Account_Validating(Nothing, Nothing)
            txt_VucherNo_Validating(Nothing, Nothing)
            txt_Bill_Validating(Nothing, Nothing)
            txtmsk_Date_Validating(Nothing, Nothing)
            ' The checks run in a fixed order (main account, account, voucher, bill, date), so
            ' with several bad fields the user sees one message per attempt.
            If ErrProvdr.GetError(txt_MainAc) <> "" Then
                MessageBox.Show("Menu Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_MainAc.Focus()
            ElseIf ErrProvdr.GetError(txt_Account) <> "" Then
                MessageBox.Show("Sale Order Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_Account.Focus()
            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                MessageBox.Show("Voucher number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_VucherNo.Focus()
            ElseIf ErrProvdr.GetError(txt_bill) <> "" Then
                MessageBox.Show("Sale Order challan number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_bill.Focus()
            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                MessageBox.Show("Transaction date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtmsk_Date.Focus()
            Else
                ValidateChallan = True
            End If
        Catch ex As Exception
            ValidateChallan = False
            Exceptions(ex.Message, "ValidateChallan")
        End Try
    End Function

    ''' <summary>
    ''' Sums the Amount column of flx_Entry over rows with a positive item code. It returns 0 when
    ''' there is no Amount column or on any error.
    ''' </summary>
    Private Function GetNETAMOUNT() As Double
        GetNETAMOUNT = 0
        Try
            With flx_Entry
                If FindColumn("AMOUNT") >= 0 Then
                    For ix As Integer = 1 To .Rows.Count - 1
                        ' A row counts only when Val of its displayed item code is above 0, so
                        ' blank rows and rows with non-numeric codes are skipped.
                        If Val(.GetDataDisplay(ix, "itemcode")) > 0 Then
                            GetNETAMOUNT = GetNETAMOUNT + Val(.GetDataDisplay(ix, "amount"))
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
    ''' Totals the PCS column of item rows the same way as GetNETAMOUNT.
    ''' </summary>
    Private Function GetTotalPCS() As Integer
        GetTotalPCS = 0
        Try
            With flx_Entry
                If FindColumn("PCS") >= 0 Then
                    For ix As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(ix, "itemcode")) > 0 Then
                            ' Val returns Double and the sum is stored back into the Integer
                            ' result each row, so fractional piece counts are rounded at each
                            ' step.
                            GetTotalPCS = GetTotalPCS + Val(.GetDataDisplay(ix, "PCS"))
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
    ''' Totals the QTY column of item rows as a Double, keeping fractions.
    ''' </summary>
    Private Function GetTotalQTY() As Double
        GetTotalQTY = 0
        Try
            With flx_Entry
                If FindColumn("QTY") >= 0 Then
                    For ix As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(ix, "itemcode")) > 0 Then
                            GetTotalQTY = GetTotalQTY + Val(.GetDataDisplay(ix, "QTY"))
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            GetTotalQTY = 0
            Exceptions(ex.Message, "GetTotalQTY")
        End Try
    End Function

    ''' <summary>
    ''' Save data in billmaster
    ''' </summary>
    Private Function SaveInBillMaster() As Integer
        ' Inserts one billmaster row through the stored procedure and returns the new TrnasID, or
        ' 0 if anything fails, so callers can treat 0 as not saved.
        SaveInBillMaster = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            Using co As New MySqlCommand("Insert_Bill_Master", CONN)
                ' The command waits as long as the connection's own timeout instead of the command
                ' default.
                co.CommandTimeout = CONN.ConnectionTimeout
                co.CommandType = CommandType.StoredProcedure
                ' The new ID comes from Services.GetMaxNo on billmaster.TrnasID before the insert
                ' and is both sent as pTrnasID and returned.
                SaveInBillMaster = Services.GetMaxNo("billmaster", "TrnasID",, CONN)
                co.Parameters.AddWithValue("pTrnasID", SaveInBillMaster)
                co.Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                co.Parameters.AddWithValue("pCoID", COMPANY_ID)
                co.Parameters.AddWithValue("pMenuType", MENU_TYPE)

                co.Parameters.AddWithValue("pAcTrnasID", Val(txt_Account.Tag))
                co.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(txt_Account.Tag), CONN))
                co.Parameters.AddWithValue("pmnuAcTransID", Val(txt_MainAc.Tag))
                co.Parameters.AddWithValue("pBill", txt_bill.Text.Trim.ToUpper)
                co.Parameters.AddWithValue("pChalln", txt_challan.Text.Trim.ToUpper)
                ' Header dates go through VALIDATOR.GetValidFormattedDate. Audit and order dates
                ' further down use today's date as yyyy/MM/dd.
                co.Parameters.AddWithValue("pBillDate", VALIDATOR.GetValidFormattedDate(txtmsk_Date.Text))
                co.Parameters.AddWithValue("pBrokerCode", Val(txt_broker.Tag))

                co.Parameters.AddWithValue("pTranportrCode", Val(cmb_transport.Tag))
                co.Parameters.AddWithValue("pHasteCode", Val(cmb_haste.Tag))
                ' Free-text fields pass through VALIDATOR.GetStringToSave with per-field limits:
                ' 20 for LR and case numbers, 10 for cases, 30 for remarks, 50 for destination.
                co.Parameters.AddWithValue("pLRNumber", VALIDATOR.GetStringToSave(txt_lrno.Text, 20, True))
                co.Parameters.AddWithValue("pLRDate", VALIDATOR.GetValidFormattedDate(txt_msk_lrdate.Text))
                co.Parameters.AddWithValue("pCaseNo", VALIDATOR.GetStringToSave(txt_case_no.Text, 20, True))
                co.Parameters.AddWithValue("pNoOfCases", VALIDATOR.GetStringToSave(txt_cases.Text, 10, True))
                co.Parameters.AddWithValue("pWeight", Val(txt_weight.Text))
                co.Parameters.AddWithValue("pFreight", Val(txt_freight.Text))

                co.Parameters.AddWithValue("pDhara", Val(txt_dhara.Text))
                co.Parameters.AddWithValue("pPayDays", Val(txt_pdays.Text))
                co.Parameters.AddWithValue("pRemarks", VALIDATOR.GetStringToSave(txt_remarks.Text, 30, True))

                ' pNetAmount and pActualNetAmount come from the form's NET_AMOUNT and
                ' ACTUAL_NET_AMOUNT fields. pGAmt and pact_recamt are recomputed from the grid by
                ' GetNETAMOUNT.
                co.Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                co.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                co.Parameters.AddWithValue("pOrderNo", 0)
                co.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                co.Parameters.AddWithValue("pUserID", USER_ID)
                co.Parameters.AddWithValue("pUpdatedUser", USER_ID)
                co.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                co.Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                co.Parameters.AddWithValue("pSlipVoucher", 0)
                co.Parameters.AddWithValue("pUpd", "0")
                co.Parameters.AddWithValue("pRecPayAmount", 0)
                co.Parameters.AddWithValue("pchecker", "")
                co.Parameters.AddWithValue("pEPTID", _eptId)

                'added for challan filiing
                co.Parameters.AddWithValue("pGAmt", GetNETAMOUNT())
                ' Val(txt_delivto.Tag) is the delivery party's account ID, defaulted from the
                ' order account in txt_Account_TextChanged.
                co.Parameters.AddWithValue("pDelivery", Val(txt_delivto.Tag))
                co.Parameters.AddWithValue("pDestination", VALIDATOR.GetStringToSave(txt_desti.Text, 50, True))
                ' DateTime.Parse reads the masked text in the current culture. If it cannot parse,
                ' the exception is caught and the method returns 0 without inserting. The due date
                ' and check date both take the transaction date.
                co.Parameters.AddWithValue("pduedate", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                ' Stores the digits-only numeric form of the bill text alongside the full
                ' upper-cased text sent as pBill.
                co.Parameters.AddWithValue("pbillno", GetNumeralBillNo(txt_bill.Text))
                co.Parameters.AddWithValue("pchdt", Format(DateTime.Parse(txtmsk_chDate.Text), "yyyy/MM/dd"))
                co.Parameters.AddWithValue("pcheckdt", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                co.Parameters.AddWithValue("pgodown", "")
                co.Parameters.AddWithValue("plotno", "")
                co.Parameters.AddWithValue("pterms", "")
                ' Piece and quantity totals cover only rows with a positive item code, matching
                ' the amount totals.
                co.Parameters.AddWithValue("ptot_pcs", GetTotalPCS())
                co.Parameters.AddWithValue("ptot_qty", GetTotalQTY())
                co.Parameters.AddWithValue("pEXCNG_AMT", 0)
                co.Parameters.AddWithValue("pEXCNG_RATE", 0)
                co.Parameters.AddWithValue("pTAX_TYPE", "")
                co.Parameters.AddWithValue("pINV_TYPE", "")

                co.Parameters.AddWithValue("pact_recamt", GetNETAMOUNT())

                ' Only this call writes to the database; any exception before it means nothing was
                ' inserted.
                co.ExecuteNonQuery()

            End Using
        Catch ex As Exception
            ' On failure the ID already taken from GetMaxNo is discarded and 0 is returned.
            SaveInBillMaster = 0
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function


End Class
