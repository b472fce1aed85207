' Partial form code that maintains the payment entry grid (flx_entry), keeps running balances and
' totals, and saves a voucher. In flx_entry, rows with typeid 0 are bills mirrored in flx_bills by
' bill id, rows with typeid above 0 are add/less lines, and rows with typeid -1 are cheque or
' payment lines. Removals record bill and RGP ids in the _DELETED_* lists for handling after the
' save. btn_save_Click runs each save step only if the previous one succeeds, then resets the form
' for the next voucher.
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Partial Public Class xtraagpay
    Inherits XtraForm

#Region "Form Calls"
    ''' <summary>
    ''' Removes entry rows and any bill rows that mirror them in flx_bills, then renumbers the grid.
    ''' With removevh True, every row with no trid is removed silently. Otherwise, only the current
    ''' row is removed after the user confirms.
    ''' </summary>
    Private Sub RemoveSelRows(ByVal flx As C1FlexGrid, Optional ByVal removevh As Boolean = False)
        Dim bIndex As Integer = 0
        Try
            If removevh Then
                With flx
                    .SelectionMode = SelectionModeEnum.ListBox
                    For i As Integer = 1 To .Rows.Count - 1
                        ' A trid of 0 marks a row that has not been saved yet. Such rows are
                        ' removed without being added to any deleted-id list.
                        If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then flx.Rows(i).Selected = True
                    Next

                    For Each r As Row In .Rows.Selected
                        ' FindBillRow returns 0 or less when no matching bill row exists, so a
                        ' missing bill only skips the removal in flx_bills.
                        bIndex = FindBillRow(Val(.GetDataDisplay(r.Index, fcolent.billid)))
                        If bIndex > 0 Then flx_bills.Rows.Remove(bIndex)
                        flx.Rows.Remove(r)
                        ' Balances are readjusted after each row is removed, so every later row
                        ' sees a grid without that row.
                        AdjustRG()
                    Next

                    GenerateSerialNo(flx)
                End With
            Else
                If XtraMessageBox.Show("Are you sure you want to remove this row?", My.Application.Info.Title + " - Confirm Row Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    flx.Rows(flx.Row).Selected = True

                    For Each r As Row In flx.Rows.Selected
                        ' Removed bill rows keep their bill id in _DELETED_BILL_IDS so that
                        ' ClearDeletedBillStatus can deal with them after a successful save.
                        If Val(flx.GetDataDisplay(r.Index, fcolent.typeid)) = 0 Then
                            bIndex = FindBillRow(Val(flx.GetDataDisplay(r.Index, fcolent.billid)))
                            If bIndex > 0 Then flx_bills.Rows.Remove(bIndex)
                            _DELETED_BILL_IDS.Add(Val(flx.GetDataDisplay(r.Index, fcolent.billid)))
                        ElseIf Val(flx.GetDataDisplay(r.Index, fcolent.typeid)) > 0 Then
                            ' Removed add/less rows count only when their behaviour is RGP and
                            ' _RGPVH_TO_RGPAID is set. In that case the rgpid, not the bill id, is
                            ' recorded.
                            If flx.GetDataDisplay(r.Index, fcolent.ALBehavior).ToUpper = "RGP" Then
                                If _RGPVH_TO_RGPAID Then _DELETED_RGPAID_BILL_IDS.Add(Val(flx.GetDataDisplay(r.Index, fcolent.rgpid)))

                            End If
                        End If
                        flx.Rows.Remove(r)
                        AdjustRG()
                    Next
                    GenerateSerialNo(flx)
                End If
                ' Runs in the single-row branch whether or not the user confirmed. The removevh
                ' branch does not refresh totals here.
                SetEntryTotals()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[RemoveSelRows]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a running balance into every DR or CR row of flx_entry and returns the balance of the
    ''' last row. The first DR/CR row starts from 0. Each later one adds or subtracts its amount
    ''' from the bal cell of the row just above it. For example, DR 1000 then CR 200 gives 1000 then
    ''' 800, and 800 is returned.
    ''' </summary>
    Private Function CalculateBal() As Double
        Dim bal As Double = 0
        Dim mrStart As Boolean = False
        Try
            With flx_entry
                For i As Integer = 1 To .Rows.Count - 1
                    Select Case .GetDataDisplay(i, fcolent.DrCr).Trim.ToUpper
                        Case "DR"
                            ' After the first DR/CR row, the previous row's displayed balance is
                            ' used even when that row is neither DR nor CR and so was not
                            ' recalculated.
                            If mrStart Then
                                .Item(i, fcolent.bal) = Val(.Item(i - 1, fcolent.bal)) + Val(.Item(i, fcolent.amt))
                            Else
                                bal = bal + Val(.Item(i, fcolent.amt))
                                .Item(i, fcolent.bal) = bal
                                mrStart = True
                            End If
                        Case "CR"
                            If mrStart Then
                                .Item(i, fcolent.bal) = Val(.Item(i - 1, fcolent.bal)) - Val(.Item(i, fcolent.amt))
                            Else
                                bal = bal - Val(.Item(i, fcolent.amt))
                                .Item(i, fcolent.bal) = bal
                                mrStart = True
                            End If
                    End Select
                Next

                ' The return value is the last row's bal cell, which may be blank or stale if that
                ' row is neither DR nor CR. With only the header row present, 0 is returned.
                If .Rows.Count > 1 Then bal = Val(.GetDataDisplay(.Rows.Count - 1, fcolent.bal))
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateBal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return bal
    End Function

    ''' <summary>
    ''' Looks for billno among bill rows (typeid 0) other than mRow. On a match it warns the user,
    ''' blanks mRow's bill number, bill id, amount and balance, and returns True, so the caller can
    ''' reject the selection.
    ''' </summary>
    Private Function CheckBillExistance(ByVal billno As String, ByVal mRow As Integer) As Boolean
        Dim billExists As Boolean = False
        Try
            With flx_entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                        If i <> mRow Then
                            ' The grid value passes through Val before being compared, so it is
                            ' matched as its numeric text. For example, "0123" becomes "123",
                            ' while billno is compared only after trimming and upper-casing.
                            If Val(.GetDataDisplay(i, fcolent.bchq)).ToString.Trim.ToUpper = billno.Trim.ToUpper Then
                                XtraMessageBox.Show("Specified bill already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Col = fcolent.bchq
                                .Item(mRow, fcolent.bchq) = " " 'remove billno
                                .Item(mRow, fcolent.billid) = 0 ' remove bill id
                                .Item(mRow, fcolent.amt) = 0 'remove entry amount
                                .Item(mRow, fcolent.bal) = 0 'remove bal amt
                                billExists = True
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckBillExistance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return billExists
    End Function

    ''' <summary>
    ''' For an add/less row, computes its amount from the ALExpression cell and refreshes balances.
    ''' The expression is split on semicolons, and its first part selects the method. Only OnAmount
    ''' is handled; any other method shows an error naming the row type.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer, ByVal ForceToChange As Boolean, mcol As Integer) As Boolean
        Dim retval As Boolean = False
        Dim exprSplit() As String = Nothing
        Dim preventReentry As Boolean = False
        Dim mAmt As Double = 0
        Try
            With flx_entry
                If Val(.GetDataDisplay(mRow, fcolent.typeid)) > 0 Then 'Add less beheaviour
                    Me.Cursor = Cursors.WaitCursor
                    If Val(.GetDataDisplay(mRow, fcolent.typeid)) > 0 Then
                        exprSplit = (.[Item](mRow, fcolent.ALExpression)).ToString.Split(";"c)
                        ' An expression with no semicolon has fewer than two parts and is rejected
                        ' as invalid.
                        If exprSplit.Length > 1 Then
                            Select Case exprSplit(0).ToUpper
                                Case "OnAmount".ToUpper 'Calculate Add/Less value and entry Amount
                                    '--CHECK FOR ADD LESS ONLY
                                    If Val(.GetDataDisplay(mRow, fcolent.amt)) = 0 Then
                                        '0.00938;FB_RATEDIFF;OnAmount
                                        If mRow > 1 Then CalculateBal()
                                    End If
                                    mAmt = EvaluatEv.EvaluateExpression(flx_entry, Val(.GetDataDisplay(mRow, fcolent.rate)), Val(.GetDataDisplay(mRow, fcolent.onamt)), .GetDataDisplay(mRow, fcolent.ALExpression), mRow, .GetDataDisplay(mRow, fcolent.ALKind), True)

                                    ' When the edit came from the amount column, a nonzero amount
                                    ' typed by the user is kept. Editing any other column always
                                    ' overwrites the amount with the evaluated value.
                                    If mcol = fcolent.amt Then
                                        If Val(.GetDataDisplay(mRow, fcolent.amt)) = 0 Then
                                            ' The "0" format rounds to a whole number, so 1234.6
                                            ' is stored as 1235 in both amt and ALAmount.
                                            .Item(mRow, fcolent.amt) = mAmt.ToString("0")
                                            .Item(mRow, fcolent.ALAmount) = mAmt.ToString("0")
                                        End If
                                    Else
                                        .Item(mRow, fcolent.amt) = mAmt.ToString("0")
                                        .Item(mRow, fcolent.ALAmount) = mAmt.ToString("0")
                                    End If
                                    CalculateBal()

                                Case Else 'Any other expression
                                    If preventReentry = False Then XtraMessageBox.Show("Evaluation failed. " & exprSplit(0).ToUpper & " required to calculate " & .GetDataDisplay(mRow, fcolent.type).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .GetDataDisplay(mRow, fcolent.type).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            End Select
                        Else
                            XtraMessageBox.Show("[CalculateAddLessValue]" & vbNewLine & "Invalid Add/Less Description Expression.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateAddLessValue]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            exprSplit = Nothing
            ' Resets the cursor even when the row was not an add/less row and the cursor was never
            ' changed.
            Me.Cursor = Cursors.Default
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Sums the amount, pieces, quantity, gross amount and GST over every row of flx_bills and
    ''' writes the sums into row 0 of flx_binf_tot. Pieces are shown as a whole number and the rest
    ''' with two decimals. An empty grid gives zeros.
    ''' </summary>
    Private Sub SetBillInfoTotals()
        Dim bcount As Integer = 0
        Dim bqty As Double = 0
        Dim bamt As Double = 0
        Dim bgamt As Double = 0
        Dim bgst As Double = 0

        Try
            With flx_bills
                For i As Integer = 1 To .Rows.Count - 1
                    bamt += Val(.GetDataDisplay(i, fcolbills.amt))
                    bcount += Val(.GetDataDisplay(i, fcolbills.pcs))
                    bqty += Val(.GetDataDisplay(i, fcolbills.qty))
                    bgamt += Val(.GetDataDisplay(i, fcolbills.gamt))
                    bgst += Val(.GetDataDisplay(i, fcolbills.gst))
                Next
            End With
            flx_binf_tot.Item(0, fcolbills.pcs) = bcount.ToString("0")
            flx_binf_tot.Item(0, fcolbills.qty) = bqty.ToString("0.00")
            flx_binf_tot.Item(0, fcolbills.amt) = bamt.ToString("0.00")
            flx_binf_tot.Item(0, fcolbills.gamt) = bgamt.ToString("0.00")
            flx_binf_tot.Item(0, fcolbills.gst) = bgst.ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[SetBillInfoTotals]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Pressing Enter (character 13) in the date box moves focus to the DD number when the DD
    ''' amount layout item is shown, otherwise to the entry grid. It then calls GenerateSlip in both
    ''' cases.
    ''' </summary>
    Private Sub TXT_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DATE.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If LOUTIEM_DDAMT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
                TXT_DD_NO.Select()
            Else
                flx_entry.Select()
            End If
            GenerateSlip()
        End If
    End Sub
    ''' <summary>
    ''' Stores the bill id of the first bill row (typeid 0) in flx_entry.Tag as the primary bill
    ''' that holds payment details. In advance mode no bill is needed, so True is returned without
    ''' touching the tag.
    ''' </summary>
    Private Function GetPrimaryBillID() As Boolean
        Dim retval As Boolean = False
        Try

            If Not AdvanceToggle.IsOn Then
                With flx_entry 'Get first reference bill id
                    For i As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                            flx_entry.Tag = Val(.GetDataDisplay(i, fcolent.billid))
                            Exit For
                        End If
                    Next
                End With
                ' If no bill row exists, the tag keeps its earlier value, so a stale nonzero tag
                ' would still pass this check.
                If Val(flx_entry.Tag) = 0 Then
                    retval = False
                    XtraMessageBox.Show("There is no Primary bill found to store payment details!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    retval = True
                End If
            Else
                retval = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetPrimaryBillID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Validates and saves the voucher through a chain of steps. Each step runs only if the one
    ''' before it returned True or a nonzero id. A failure stops the later steps and leaves the form
    ''' filled in.
    ''' </summary>
    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        Dim pid As Integer = 0
        Dim voucherNo As Integer = 0
        Dim slipno As String = ""
        For i As Integer = 1 To flx_entry.Rows.Count - 1
            Dim typeid As Double = Val(flx_entry.GetDataDisplay(i, fcolent.typeid))
            ' Bill rows are painted red across all columns before validation, so they stay marked
            ' even if validation fails.
            If typeid = 0 Then flx_entry.GetCellRange(i, 0, i, flx_entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
        Next
        If ValidateEntry() Then
            If Val(flx_entry.Tag) = 0 Then GetPrimaryBillID()
            ' Snapshots the DD fields and the date tag so that a failed master save or an
            ' exception can put them back.
            Dim ddAdjText As String = TXT_DD_ADJ_AMT.Text
            Dim ddBalText As String = TXT_DD_BAL.Text
            Dim transTag As Object = TXT_DATE.Tag
            Try
                ' Buttons stay disabled until the Finally block, so save, print, refresh or close
                ' cannot be started again while the save runs.
                btn_save.Enabled = False
                btn_print.Enabled = False
                btn_refresh.Enabled = False
                btn_Close.Enabled = False
                txt_slip.SelectAll()
                txt_slip.Focus()
                Me.Refresh()

                Me.Cursor = Cursors.WaitCursor
                ' With AdvPost_MTCDA set, a nonzero date tag replaces the adjusted amount with
                ' this voucher's total payment and zeroes the balance. Otherwise the payment is
                ' added, so DD amount 10000, adjusted 3000 and payment 2000 give adjusted 5000 and
                ' balance 5000.
                If Val(_CNFGREADER.GetTagValue(Enumerations.ConfigTags.AdvPost_MTCDA, _CONN, 0)) = 1 Then
                    If Val(TXT_DATE.Tag) <> 0 Then
                        TXT_DD_ADJ_AMT.Text = GetTotalPayment(True)
                        TXT_DD_BAL.Text = "0.00"
                    Else
                        TXT_DD_ADJ_AMT.Text = Val(TXT_DD_ADJ_AMT.Text) + GetTotalPayment(True)
                        TXT_DD_BAL.Text = Val(TXT_DD_AMT.Text) - Val(TXT_DD_ADJ_AMT.Text)
                    End If
                End If

                voucherNo = Val(VoucherNumberEdit.Text)
                ' The voucher number and the date tag are passed to the master save. A returned id
                ' of 0 means nothing was saved.
                pid = Me.SaveMasterData(voucherNo, Val(TXT_DATE.Tag)) 'Entry id from Master
                If pid = 0 Then
                    ' Nothing was saved, so a new voucher stays new for the next save.
                    TXT_DATE.Tag = transTag
                    TXT_DD_ADJ_AMT.Text = ddAdjText
                    TXT_DD_BAL.Text = ddBalText
                End If
                If pid <> 0 Then
                    slipno = txt_slip.Text
                    ' Transactions are saved under the master id and slip number before the
                    ' commission percentage and bill clearance are updated.
                    If Me.SaveTransactions(pid, slipno) Then
                        UpdateCommissionPercInMaster()
                        Setbillclearence()


                        If Me.SaveGARRETRATransactions(pid, slipno, voucherNo) Then
                            ' RG parcel and commission posting run only after FinalUpdates
                            ' succeeds. The form is reset after that success even if
                            ' PostCommission fails.
                            If FinalUpdates(False) Then

                                UpdateRGParcelVoucher()
                                If Me.PostCommission(pid) Then
                                    ' Deleted bill ids collected by RemoveSelRows are processed
                                    ' only once everything up to the commission posting has
                                    ' succeeded.
                                    ClearDeletedBillStatus()
                                    ' When PostVoucherClear is configured, a post-clear form opens
                                    ' for this customer, supplier and voucher, using the cheque
                                    ' rows built by GeneratePayDataTble.
                                    If _CNFGREADER.GetTagValue(Enumerations.ConfigTags.PostVoucherClear, _CONN, 0) = 1 Then
                                        Dim xpc As New xtraPostClear(_CONN)
                                        xpc.xShow(Me.MdiParent, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), pid, GeneratePayDataTble())
                                    End If
                                    ' The broker company and received date are kept in shared
                                    ' fields only when C1BROKCOM_COMMENT is set. Otherwise they
                                    ' are cleared so a previous voucher's values are not reused.
                                    If _CNFGREADER.GetTagValue(Enumerations.ConfigTags.C1BROKCOM_COMMENT, _CONN, 0) = 1 Then
                                        _COMM_COMPANY = CMB_BROK_COMPANY.Text
                                        _COMM_DATE = TXT_BROK_RECD_DT.Text
                                    Else
                                        _COMM_COMPANY = ""
                                        _COMM_DATE = ""
                                    End If

                                    ' The PrintAfterPost setting only chooses which button is the
                                    ' default, Yes or No. The user still decides whether to print.
                                    If XtraMessageBox.Show("Do you want to Print this Voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, IIf(_CNFGREADER.GetTagValue(Enumerations.ConfigTags.PrintAfterPost, _CONN, 0) = 1, MessageBoxDefaultButton.Button1, MessageBoxDefaultButton.Button2)) = DialogResult.Yes Then
                                        PrintCall()
                                    End If
                                End If

                                SetVoucherSpinValues(True)
                                ClearValues(_EDITMODE)
                                ' When the form was opened from _LOAD_FROM_RGDISP, it closes after
                                ' a successful save instead of staying open for a new voucher.
                                If _LOAD_FROM_RGDISP Then Me.Close()
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Only the DD text fields are restored on an exception. The date tag keeps
                ' whatever value it had when the error occurred.
                TXT_DD_ADJ_AMT.Text = ddAdjText
                TXT_DD_BAL.Text = ddBalText
                XtraMessageBox.Show("[Save Data]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                Me.Cursor = Cursors.Default
                btn_save.Enabled = True
                btn_print.Enabled = True
                btn_refresh.Enabled = True
                btn_Close.Enabled = True
                Me.Refresh()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds a table of unsaved cheque or payment rows (trid 0, typeid -1) with number, date, bank
    ''' and amount. Blank string columns default to a space and amount to 0. An empty table is
    ''' returned when no row qualifies or an error occurs.
    ''' </summary>
    Private Function GeneratePayDataTble() As DataTable
        Dim dt As New DataTable
        Dim row As DataRow = Nothing
        Try
            dt.Columns.Add("bchq", GetType(String)).DefaultValue = " "
            dt.Columns.Add("bchqdt", GetType(String)).DefaultValue = " "
            dt.Columns.Add("bank", GetType(String)).DefaultValue = " "
            dt.Columns.Add("amt", GetType(Double)).DefaultValue = 0

            With flx_entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.typeid)) = -1 Then
                            row = dt.NewRow
                            row.Item("bchq") = .GetDataDisplay(i, fcolent.bchq)
                            row.Item("bchqdt") = .GetDataDisplay(i, fcolent.bchqdt)
                            row.Item("bank") = .GetDataDisplay(i, fcolent.bank)
                            row.Item("amt") = Val(.GetDataDisplay(i, fcolent.amt))
                            dt.Rows.Add(row)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GeneratePayDataTble]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            row = Nothing
        End Try
        Return dt
    End Function

#End Region

End Class
