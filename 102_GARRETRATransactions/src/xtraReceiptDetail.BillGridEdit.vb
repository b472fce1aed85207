' Drives the bill grid on the receipt form by reacting to each finished cell edit: it walks the
' cursor from type to bill to remark to current payment, and opens a bill lister to pick vouchers.
' Picked rows are copied into the grid by SetSelectedVoucherToGrd or SetPartSelectedVoucherToGrd,
' and the totals are then recomputed. The type text sets a numeric type id in the row (BILL 0, RG
' -3, PART -4). That id later decides how amounts and the paid check are filled. A current-payment
' entry is capped by the cheque balance and mirrored into the FLX_PAY grid.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports DevExpress.XtraEditors

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each Case acts on the column just edited (e.Col) and decides where the cursor goes next by
    ''' setting .Col or .Row. An Exit Sub inside the Try still runs the Finally block, but it skips
    ''' the cheque-balance refresh at the end.
    ''' </summary>
    Private Sub FLX_BILLS_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_BILLS.AfterEdit
        ' Whatever table a lister returns ends up here and is disposed in Finally on every path,
        ' including the early exits.
        Dim dt As New DataTable
        Dim mType As String = ""
        Dim mTypeId As Integer = 0
        Try
            With FLX_BILLS
                Select Case e.Col
                    Case _fcBills.types
                        ' The shown text is upper-cased so that typed "bill" or "rg" still match.
                        ' Any other text leaves the row's type id unchanged.
                        mType = .GetDataDisplay(e.Row, e.Col).ToUpper
                        Select Case mType
                            Case "BILL"
                                ' The id written here is read back by SetSelectedVoucherToGrd to
                                ' choose between bill-balance and full-amount filling.
                                .Item(e.Row, _fcBills.typeid) = 0
                            Case "RG"
                                .Item(e.Row, _fcBills.typeid) = -3
                            Case "PART"
                                .Item(e.Row, _fcBills.typeid) = -4
                        End Select

                        ' Val of an empty or non-numeric Tag gives 0, which counts as no
                        ' selection. The checks run in order: book, then party, then a positive
                        ' cheque amount. The first failure focuses that box and leaves the cursor
                        ' where it is.
                        If Val(TXT_BOOK.Tag) = 0 Then
                            XtraMessageBox.Show("Invalid selection of Book Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TXT_BOOK.Select() : TXT_BOOK.Focus() : Exit Sub
                        ElseIf Val(TXT_PARTY.Tag) = 0 Then
                            XtraMessageBox.Show("Invalid selection of Party Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TXT_PARTY.Select() : TXT_PARTY.Focus() : Exit Sub
                        ElseIf Val(TXT_CHQ_AMT.Text) <= 0 Then
                            XtraMessageBox.Show("Invalid amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TXT_CHQ_AMT.Select() : TXT_CHQ_AMT.Focus() : Exit Sub
                        Else
                            ' Only when all three header values pass does the cursor move on to
                            ' the bill column.
                            .Col = _fcBills.bill
                        End If
                    Case _fcBills.bill
                        mType = .GetDataDisplay(e.Row, _fcBills.types).ToUpper
                        Select Case mType
                            Case "BILL"
                                Dim oLister As New xtraBillLister(_CONN)
                                ' The lister is opened on BillSide, with the ids already picked in
                                ' this grid for this type (from SelectedBillIds), the typed bill
                                ' text, the party id and the cheque amount. A Nothing result or an
                                ' empty table sends the cursor back to the type column.
                                dt = oLister.xShow(Me.MdiParent, _COMPANYID, BillSide, True, True, False, SelectedBillIds(.GetDataDisplay(e.Row, _fcBills.types), e.Row), .GetDataDisplay(e.Row, e.Col), CInt(Val(TXT_PARTY.Tag)), Val(TXT_CHQ_AMT.Text))
                                oLister = Nothing
                                If Not IsNothing(dt) Then
                                    If dt.Rows.Count > 0 Then
                                        ' The rows are copied starting at e.Row. The cursor moves
                                        ' to Remark and totals are recomputed only when the copy
                                        ' reports success.
                                        Dim test As Boolean = SetSelectedVoucherToGrd(e.Row, dt)
                                        If test = True Then
                                            CalculateTotals() : .Col = _fcBills.Remark
                                        End If
                                    Else
                                        XtraMessageBox.Show("There is no pending vouchers.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        .Col = _fcBills.types
                                    End If
                                Else
                                    .Col = _fcBills.types
                                End If
                            Case "RG"
                                Dim oLister As New xtraBillLister(_CONN)
                                ' Same flow as BILL but on BillReturnSide, so return vouchers are
                                ' listed instead.
                                dt = oLister.xShow(Me.MdiParent, _COMPANYID, BillReturnSide, True, True, False, SelectedBillIds(.GetDataDisplay(e.Row, _fcBills.types), e.Row), .GetDataDisplay(e.Row, e.Col), CInt(Val(TXT_PARTY.Tag)), Val(TXT_CHQ_AMT.Text))
                                oLister = Nothing
                                If Not IsNothing(dt) Then
                                    If dt.Rows.Count > 0 Then
                                        Dim test As Boolean = SetSelectedVoucherToGrd(e.Row, dt)
                                        If test = True Then
                                            CalculateTotals() : .Col = _fcBills.Remark
                                        End If
                                    Else
                                        XtraMessageBox.Show("There is no pending vouchers.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        .Col = _fcBills.types
                                    End If
                                Else
                                    .Col = _fcBills.types
                                End If
                            Case "PART"
                                Dim oLister As New xtraBillLister(_CONN)
                                ' PART uses the fixed PART bill type, different lister flags and a
                                ' zero amount. An empty or Nothing result shows no message and
                                ' leaves the cursor in place.
                                dt = oLister.xShow(Me.MdiParent, _COMPANYID, xtraBillLister.BILLTYPE.PART, True, False, False, SelectedBillIds(.GetDataDisplay(e.Row, _fcBills.types), e.Row), .GetDataDisplay(e.Row, e.Col), CInt(Val(TXT_PARTY.Tag)), 0)
                                oLister = Nothing
                                If Not IsNothing(dt) Then
                                    If dt.Rows.Count > 0 Then
                                        If SetPartSelectedVoucherToGrd(dt, e.Row) Then
                                            CalculateTotals() : .Col = _fcBills.Remark
                                        End If
                                    End If
                                End If
                            ' Any type other than the three known ones stops here with a message
                            ' and no lister.
                            Case Else
                                XtraMessageBox.Show("Invalid selection of type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End Select
                    Case _fcBills.Remark
                        ' Non-BILL rows already got their amounts when they were picked, so
                        ' leaving the remark ends the row. On the last row a new row is inserted;
                        ' otherwise the cursor jumps to the next row's type column. BILL rows go
                        ' on to current payment instead.
                        If .GetDataDisplay(e.Row, _fcBills.types).ToUpper <> "BILL" Then
                            If .Row = .Rows.Count - 1 Then
                                InsertNewRow(FLX_BILLS, e.Row)
                            Else
                                .Row = e.Row + 1 : .Col = _fcBills.types
                            End If
                        Else
                            .Col = _fcBills.currentpay
                        End If
                    Case _fcBills.currentpay
                        ' The row's cheque balance is stored in the chqbal column and used as the
                        ' cap. Example: with a balance of 500.00 and 650 entered, the cell becomes
                        ' 500.00 and FLX_PAY is not touched.
                        Dim mchqBal As Double = GetChequeBalance(e.Row)
                        .Item(e.Row, _fcBills.chqbal) = mchqBal.ToString("0.00")

                        If Val(.GetDataDisplay(e.Row, e.Col)) > mchqBal Then
                            XtraMessageBox.Show("Received amount exceeded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Item(e.Row, e.Col) = mchqBal.ToString("0.00")
                        Else
                            ' A payment line is only built for rows that hold a selected bill id.
                            If Val(.GetDataDisplay(e.Row, _fcBills.billid)) <> 0 Then
                                ' Row 0 of FLX_PAY is treated as the header (row 1 is used as the
                                ' first line below), so a count of 1 means no payment line exists
                                ' yet.
                                Select Case FLX_PAY.Rows.Count
                                    Case 1
                                        ' With balance payment unchecked, a new RECEIPT line is
                                        ' created only if this bill has no payment yet; an
                                        ' existing one is reloaded through LoadPaymentData. With
                                        ' it checked, just an empty row is added.
                                        If CHK_BAL_PAYMT.Checked = False Then
                                            If IsPaymentExist(CInt(Val(.GetDataDisplay(e.Row, _fcBills.billid)))) = False Then
                                                InsertNewRow(FLX_PAY, -1)
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.billid) = Val(.GetDataDisplay(e.Row, _fcBills.billid))
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.types) = "RECEIPT"
                                                ' The new line carries type id -1 and alid -1 with
                                                ' zero rate, on-amount and amount, and is then
                                                ' filled from the current pay.
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.typeid) = -1
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.rate) = 0
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.onamt) = 0
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.alid) = -1
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.Amount) = 0
                                                ' A zero current pay leaves the Amount cell for
                                                ' manual entry; a non-zero one is copied in and the
                                                ' cursor skips to Remark.
                                                If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                                                    FLX_PAY.Col = _fcPay.Amount
                                                Else
                                                    FLX_PAY.Item(FLX_PAY.Row, _fcPay.Amount) = Val(.GetDataDisplay(e.Row, e.Col))
                                                    FLX_PAY.Col = _fcPay.Remark
                                                End If
                                            Else
                                                LoadPaymentData(CInt(Val(.GetDataDisplay(e.Row, _fcBills.billid))))
                                            End If
                                        Else
                                            InsertNewRow(FLX_PAY, -1)
                                        End If
                                    Case Else
                                        ' When lines already exist, only the first line is
                                        ' updated, and only if it is a RECEIPT. Otherwise the
                                        ' cursor goes to its type column.
                                        If FLX_PAY.Item(1, _fcPay.types) = "RECEIPT" Then
                                            FLX_PAY.Row = 1
                                            If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                                                FLX_PAY.Col = _fcPay.Amount
                                            Else
                                                FLX_PAY.Item(FLX_PAY.Row, _fcPay.Amount) = Val(.GetDataDisplay(e.Row, e.Col))
                                                FLX_PAY.Col = _fcPay.Remark
                                            End If
                                            CalculateAddLess(FLX_PAY.Row)
                                        Else
                                            FLX_PAY.Row = 1 : FLX_PAY.Col = _fcPay.types
                                        End If
                                End Select
                                ' Add/less is recomputed for whichever FLX_PAY row is current,
                                ' then focus moves to the payment grid.
                                CalculateAddLess(FLX_PAY.Row)
                                FLX_PAY.Select()
                                FLX_PAY.Focus()
                            Else
                                XtraMessageBox.Show("There is no voucher selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Col = _fcBills.types
                            End If
                        End If
                End Select
            End With
            ' The header cheque balance is refreshed with GetChequeBalance(0) after every edit
            ' that did not exit early.
            TXT_CHQ_BALANCE.Text = GetChequeBalance(0).ToString("0.00")
        Catch ex As Exception
            ' Errors are shown tagged [FBILLS AE]; grid contents set before the failure stay as
            ' they are.
            XtraMessageBox.Show("[FBILLS AE]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Copies lister rows into FLX_BILLS. The first row overwrites pRow and each further row is
    ''' appended at the end of the grid. After the loop it calls GetVoucherData with the first bill
    ''' id and the original row, then CalculateTotals. Returns True on success, or False after
    ''' showing the error.
    ''' </summary>
    Private Function SetSelectedVoucherToGrd(ByVal pRow As Integer, ByVal d As DataTable) As Boolean
        Dim pStatus As Boolean = False
        Dim mType As String = ""
        Dim mTypeId As Integer = 0
        Dim mCount As Integer = 0
        Dim mBillId As Integer = 0
        ' pRow is reassigned for appended rows, so the edited row is kept here for GetVoucherData.
        Dim mLastRow As Integer = pRow
        Try
            With FLX_BILLS
                mType = .GetDataDisplay(pRow, _fcBills.types)
                ' The type and type id come from the edited row and are stamped on every copied
                ' row.
                mTypeId = .GetDataDisplay(pRow, _fcBills.typeid)

                .BeginUpdate()
                For Each dr As DataRow In d.Rows
                    ' Example: picking three bills on row 4 of a 6-row grid fills row 4, then
                    ' appends rows 6 and 7.
                    If mCount > 0 Then pRow = .Rows.Add().Index

                    ' Keeps the first non-zero BID seen, which is passed to GetVoucherData.
                    If mBillId = 0 Then mBillId = Val(dr("BID"))
                    ' Read before billid is overwritten, so the comparison below sees the bill the
                    ' row held before.
                    Dim mOldBillId As Double = Val(.GetDataDisplay(pRow, _fcBills.billid))

                    .Item(pRow, _fcBills.billid) = Val(dr("BID"))
                    .Item(pRow, _fcBills.types) = mType.ToUpper
                    .Item(pRow, _fcBills.typeid) = mTypeId
                    .Item(pRow, _fcBills.bill) = dr("BNO")
                    .Item(pRow, _fcBills.Remark) = ""

                    ' A row that already shows an amount for the same bill keeps its figures. Only
                    ' its id, type, bill number and remark are replaced.
                    If Val(.GetDataDisplay(pRow, _fcBills.amt)) = 0 OrElse mOldBillId <> Val(dr("BID")) Then
                        .Item(pRow, _fcBills.billdt) = Date.Parse(dr("BDT")).ToString("dd/MM/yyyy")
                        .Item(pRow, _fcBills.Pieces) = Val(dr("PCS")).ToString("0")
                        .Item(pRow, _fcBills.qty) = Val(dr("QTY")).ToString("0.00")
                        .Item(pRow, _fcBills.Tds) = Val(dr("TDS")).ToString("0.00")
                        .Item(pRow, _fcBills.paidamt) = Val(dr("RECDAMT")).ToString("0.00")
                        .Item(pRow, _fcBills.totlal) = Val(dr("TOT_AL")).ToString("0.00")
                        .Item(pRow, _fcBills.amt) = Val(dr("BAMT")).ToString("0.00")
                        ' BILL rows (id 0) start with zero current pay and the outstanding BAL as
                        ' bill balance. RG and PART take the full BAMT as current pay with zero
                        ' balance; for example, an RG bill of 1200 gets a current pay of 1200.00
                        ' and a bill balance of 0.
                        If mTypeId = 0 Then
                            .Item(pRow, _fcBills.currentpay) = 0
                            .Item(pRow, _fcBills.bilbal) = Val(dr("BAL")).ToString("0.00")
                        Else
                            .Item(pRow, _fcBills.currentpay) = Val(dr("BAMT")).ToString("0.00")
                            .Item(pRow, _fcBills.bilbal) = 0
                        End If
                        ' chqbal is reset here and recomputed only when the current pay is edited.
                        .Item(pRow, _fcBills.chqbal) = 0

                        ' RG and PART rows are marked paid at once, since their whole amount is
                        ' taken; BILL rows start unchecked.
                        If mTypeId = -3 Or mTypeId = -4 Then
                            .SetCellCheck(pRow, _fcBills.paid, CheckEnum.Checked)
                        Else
                            .SetCellCheck(pRow, _fcBills.paid, CheckEnum.Unchecked)
                        End If
                    End If
                    mCount += 1
                Next
                .EndUpdate()
            End With

            ' Runs after the grid is filled, using the row the user edited rather than the last
            ' appended one.
            Call GetVoucherData(mType, mTypeId, mBillId, mLastRow)
            CalculateTotals()

            pStatus = True
        Catch ex As Exception : pStatus = False
            XtraMessageBox.Show("[SetSelectedVoucherToGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return pStatus
    End Function

    ''' <summary>
    ''' Fills FLX_BILLS with part rows using the same first-overwrite, then-append placement, but
    ''' always rewrites every column. Pieces, quantity, TDS, paid amount and total add/less are
    ''' zeroed, BAMT becomes the current pay, RMK fills the remark and the paid check is always set.
    ''' Totals are left to the caller.
    ''' </summary>
    Private Function SetPartSelectedVoucherToGrd(ByVal d As DataTable, ByVal pRow As Integer) As Boolean
        Dim pStatus As Boolean = False
        Dim mType As String = ""
        Dim mTypeId As Integer = 0
        Dim mCount As Integer = 0
        Dim mBillId As Integer = 0
        Dim mLastRow As Integer = pRow
        Try
            With FLX_BILLS
                mType = .GetDataDisplay(pRow, _fcBills.types)
                mTypeId = .GetDataDisplay(pRow, _fcBills.typeid)

                .BeginUpdate()
                For Each dr As DataRow In d.Rows
                    ' Extra rows are appended at the end of the grid, not inserted after pRow.
                    If mCount > 0 Then pRow = .Rows.Add().Index

                    If mBillId = 0 Then mBillId = Val(dr("BID"))

                    .Item(pRow, _fcBills.billid) = Val(dr("BID"))
                    .Item(pRow, _fcBills.types) = mType.ToUpper
                    .Item(pRow, _fcBills.typeid) = mTypeId
                    .Item(pRow, _fcBills.bill) = dr("BNO")
                    ' BDT is parsed with the current culture and shown as dd/MM/yyyy.
                    .Item(pRow, _fcBills.billdt) = Date.Parse(dr("BDT")).ToString("dd/MM/yyyy")
                    .Item(pRow, _fcBills.Pieces) = 0
                    .Item(pRow, _fcBills.qty) = 0
                    .Item(pRow, _fcBills.amt) = Val(dr("BAMT")).ToString("0.00")
                    .Item(pRow, _fcBills.Tds) = 0
                    .Item(pRow, _fcBills.paidamt) = 0
                    .Item(pRow, _fcBills.totlal) = 0
                    .Item(pRow, _fcBills.currentpay) = Val(dr("BAMT")).ToString("0.00")
                    .Item(pRow, _fcBills.chqbal) = 0
                    .Item(pRow, _fcBills.bilbal) = 0
                    .Item(pRow, _fcBills.Remark) = dr("RMK")

                    .SetCellCheck(pRow, _fcBills.paid, CheckEnum.Checked)

                    mCount += 1
                Next
                .EndUpdate()
            End With

            ' True only after every row is copied; on an exception, rows already written stay in
            ' the grid and False is returned.
            pStatus = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetPartSelectedVoucherToGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return pStatus
    End Function
End Class
