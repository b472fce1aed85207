' Keeps the sale order entry grid, its totals row and the header fields in step, and saves the
' order. EvaluatateFormulaAndTotals recomputes one grid row's formula columns and every flagged
' column total. It then always calls CalculateNETAmount, which copies the Amount total into the
' net amount box. The two account boxes fill their Tag, and for the party account the related
' header fields, from a lister when typing starts. Saving runs ValidateChallan first, then writes
' or updates the bill master, stamps the extra header columns, saves the lines, prints and moves
' to the next bill, with mSaveInProgress shared across the whole sequence.
Imports accountLister

Partial Public Class sorderform
    Inherits System.Windows.Forms.Form

#Region "PrivateDeclares"
    ''' <summary>
    ''' Re-entrancy guard for btn_Save_Click. The save calls Application.DoEvents, so a second click
    ''' can be handled mid-save. It is set before the Try and cleared only in its Finally.
    ''' </summary>
    Private mSaveInProgress As Boolean = False
#End Region
#Region "PrivateMethods"
    ''' <summary>
    ''' Each column's UserData is a pipe-separated string: field 3 holds the formula, field 2 = "1"
    ''' marks a totalled column, and field 1 is compared with "0" for Amount. Column 0 and hidden
    ''' columns are skipped. A column whose UserData has fewer than four fields throws
    ''' IndexOutOfRange, which ends the loop, so later columns are left unevaluated.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim mVal() As String = Nothing
        Try
            With flx_Entry
                Me.Cursor = Cursors.WaitCursor
                For mCol As Integer = 1 To .Cols.Count - 1
                    If .Cols(mCol).Visible = True Then
                        If IsNothing(.Cols(mCol).UserData) = False Then
                            mVal = .Cols(mCol).UserData.ToString.Split("|")
                            If mVal(3).Trim.Length > 0 Then
                                ' The prefix test upper-cases the first four characters, so "iif{"
                                ' and "IIF{" both go to the multiple-decision evaluator. Any other
                                ' formula uses EvaluateExpression.
                                If Mid(mVal(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    ' Amount is recomputed only when a RATE column exists and Rate
                                    ' is above zero. With Rate zero or non-numeric (Val gives 0)
                                    ' and field 1 equal to "0", Amount is forced to 0. Otherwise
                                    ' the existing Amount is kept.
                                    If .Cols(mCol).Name.ToUpper = "Amount".ToUpper Then
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, mVal(3)), .Cols(mCol).Format)
                                            ElseIf mVal(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, mVal(3)), .Cols(mCol).Format)
                                    End If
                                Else
                                    If .Cols(mCol).Name.ToUpper = "Rate".ToUpper Then
                                        ' The Rate column ignores its formula text in this branch
                                        ' and is computed by ComputeItemVATRate with a fixed date
                                        ' string and 0.
                                        flx_Entry(mRow, mCol) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, mCol, "30/06/2017", 0), .Cols(mCol).Format)
                                    ElseIf .Cols(mCol).Name.ToUpper = "Amount".ToUpper Then
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, mVal(3), "", 0, 0, False), .Cols(mCol).Format)
                                            ElseIf mVal(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, mVal(3), "", 0, 0, False), .Cols(mCol).Format)
                                    End If
                                End If
                            End If
                            ' The total is rebuilt from zero over every grid row, including rows
                            ' with no item code. Each step formats the running sum and re-reads it
                            ' with Val, so rounding to the column format happens per step. With
                            ' format "0.00", values 1.5 and 2.25 give "1.50" and then "3.75".
                            If mVal(2) = "1" Then
                                flx_ETotals(0, mCol) = 0.0
                                For I As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals(0, mCol) = Format(Val(flx_ETotals(0, mCol)) + Val(.Item(I, mCol)), flx_ETotals.Cols(mCol).Format)
                                Next I
                            Else
                                ' Columns not flagged for totalling show a blank total cell rather
                                ' than zero.
                                flx_ETotals(0, mCol) = ""
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            ' Runs in Finally, so the net amount box is refreshed even when evaluation stopped on
            ' an exception.
            CalculateNETAmount()
            mVal = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Net amount equals the Amount total cell with no further charges. Returns False and warns
    ''' when that cell is Nothing. With ROUNDOFF_NET_AMT, 1234.5 is shown as "1234.50"; otherwise
    ''' the Double's default string form, "1234.5", is used.
    ''' </summary>
    Private Function CalculateNETAmount() As Boolean
        CalculateNETAmount = False
        Try
            Me.Cursor = Cursors.WaitCursor
            If IsNothing(flx_ETotals.Item(0, "Amount")) = True Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
            Dim mNetAmount As Double = Val(flx_ETotals.Item(0, "Amount"))
            If ROUNDOFF_NET_AMT = True Then
                txt_netamt.Text = mNetAmount.ToString("0.00")
            Else
                txt_netamt.Text = mNetAmount
            End If
            CalculateNETAmount = True
        Catch ex As Exception
            CalculateNETAmount = False
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown
        ' Insert appends a row at the end, and Shift+Delete removes the selected rows. The two
        ' checks are independent, so both are tested on every key.
        If e.KeyCode = Keys.Insert Then InsertNewRowAtLast()
        If e.Shift = True And e.KeyCode = Keys.Delete Then RemoveSelectedRows(0)
    End Sub
    Private Sub txt_MainAc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_MainAc.KeyPress, txt_Account.KeyPress, txt_VucherNo.KeyPress, txtmsk_Date.KeyPress, txt_bill.KeyPress, txt_remarks.KeyPress, cmb_ratelvl.KeyPress, txt_desti.KeyPress, txt_broker.KeyPress, txt_order.KeyPress, TXT_WITHPARCEL.KeyPress, TXT_BILLPARTY.KeyPress
        ' Enter (character 13) is turned into a Tab keystroke, so Enter moves focus to the next
        ' control in tab order in every listed box.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' The lister opens only when the text goes from empty to exactly one character, so further
    ''' typing does not reopen it. Clearing the box resets Tag, which holds the chosen TrnasID, to
    ''' 0. The other account's Tag is passed as the lister's last argument.
    ''' </summary>
    Private Sub txt_MainAc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_MainAc.TextChanged
        Dim dtAccounts As New DataTable
        Try
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                With New listerfrm
                    dtAccounts = .LoadLister(Me.MdiParent, 0, txt_MainAc.Text, "0", COMPANY_ID, CONN, 0, Val(txt_Account.Tag))
                    If dtAccounts.Rows.Count > 0 Then
                        txt_MainAc.Tag = dtAccounts.Rows(0)("TrnasID")
                        txt_MainAc.Text = dtAccounts.Rows(0)("Account")
                        txt_Account.Focus()
                    Else
                        txt_MainAc.Tag = 0
                    End If
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            dtAccounts.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same first-character lister pattern as the main account. A pick also fills the
    ''' destination city, the PARTY_RATE_TYPE and PARTY_ITEM_TYPE globals, and a delivery-to copy of
    ''' the same account.
    ''' </summary>
    Private Sub txt_Account_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.TextChanged
        Dim dtAccounts As New DataTable
        Try
            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0
            ElseIf txt_Account.Text.Length = 1 Then
                With New listerfrm
                    dtAccounts =
                        .LoadLister(Me.MdiParent, 0, txt_Account.Text, "0", COMPANY_ID, CONN, 0, Val(txt_MainAc.Tag))
                    If dtAccounts.Rows.Count > 0 Then
                        txt_Account.Tag = dtAccounts.Rows(0)("TrnasID")
                        txt_Account.Text = dtAccounts.Rows(0)("Account")
                        txt_desti.Text = dtAccounts.Rows(0)("CityName")
                        PARTY_RATE_TYPE = dtAccounts.Rows(0)("pstatus")
                        PARTY_ITEM_TYPE = dtAccounts.Rows(0)("AcTERMS")
                        TXT_DELV_TO.Tag = dtAccounts.Rows(0)("TrnasID")
                        TXT_DELV_TO.Text = dtAccounts.Rows(0)("Account")
                        ' For ITEMWISE, LEVELS must match a combo entry exactly, and a blank or
                        ' unknown value selects "None". For PARTYWISE, LEVELS goes through Val, so
                        ' "2" looks for "2"; if no entry matches, FindStringExact gives -1 and the
                        ' combo is left with no selection.
                        If RATE_LEVEL_TYPE = "ITEMWISE" Then
                            If dtAccounts.Rows(0)("LEVELS").ToString.Trim.Length = 0 Then
                                cmb_ratelvl.SelectedIndex = cmb_ratelvl.FindStringExact("None")
                            Else
                                If cmb_ratelvl.FindStringExact(dtAccounts.Rows(0)("LEVELS").ToString) < 0 Then
                                    cmb_ratelvl.SelectedIndex = cmb_ratelvl.FindStringExact("None")
                                Else
                                    cmb_ratelvl.SelectedIndex = cmb_ratelvl.FindStringExact(dtAccounts.Rows(0)("LEVELS").ToString)
                                End If
                            End If
                        ElseIf RATE_LEVEL_TYPE = "PARTYWISE" Then
                            cmb_ratelvl.SelectedIndex = cmb_ratelvl.FindStringExact(Val(dtAccounts.Rows(0)("LEVELS")))
                        Else
                            cmb_ratelvl.SelectedIndex = cmb_ratelvl.FindStringExact("None")
                        End If
                        ' Called only after the rate level is set, then focus jumps to the voucher
                        ' number.
                        SetAccountMiscInfo(Val(txt_Account.Tag))
                        txt_VucherNo.Focus()
                    Else
                        txt_Account.Tag = 0
                    End If
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            dtAccounts.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Keeps only the digit characters of the trimmed bill text after a leading "0", so "SO-12A"
    ''' becomes "012", which is 12, and text with no digits gives 0. Integer.Parse sits outside the
    ''' Try, so a digit run beyond Integer range throws to the caller.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim mVal As Object = Nothing, mStr As String = "0"
        Try
            For mCtr As Integer = 1 To txt_bill.Text.Trim.Length
                mVal = Mid(txt_bill.Text.Trim, mCtr, 1)
                If IsNumeric(mVal) = True Then mStr = mStr & mVal
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            mVal = Nothing
        End Try
        Return Integer.Parse(mStr)
    End Function
    ''' <summary>
    ''' Calls each Validating handler directly with Nothing arguments to refresh the ErrorProvider,
    ''' then checks the fields in a fixed order. Only the first field with an error is reported and
    ''' focused, and the function returns False.
    ''' </summary>
    Private Function ValidateChallan() As Boolean
        ValidateChallan = False
        Try
            Call txt_MainAc_Validating(Nothing, Nothing)
            Call txt_Account_Validating(Nothing, Nothing)
            Call txt_VucherNo_Validating(Nothing, Nothing)
            Call txt_Bill_Validating(Nothing, Nothing)
            Call txtmsk_Date_Validating(Nothing, Nothing)
            If ErrProvdr.GetError(txt_MainAc) <> "" Then
                MessageBox.Show("Menu Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : txt_MainAc.Focus() : Exit Function
            End If
            If ErrProvdr.GetError(txt_Account) <> "" Then
                MessageBox.Show("Sale Order Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : txt_Account.Focus() : Exit Function
            End If
            If ErrProvdr.GetError(txt_VucherNo) <> "" Then
                MessageBox.Show("Voucher number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : txt_VucherNo.Focus() : Exit Function
            End If
            If ErrProvdr.GetError(txt_bill) <> "" Then
                MessageBox.Show("Sale Order number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : txt_bill.Focus() : Exit Function
            End If
            If ErrProvdr.GetError(txtmsk_Date) <> "" Then
                MessageBox.Show("Transaction date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : txtmsk_Date.Focus() : Exit Function
            End If
            ValidateChallan = True
        Catch ex As Exception
            ValidateChallan = False
            Exceptions(ex.Message, "ValidateChallan")
        End Try
    End Function
    ''' <summary>
    ''' Sums the displayed amount of rows whose item code is non-blank, so empty trailing rows are
    ''' ignored. Returns 0 when there is no AMOUNT column or on any error.
    ''' </summary>
    Private Function GetNETAMOUNT() As Double
        GetNETAMOUNT = 0
        Try
            With flx_Entry
                If FindColumn("AMOUNT") < 0 Then Exit Function
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, "itemcode").Trim.Length > 0 Then
                        GetNETAMOUNT = GetNETAMOUNT + Val(.GetDataDisplay(i, "amount"))
                    End If
                Next i
            End With
        Catch ex As Exception
            GetNETAMOUNT = 0
            Exceptions(ex.Message, "GetNETAMOUNT")
        End Try
    End Function
    ''' <summary>
    ''' The running sum is a Double that is converted back to Integer on each row, with banker's
    ''' rounding. A single row of 2.5 pieces therefore counts as 2.
    ''' </summary>
    Private Function GetTotalPCS() As Integer
        GetTotalPCS = 0
        Try
            With flx_Entry
                If FindColumn("PCS") < 0 Then Exit Function
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, "itemcode").Trim.Length > 0 Then
                        GetTotalPCS = GetTotalPCS + Val(.GetDataDisplay(i, "PCS"))
                    End If
                Next i
            End With
        Catch ex As Exception
            GetTotalPCS = 0
            Exceptions(ex.Message, "GetTotalPCS")
        End Try
    End Function
    ''' <summary>
    ''' Uses the same item-code filter as GetNETAMOUNT, but keeps fractional quantities because the
    ''' result is a Double.
    ''' </summary>
    Private Function GetTotalQTY() As Double
        GetTotalQTY = 0
        Try
            With flx_Entry
                If FindColumn("QTY") < 0 Then Exit Function
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, "itemcode").Trim.Length > 0 Then
                        GetTotalQTY = GetTotalQTY + Val(.GetDataDisplay(i, "QTY"))
                    End If
                Next i
            End With
        Catch ex As Exception
            GetTotalQTY = 0
            Exceptions(ex.Message, "GetTotalQTY")
        End Try
    End Function
    ''' <summary>
    ''' A txt_bill Tag of 0 means a new bill, and SaveInBillMaster returns its ID; otherwise the
    ''' existing bill is updated. An Exit Sub inside the Try still runs Finally, so mSaveInProgress
    ''' is always cleared. When the insert yields an ID of 0 or less, nothing further is written.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Dim mBillID As Integer = Val(txt_bill.Tag), mChainBag As String = "", mCatID As String = "0"
        If mSaveInProgress = True Then Exit Sub
        mSaveInProgress = True
        Try
            If ValidateChallan() = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            lbl_process.Text = "Saving..." : pic_proc.Visible = True
            ' DoEvents lets the "Saving..." label and busy picture paint before the database work.
            Application.DoEvents()
            If mBillID = 0 Then
                mBillID = SaveInBillMaster()
                Application.DoEvents()
            Else
                Application.DoEvents()
                If UpdateBillMaster(mBillID) = False Then Exit Sub
            End If
            If mBillID > 0 Then
                Application.DoEvents()
                ' Maps the packing choice to the withbox text. Index 0, or any index outside 0 to
                ' 3, stores an empty string.
                Select Case rb_type.SelectedIndex
                    Case 0
                        mChainBag = ""
                    Case 1
                        mChainBag = "WITH BOX"
                    Case 2
                        mChainBag = "WITHOUT BOX"
                    Case 3
                        mChainBag = "CHAIN BAG"
                End Select
                Dim mSalesMan As String = CMB_SALESMAN.Text, mSMID As Integer = GetSalemanID()
                ' The catalogue ID comes from EditValue only when the combo shows text; otherwise
                ' "0" is stored.
                If CMB_CATLOG.Text.Trim.Length > 0 Then mCatID = CMB_CATLOG.EditValue
                Dim mQry As String
                ' Text values pass through MySqlHelper.EscapeString before being quoted. The
                ' salesman ID and bill ID are numbers concatenated directly, and the statement
                ' ends with its own commit.
                mQry = "update billmaster set withbox='" & mChainBag & "',bremark='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_WITHPARCEL.Text.Trim.ToUpper) & "',rgbillids='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_BILLPARTY.Text.Trim.ToUpper) & "',salesman='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(mSalesMan) & "',scode=" & mSMID & ",CATID='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(mCatID) & "' where (TrnasID=" & mBillID & "); commit;"
                Services.ExecuteQuery(mQry, True, Me.CONN)
                If SaveBillTransactions(mBillID) = False Then Exit Sub
                lbl_process.Text = "" : pic_proc.Visible = False : Application.DoEvents()
                PrintCall(mBillID, False)
                LoadSalesMen()
                ' After saving, MOVE_PREVIOUS steps back when the Previous button is enabled, and
                ' any other setting steps forward. When that button is disabled, a fresh bill is
                ' prepared, keeping the party if REPEAT_PARTY_ACCOUNT says so.
                Select Case BILL_MOVE_SELECTED_ACTION
                    Case "MOVE_PREVIOUS"
                        If btn_Previous.Enabled = False Then
                            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                        Else
                            btn_Previous.PerformClick()
                        End If
                    Case Else
                        If btn_Next.Enabled = False Then
                            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                        Else
                            btn_Next.PerformClick()
                        End If
                End Select
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SaveData CL")
        Finally
            ' Clears the progress indicator and the guard on every exit path, including validation
            ' failure and the early Exit Sub statements.
            lbl_process.Text = "" : pic_proc.Visible = False
            Me.Cursor = Cursors.Default
            mSaveInProgress = False
        End Try
    End Sub
#End Region
End Class
