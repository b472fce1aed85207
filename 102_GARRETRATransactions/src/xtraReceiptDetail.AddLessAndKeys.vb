' Drives the receipt form's adjustment grid and its keyboard flow. CalculateAddLess fills one
' FLX_PAY row with an amount and a running balance: a RECEIPT row uses up the cheque, and any
' other row applies an add/less rule read from addless_master. Each row's balance follows on from
' the row above, and row 1 starts from the amount of the bill selected in FLX_BILLS, so rows must
' be worked out top to bottom. MoveBackToBillGrd then writes the payment results back onto the
' current bill row, asks whether the bill is paid, cuts FLX_PAY back to its first row and moves
' on. The key and validation handlers move focus between cheque amount, bill grid, payment grid,
' remarks and Save.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators


Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Private Members"
#End Region


#Region "Controls"
#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Calculate addless values for specified row
    ''' </summary>
    Private Function CalculateAddLess(ByVal pRow As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim strSQL As String = ""
        Dim daAddLess As DataTable = New DataTable
        Dim alOn As String = ""
        Dim alRate As Double = 0
        Dim alOnAmt As Double = 0
        Dim alAmt As Double = 0
        Dim alBehave As String = ""
        Dim alMode As String = ""
        Dim alBalance As Double = 0
        Dim rndModeText As String = ""
        Dim rndDecimals As Integer = 0
        Dim BillBal As Double = 0
        Dim RGBal As Double = 0
        Dim CurrText As String = ""
        Dim ChqBal As Double = 0
        Dim AdjBal As Double = 0

        Try
            With FLX_PAY
                ' The row's type text picks the path: "RECEIPT" takes money from the cheque, and
                ' any other text is looked up by description in addless_master.
                CurrText = .GetDataDisplay(pRow, _fcPay.types)
                If CurrText = "RECEIPT" Then
                    ' AdjBal and BillBal both take the amount of the bill row currently selected
                    ' in FLX_BILLS.
                    AdjBal = Val(FLX_BILLS.GetDataDisplay(FLX_BILLS.Row, _fcBills.amt))
                    BillBal = AdjBal
                    ChqBal = GetChequeBalance(pRow)
                    ' Row 1 receives the smaller of the bill amount and this row's cheque balance,
                    ' e.g. bill 5000 with cheque balance 3000 gives RGBal 3000.
                    If pRow = 1 Then
                        If BillBal <= ChqBal Then
                            RGBal = BillBal
                        Else
                            RGBal = ChqBal
                        End If
                    Else
                        ' Later rows check the bill against the overall cheque balance,
                        ' GetChequeBalance(0). If the bill fits, they default to the previous
                        ' row's balance; if not, they default to the overall cheque balance.
                        If BillBal <= GetChequeBalance(0) Then
                            RGBal = Val(.GetDataDisplay(pRow - 1, _fcPay.Balance))
                        Else
                            RGBal = GetChequeBalance(0)
                        End If
                    End If


                    ' A zero Amount cell is filled with the default RGBal, and a typed amount is
                    ' kept as it is.
                    If Val(.GetDataDisplay(pRow, _fcPay.Amount)) = 0 Then
                        alAmt = RGBal
                    Else
                        alAmt = Val(.GetDataDisplay(pRow, _fcPay.Amount))
                    End If
                    .Item(pRow, _fcPay.Amount) = alAmt
                    ' Row 1 reduces the bill amount, and later rows reduce the previous row's
                    ' balance, e.g. bill 5000 minus amount 3000 leaves a balance of 2000.
                    If pRow = 1 Then
                        alBalance = BillBal - alAmt
                    Else
                        alBalance = Val(.GetDataDisplay(pRow - 1, _fcPay.Balance)) - alAmt
                    End If
                    .Item(pRow, _fcPay.Balance) = alBalance
                    bResult = True
                Else
                    ' A zero onamt cell means the base amount is worked out below; a non-zero
                    ' value typed by the user is kept as the base.
                    alRate = Val(.GetDataDisplay(pRow, _fcPay.rate))
                    BillBal = Val(FLX_BILLS.GetDataDisplay(FLX_BILLS.Row, _fcBills.amt))
                    alOnAmt = Val(.GetDataDisplay(pRow, _fcPay.onamt))
                    ' The description is escaped with MySqlHelper.EscapeString before it is
                    ' concatenated into the query.
                    strSQL = "select * from addless_master where (ALDescptn='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(CurrText) & "');"
                    daAddLess = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
                    If daAddLess.Rows.Count > 0 Then
                        ' Each matching master row overwrites the rule fields, so when several
                        ' rows share a description the last one returned decides.
                        For Each row As DataRow In daAddLess.Rows
                            alOn = row.Item("ALSourceVal").ToString.ToUpper()
                            alBehave = row.Item("ALBehavior").ToString.ToUpper()
                            alMode = row.Item("ALOutput").ToString.ToUpper()
                            rndModeText = row.Item("rndmode").ToString.ToUpper()
                            rndDecimals = Val(row.Item("rmddesml"))
                        Next
                        'Get ON amount
                        If pRow = 1 Then
                            ' Row 1 always works on GROSS AMOUNT, whatever ALSourceVal says, and
                            ' starts its balance from the bill amount.
                            alOn = "GROSS AMOUNT"
                            RGBal = BillBal
                        Else
                            ' A previous row with typeid -1 also forces GROSS AMOUNT. Either way
                            ' the starting balance is the previous row's balance.
                            If Val(.GetDataDisplay(pRow - 1, _fcPay.typeid)) = -1 Then
                                alOn = "GROSS AMOUNT"
                                RGBal = Val(.GetDataDisplay(pRow - 1, _fcPay.Balance))
                            Else
                                RGBal = Val(.GetDataDisplay(pRow - 1, _fcPay.Balance))
                            End If
                        End If
                        ' The base is filled only when onamt is zero. GROSS AMOUNT uses the bill
                        ' amount, pieces and quantity come from the text boxes, and any other
                        ' source uses the previous row's balance. Row 1 never reaches Case Else
                        ' because it was forced to GROSS AMOUNT.
                        Select Case alOn
                            Case "GROSS AMOUNT"
                                If Val(.GetDataDisplay(pRow, _fcPay.onamt)) = 0 Then
                                    alOnAmt = BillBal
                                End If
                            Case "ON PIECES"
                                If Val(.GetDataDisplay(pRow, _fcPay.onamt)) = 0 Then
                                    alOnAmt = Val(TXT_BL_PCS.Text)
                                End If
                            Case "ON QUANTITY"
                                If Val(.GetDataDisplay(pRow, _fcPay.onamt)) = 0 Then
                                    alOnAmt = Val(TXT_BL_QTY.Text)
                                End If
                            Case Else
                                If Val(.GetDataDisplay(pRow, _fcPay.onamt)) = 0 Then
                                    alOnAmt = Val(.GetDataDisplay(pRow - 1, _fcPay.Balance))
                                End If
                        End Select

                        'Get Amount for PERCENTAGE/FIXED
                        Select Case alMode
                            ' PERCENTAGE takes rate percent of the base, e.g. 2000 at rate 2 gives
                            ' 40. Any other output multiplies, so 2000 × 2 gives 4000.
                            Case "PERCENTAGE"
                                alAmt = alOnAmt * alRate / 100
                            Case Else
                                alAmt = alOnAmt * (alRate)
                        End Select
                        'Round amount
                        Select Case rndModeText
                            ' ROUND-OFF and ROUND-UP round to the number of decimals set in the
                            ' master row, and any other mode just rounds to 4 decimals.
                            Case "ROUND-OFF"
                                alAmt = _ComnFnc.GetRoundedValue(RndMode.ROUNDOFF, rndDecimals, alAmt, "0.00")
                            Case "ROUND-UP"
                                alAmt = _ComnFnc.GetRoundedValue(RndMode.ROUNDUP, rndDecimals, alAmt, "0.00")
                            Case Else
                                alAmt = Math.Round(alAmt, 4)
                        End Select
                        'Get balance amount
                        Select Case alBehave
                            ' LESS, RGB and RGP subtract the amount, e.g. 2000 − 40 = 1960. TDS
                            ' records the amount but carries the balance forward unchanged. Every
                            ' other behaviour adds the amount.
                            Case "LESS", "RGB", "RGP"
                                alBalance = RGBal - alAmt
                            Case "TDS" 'TDS PURPOSE
                                alBalance = RGBal
                            Case Else
                                alBalance = RGBal + alAmt
                        End Select


                        ' The base is written back only when it was derived, so a base the user
                        ' typed is never overwritten.
                        If Val(.GetDataDisplay(pRow, _fcPay.onamt)) = 0 Then
                            .Item(pRow, _fcPay.onamt) = alOnAmt
                        End If

                        .Item(pRow, _fcPay.Amount) = alAmt
                        .Item(pRow, _fcPay.Balance) = alBalance
                    End If
                    ' The result is True even when no master row matched; in that case the row's
                    ' cells are left untouched.
                    bResult = True
                End If


            End With
        Catch ex As Exception
            ' Any exception shows a message tagged [SetALData] and returns False.
            bResult = False
            XtraMessageBox.Show("[SetALData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally disposes the DataTable on every path, including the RECEIPT path, which
            ' never filled it.
            daAddLess.Dispose()
        End Try
        Return bResult
    End Function


    ''' <summary>
    ''' Disable Editing of 
    ''' </summary>
    Private Sub FLX_PAY_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PAY.BeforeEdit
        ' The Balance column is computed and never editable, so the edit is cancelled and the
        ' cursor moves to Remark.
        If e.Col = _fcPay.Balance Then
            e.Cancel = True
            FLX_PAY.Col = _fcPay.Remark
        End If
        ' The Types column can always be edited so that a description can be chosen on any row.
        If e.Col = _fcPay.types Then
            Return
        End If
        ' A row with a zero or empty alid is locked in every column except Types.
        If Val(FLX_PAY.GetDataDisplay(e.Row, _fcPay.alid)) = 0 Then
            e.Cancel = True
            Return
        End If
        ' A row with a non-negative typeid allows editing of every remaining column.
        If Not Val(FLX_PAY.GetDataDisplay(e.Row, _fcPay.typeid)) < 0 Then
            Return
        End If
        ' A row with a negative typeid allows only Amount and Remark; every other column is
        ' cancelled below.
        If e.Col = _fcPay.Amount Or e.Col = _fcPay.Remark Then
            Return
        End If
        e.Cancel = True

    End Sub


    ''' <summary>
    ''' Verify the premium description is already selected or not
    ''' </summary>
    ''' <param name="pRow">Current Row</param>
    ''' <returns>Result</returns>
    Private Function IsDescriptionSelected(ByVal pRow As Integer) As Boolean
        Dim bResult As Boolean = False
        Try
            With FLX_PAY
                ' Compares case-insensitively against every other data row from row 1 onward. It
                ' warns and returns True at the first duplicate it finds.
                For intRowIndex As Integer = 1 To .Rows.Count - 1
                    If intRowIndex <> pRow Then
                        If (.GetDataDisplay(intRowIndex, _fcPay.types).ToUpper = .GetDataDisplay(pRow, _fcPay.types).ToUpper) Then
                            bResult = True
                            XtraMessageBox.Show("Specified description already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' On an exception the result stays False, so the description counts as not selected.
            XtraMessageBox.Show("[IsDescriptionSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function


    Private Function MoveBackToBillGrd() As Boolean
        Dim bResult As Boolean = False
        Dim billid As Integer = 0
        Dim BillBalance As Double = 0
        Dim IsOK As Boolean = True
        Try
            With FLX_BILLS
                ' Acts only when the current bill row's type is BILL; otherwise it returns False
                ' and changes nothing.
                If .GetDataDisplay(.Row, _fcBills.types) = "BILL" Then
                    billid = Val(.GetDataDisplay(.Row, _fcBills.billid))
                    ' If AddNewRows fails, the bill row is not updated, but IsOK is still True, so
                    ' the focus handling below still runs.
                    If AddNewRows(billid) Then
                        ' Refreshes, in order, the bill row's current payment, its balance, the
                        ' cheque amount, the cheque balance, the remarks and the totals.
                        .Item(.Row, _fcBills.currentpay) = GetPaymentAmount(billid)
                        BillBalance = GetBillBalance(billid)
                        .Item(.Row, _fcBills.bilbal) = BillBalance
                        TXT_CHQ_AMT.Text = GenerateChequeAmount()
                        .Item(.Row, _fcBills.chqbal) = GetChequeBalance(0).ToString("0.00")
                        GenerateRemarks()
                        CalculateTotals()

                        ' A balance at or below zero asks whether the voucher is paid, and the
                        ' wording depends on whether an RG amount remains. Cancel keeps the
                        ' payment grid and sends focus back to its last row's Types cell.
                        If BillBalance <= 0 Then
                            If GetRGAmount(billid) <= 0 Then
                                Select Case XtraMessageBox.Show("Do you want to paid this voucher?", My.Application.Info.Title & " - Confirm Paid Voucher", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                    Case Windows.Forms.DialogResult.Yes
                                        FLX_BILLS.SetCellCheck(FLX_BILLS.Row, _fcBills.paid, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    Case Windows.Forms.DialogResult.No
                                        FLX_BILLS.SetCellCheck(FLX_BILLS.Row, _fcBills.paid, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    Case Else
                                        IsOK = False
                                        FLX_PAY.Row = FLX_PAY.Rows.Count - 1
                                        FLX_PAY.Col = _fcPay.types
                                        FLX_PAY.Select()
                                        FLX_PAY.Focus()
                                End Select
                            Else
                                Select Case XtraMessageBox.Show("RG balance included with adjustments." & vbNewLine & vbNewLine & "Do you want to paid this voucher?", My.Application.Info.Title & " - Confirm Paid Voucher", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                    Case Windows.Forms.DialogResult.Yes
                                        FLX_BILLS.SetCellCheck(FLX_BILLS.Row, _fcBills.paid, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    Case Windows.Forms.DialogResult.No
                                        FLX_BILLS.SetCellCheck(FLX_BILLS.Row, _fcBills.paid, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    Case Else
                                        IsOK = False
                                        FLX_PAY.Row = FLX_PAY.Rows.Count - 1
                                        FLX_PAY.Col = _fcPay.types
                                        FLX_PAY.Select()
                                        FLX_PAY.Focus()
                                End Select
                            End If
                        Else
                            ' A bill that still has a balance is marked unpaid without asking.
                            FLX_BILLS.SetCellCheck(FLX_BILLS.Row, _fcBills.paid, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If
                        If IsOK Then
                            ' Unless the user cancelled, the payment grid is cut back to its first
                            ' row, ready for the next bill, and the method returns True.
                            FLX_PAY.Rows.Count = 1
                            bResult = True
                        End If
                    End If
                    If IsOK Then
                        ' When the cheque is fully used, focus goes to remarks. Otherwise it moves
                        ' to the next bill row, appending one at the end of the grid. That row
                        ' opens on Remark if it already holds a bill, or on Types if it does not.
                        If Val(TXT_CHQ_BALANCE.Text) <= 0 Then
                            TXT_REMARKS.Select()
                            TXT_REMARKS.Focus()
                        Else
                            If IsOK Then
                                If .Row = .Rows.Count - 1 Then
                                    InsertNewRow(FLX_BILLS, .Row)
                                Else
                                    If Val(.GetDataDisplay(.Row + 1, _fcBills.billid)) <> 0 Then
                                        .Row = .Row + 1
                                        .Col = _fcBills.Remark
                                    Else
                                        .Row = .Row + 1
                                        .Col = _fcBills.types
                                    End If
                                End If
                                .Select()
                                .Focus()
                            End If

                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[MoveBackToBillGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function


    ''' <summary>
    ''' Handler with no body, so key presses in the payment grid get no special handling here.
    ''' </summary>
    Private Sub FLX_PAY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FLX_PAY.KeyPress
    End Sub


    Private Sub TXT_CHQ_AMT_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_CHQ_AMT.KeyPress
        ' Reacts only to Enter (character code 13).
        If Asc(e.KeyChar) = 13 Then
            If Val(TXT_CHQ_AMT.Text) = 0 Then
                XtraMessageBox.Show("Invalid amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' For a cash book, an amount above 10000 is rejected and the field is reset to 0.
            If _ComnFnc.GetAccountType(TXT_BOOK.Tag, _CONN) = ACCOUNTTYPES.CASH Then
                If Val(TXT_CHQ_AMT.Text) > 10000 Then
                    XtraMessageBox.Show("Cash receipt exceeding 10000/-", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    TXT_CHQ_AMT.Text = 0
                    Return
                End If
            End If

            ' On a new voucher (Tag zero), an empty cheque balance is set to the entered amount.
            If Val(TXT_VOUCHER.Tag) = 0 Then
                If Val(TXT_CHQ_BALANCE.Text) = 0 Then
                    TXT_CHQ_BALANCE.Text = Val(TXT_CHQ_AMT.Text).ToString("0.00")
                End If
            End If
            ' When _FLX_HIDDEN holds rows beyond its first, focus goes straight to the bill grid
            ' without asking.
            If _FLX_HIDDEN.Rows.Count > 1 Then
                SetFocusToBillGrd()
                Return
            End If
            ' Both branches ask the same question: Yes goes to the bill grid, No goes to remarks,
            ' and Cancel returns to the amount with its text selected.
            If Val(TXT_BILLNO.Text) > 0 Then
                Select Case XtraMessageBox.Show("Do you want to adjust this amount with bill?", My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    Case Windows.Forms.DialogResult.Yes
                        SetFocusToBillGrd()
                    Case Windows.Forms.DialogResult.No
                        TXT_REMARKS.Select()
                        TXT_REMARKS.Focus()
                    Case Else
                        TXT_CHQ_AMT.SelectAll()
                        TXT_CHQ_AMT.Focus()
                End Select
            Else
                Select Case XtraMessageBox.Show("Do you want to adjust this amount with bill?", My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    Case Windows.Forms.DialogResult.Yes
                        SetFocusToBillGrd()
                    Case Windows.Forms.DialogResult.No
                        TXT_REMARKS.Select()
                        TXT_REMARKS.Focus()
                    Case Else
                        TXT_CHQ_AMT.SelectAll()
                        TXT_CHQ_AMT.Focus()
                End Select
            End If
        End If
    End Sub


    Private Sub SetFocusToBillGrd()
        Try
            ' When the grid has data rows, a row without a bill value opens on Types, and a row
            ' with one is reloaded through LoadFromPaymentGrd. A grid with only its first row gets
            ' a new row inserted.
            If FLX_BILLS.Rows.Count > 1 Then
                If Val(FLX_BILLS.GetDataDisplay(FLX_BILLS.Row, _fcBills.bill)) = 0 Then
                    FLX_BILLS.Col = _fcBills.types
                Else
                    LoadFromPaymentGrd(FLX_BILLS.Row)
                End If
            Else
                InsertNewRow(FLX_BILLS, -1)
            End If
            FLX_BILLS.Select()
            FLX_BILLS.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[SetFocusToBillGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub TXT_REMARKS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_REMARKS.GotFocus
        ' Trims the remarks, appends one space and sends End, so the caret lands after the
        ' existing text ready for more typing. Empty remarks are left alone.
        If TXT_REMARKS.Text.Trim.Length > 0 Then
            TXT_REMARKS.Text = TXT_REMARKS.Text.Trim & " "
            SendKeys.Send("{END}")
        End If

    End Sub


    Private Sub TXT_REMARKS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_REMARKS.KeyPress
        ' Enter in remarks moves focus to the Save button.
        If Asc(e.KeyChar) = 13 Then
            BTN_SAVE.Select()
            BTN_SAVE.Focus()
        End If
    End Sub


    Private Sub TXT_VH_DATE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TXT_VH_DATE.Validating
        ' When _Validator rejects the voucher date, the field is reset to today's date and gets
        ' focus again.
        If _Validator.ValidateTrasactionDate(TXT_VH_DATE.Text, _COMPANYID, _CONN, 0, True, False, True) = False Then
            TXT_VH_DATE.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_VH_DATE.Focus()
        End If
    End Sub


    Private Sub TXT_CHQ_DT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TXT_CLG_DATE.Validating
        ' The clearing date gets the same check, resetting to today and refocusing when it is
        ' rejected.
        If _Validator.ValidateTrasactionDate(TXT_CLG_DATE.Text, _COMPANYID, _CONN, 0, True, False, True) = False Then
            TXT_CLG_DATE.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_CLG_DATE.Focus()
        End If
    End Sub


    Private Sub FLX_BILLS_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX_BILLS.KeyDown
        ' Shift+Delete, with no Ctrl or Alt, removes the current bill row.
        If Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then
            If FLX_BILLS.Row < 0 Then
                Return
            End If
            Dim billid As Integer = Val(FLX_BILLS.GetDataDisplay(FLX_BILLS.Row, _fcBills.billid))
            ' A row with a bill id on an unsaved voucher (Tag zero) is deleted directly through
            ' DeleteBillData. On a saved voucher the user must confirm first (default No), and the
            ' saved net amount is then updated.
            If billid <> 0 Then
                If Val(TXT_VOUCHER.Tag) = 0 Then
                    If DeleteBillData(billid) Then
                        FLX_BILLS.Rows.Remove(FLX_BILLS.Row)
                    End If

                Else
                    If XtraMessageBox.Show("Saved Bill/RG/Part adjustments with this voucher will be removed." & vbNewLine & "Are you sure you want to delete this selection?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        If DeleteBillData(billid) Then
                            FLX_BILLS.Rows.Remove(FLX_BILLS.Row)
                            SetNetAmountUpdateBill(True, Val(TXT_VOUCHER.Tag), 0)
                        End If
                    End If
                End If
            Else
                ' A row without a bill id has nothing saved, so it is simply removed from the
                ' grid.
                FLX_BILLS.Rows.Remove(FLX_BILLS.Row)
            End If
            ' After every Shift+Delete the cheque balance text is recalculated from
            ' GetChequeBalance(0).
            TXT_CHQ_BALANCE.Text = GetChequeBalance(0).ToString("0.00")

        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Insert Then
            ' Insert adds a row only when the grid holds nothing but its first row.
            If FLX_BILLS.Rows.Count = 1 Then
                InsertNewRow(FLX_BILLS, -1)
            End If

        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            ' Escape jumps to the Types cell of the payment grid's first data row, if that grid
            ' has any.
            If FLX_PAY.Rows.Count > 1 Then
                FLX_PAY.Col = _fcPay.types
                FLX_PAY.Row = 1
                FLX_PAY.Select()
                FLX_PAY.Focus()
            End If
        End If
    End Sub

#End Region

End Class
