' Supplies the order screen's grid set-up, list refresh, add/less charge and net amount working,
' the referenced-voucher lister, and the save and print steps. Saving runs in a fixed order:
' validation, then CalculateNETAmount (which recalculates each add/less row through
' CalculateAddLessValue and fills NET_AMOUNT and ACTUAL_NET_AMOUNT), then the master row, its
' lines and add/less rows, then the clearance of the vouchers the lines were taken from, printing
' and the release of the voucher reservation. The lister fills flx_inw_items with only what other
' orders have not yet taken from the referenced voucher, and its tick count enables ll_select. All
' steps share the open CONN, COMPANY_DESIMALS_FORMAT and the grids flx_Entry, flx_ETotals and
' flx_AddLess, and most catch their own errors, report them through Exceptions and then return
' False or stop.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic

' Members and event handlers this form's pieces call or name but none of them declares: the
' add/less and net amount working (as the catalogue sales order, saleordercatlog, has them), the
' referenced-voucher lister's helpers (as the handwork outward challan of 067 has them), the
' set-up, refresh, print and save steps, written for this screen's controls.
Partial Public Class porderform

#Region "Set-up"
    ''' <summary>The entry, item-list and totals grids' base layout, then the entry pad; False when the pad fails.</summary>
    Private Function InitializeObj() As Boolean
        ' The result starts as False, so any path that does not reach the assignment from
        ' SetEntryPad reports failure to the caller's AndAlso chain.
        InitializeObj = False
        Try
            ' Only the header row is kept, so the entry grid starts empty with a fixed header and
            ' a fixed first column; the 20 pixel minimum row height applies to every line added
            ' later.
            With flx_Entry
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Fixed = 1 : .Rows.MinSize = 20
            End With
            With flx_ItemList
                ' Whole-row selection lets a line of the item list be picked as a unit rather than
                ' cell by cell.
                .SelectionMode = SelectionModeEnum.Row
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Fixed = 0
            End With
            flx_ETotals.Rows.Count = 1
            flx_ETotals.Cols.Fixed = 1
            ' The grids' result is the entry pad's result. The appearance on the next line is
            ' still applied when the pad returns False, but is skipped when the pad throws.
            InitializeObj = SetEntryPad()
            Services.SetFlexGridAppearance(Me, _BCKCOLOR)
        Catch ex As Exception
            InitializeObj = False
            Exceptions(ex.Message, "InitializeObj")
        End Try
    End Function

    ''' <summary>Reloads the haste, transporter, add/less and item lists; False when one of them throws.</summary>
    Private Function RefreshData() As Boolean
        Try
            ' Loads run in this order and the first one that throws stops the rest, so a failure
            ' in LoadTransporter leaves the add/less and item lists unloaded.
            ShowProcess(True, "Refreshing...")
            LoadHaste()
            LoadTransporter()
            LoadAddLess()
            RefreshItemList()
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
            Return False
        Finally
            ' Runs on success and on failure, so the progress picture never stays visible after a
            ' refresh.
            ShowProcess(False, "")
        End Try
    End Function

    ''' <summary>The progress label and picture of the voucher box, shown with ProText or hidden.</summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        ' Hiding also blanks the label, so calling with Shows False leaves no stale text behind.
        lbl_process.Text = If(Shows, ProText, "")
        pic_proc.Visible = Shows
        ' Pumps pending window messages so the label and picture paint before the long work that
        ' follows. Clicks can also be handled during this call, which is why saving guards itself
        ' with mSaveInProgress.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' On resizing, the entry box takes the form's width and the pending voucher lister stays
    ''' centred over it.
    ''' </summary>
    Private Sub AlignCtrl()
        Try
            ' A minimised window reports a near-zero client size, and sizing the controls from it
            ' would shrink them.
            If Me.WindowState = FormWindowState.Minimized Then Exit Sub
            ' Keeps equal margins on both sides: with a client width of 800 and a left of 10, the
            ' box becomes 780 wide. The width never falls below 100.
            gp_entry.Width = Math.Max(100, Me.ClientSize.Width - gp_entry.Left * 2)
            ' Integer division centres the lister: with a client width of 800 and a lister 300
            ' wide, its left becomes 250. It never goes negative when the form is narrower than
            ' the lister.
            gp_vhlister.Left = Math.Max(0, (Me.ClientSize.Width - gp_vhlister.Width) \ 2)
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrl")
        End Try
    End Sub

    ''' <summary>Once shown, the totals grids take the widths of the grids they total.</summary>
    Private Sub ArrangeGrids()
        Try
            ' Only the columns both grids have are matched, so a totals grid with fewer columns
            ' cannot raise an index error. Each totals column copies its partner's width and
            ' visibility, keeping the totals under the columns they sum.
            For c As Integer = 0 To Math.Min(flx_Entry.Cols.Count, flx_ETotals.Cols.Count) - 1
                flx_ETotals.Cols(c).Width = flx_Entry.Cols(c).Width
                flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
            Next
            For c As Integer = 0 To Math.Min(flx_AddLess.Cols.Count, flx_AlTotal.Cols.Count) - 1
                flx_AlTotal.Cols(c).Width = flx_AddLess.Cols(c).Width
                flx_AlTotal.Cols(c).Visible = flx_AddLess.Cols(c).Visible
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "ArrangeGrids")
        End Try
    End Sub

    ''' <summary>A blank line inserted at mRow (the add/less grid's lines start with no payment link).</summary>
    Private Sub InsertNewRowAtHere(ByVal flx As C1FlexGrid, ByVal mRow As Integer)
        Try
            ' Row 0 is the fixed header, so nothing is inserted at or above it.
            If mRow < 1 Then Exit Sub
            ' The new row becomes the current row, so typing goes straight into it.
            flx.Row = flx.Rows.Insert(mRow).Index
            ' The grid's name is compared without regard to case. The entry grid starts typing at
            ' Desc1, and any other grid is treated as the add/less grid.
            If flx.Name.ToUpper = "flx_Entry".ToUpper Then
                flx.Col = flx.Cols("Desc1").Index
            Else
                ' An add/less line starts with recpay_id 0, meaning no payment link.
                flx.Item(flx.Row, flxALCols.recpay_id) = 0
                flx.Col = flxALCols.Description
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            ' Runs even when the insert failed, so the serial numbers stay renumbered either way.
            SetGrdSrNos(flx)
        End Try
    End Sub
#End Region

#Region "Add / Less"
    ''' <summary>
    ''' Recalculates one add/less row. The first ";"-separated part of its Expression picks the base
    ''' amount: OnAmount uses the gross amount on row 1 and the previous row's OutPut otherwise;
    ''' Amount always uses the gross amount; any other word names an earlier add/less row whose
    ''' ALAmount becomes the base. ALAmount then comes from EvaluateExpression and OutPut from
    ''' GetAddLessOutPut, both formatted to the company decimals. Returns False when the base is
    ''' missing or the expression has fewer than two parts.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        CalculateAddLessValue = False
        Dim mResult() As String = Nothing
        Dim bFound As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' An expression with no ";" yields a single part and falls to the error at the
                ' Else branch.
                mResult = .Item(mRow, flxALCols.Expression).ToString.Split(";"c)
                If mResult.Length > 1 Then
                    Select Case mResult(0).ToUpper
                        Case "OnAmount".ToUpper
                            If mRow = 1 Then
                                ' With no gross amount there is nothing to base the charge on. The
                                ' row is emptied: TransID 0 removes it from CalculateNETAmount's
                                ' loop, and Description is blanked.
                                If VB.Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                        & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                        & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                    .Item(mRow, flxALCols.Description) = ""
                                    CalculateAddLessValue = False
                                Else
                                    ' A positive OnAmount typed by the user is kept, and only an
                                    ' empty or zero one is filled from the gross amount.
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = VB.Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            Else
                                ' On later rows the charge is built on the running result of the
                                ' row above, so rows must be in calculation order. For example,
                                ' with a row-1 OutPut of 1100 and a blank OnAmount here, OnAmount
                                ' becomes 1100.
                                If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = VB.Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            End If

                        Case "Amount".ToUpper
                            If VB.Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                ' A TDS row takes its base from CalculateTDSOnAmount over the
                                ' add/less grid and the gross amount, and EvaluateExpression
                                ' receives True as its last argument. Every other behaviour passes
                                ' False.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, VB.Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = VB.Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                End If

                                ' Row 1's OutPut is built on its own OnAmount.
                                If mRow = 1 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                Else
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            End If

                        Case Else

                            ' Searches upward from this row to row 1 for a Description equal,
                            ' ignoring case, to the expression's first word. The nearest matching
                            ' row wins and the loop stops there.
                            For mChkRow As Integer = mRow To 1 Step -1
                                If .Item(mChkRow, flxALCols.Description).ToString.ToUpper = mResult(0).ToUpper Then
                                    bFound = True
                                    ' The referenced row's ALAmount becomes the base unless a
                                    ' positive OnAmount was already entered.
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = .Item(mChkRow, flxALCols.ALAmount)
                                    End If

                                    If mRow = 1 Then
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    End If
                                    Exit For
                                End If
                            Next
                            ' When no row above carries that name, the row is emptied as in the
                            ' gross-amount failure and the message names the missing description.
                            If Not bFound Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & mResult(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                CalculateAddLessValue = True
                            End If
                    End Select
                Else
                    ' A malformed expression leaves the row's values unchanged and the result
                    ' False.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            ' The cursor is restored on every path, including exceptions.
            mResult = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Starts from the gross amount in flx_ETotals and walks the add/less rows with TransID above
    ''' 0, recalculating each one first. Two totals are kept. mGrossAmount takes every charge, while
    ''' mNetAmount leaves out the charges ticked PostInAC that also have CalWithBill "1". Any other
    ''' behaviour, such as TDS, changes neither total.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        CalculateNETAmount = False
        ' Both totals are zeroed first, so a failure or an early exit leaves 0 in them rather than
        ' an older figure.
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Only a Nothing cell stops here. The GoTo passes through Finally, so the cursor is
            ' still reset, and the result stays False.
            If IsNothing(flx_ETotals.Item(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo exitsub
            End If

            Dim mGrossAmount As Double = Val(flx_ETotals.Item(0, "Amount"))
            Dim mNetAmount As Double = mGrossAmount

            With flx_AddLess

                For mcount As Int32 = 1 To .Rows.Count - 1
                    If Val(.Item(mcount, flxALCols.TransID)) > 0 Then
                        ' Each row is recalculated before it is summed. A row that fails that
                        ' calculation has its values emptied, and TransID 0 keeps it out of later
                        ' passes.
                        CalculateAddLessValue(mcount)

                        Select Case .Item(mcount, flxALCols.Behavior).ToString.ToUpper
                            ' The add family (add, vat, excise, cst, stax) raises the totals, and
                            ' the less family (less, rgb, rgp) lowers them. Behaviour is compared
                            ' in upper case.
                            Case "add".ToUpper, "vat".ToUpper, "excise".ToUpper, "cst".ToUpper, "stax".ToUpper
                                mGrossAmount += Val(.Item(mcount, flxALCols.ALAmount))
                                ' The empty Then branch is deliberate. A charge posted in the
                                ' account that is also calculated with the bill still counts
                                ' toward the gross but is left out of the net.
                                If .GetCellCheck(mcount, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mcount, flxALCols.CalWithBill) = "1" Then
                                Else
                                    mNetAmount += Val(.Item(mcount, flxALCols.ALAmount))
                                End If

                            Case "less".ToUpper, "rgb".ToUpper, "rgp".ToUpper
                                mGrossAmount -= Val(.Item(mcount, flxALCols.ALAmount))
                                If .GetCellCheck(mcount, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mcount, flxALCols.CalWithBill) = "1" Then
                                Else
                                    mNetAmount -= Val(.Item(mcount, flxALCols.ALAmount))
                                End If
                        End Select

                    End If
                Next

                If ROUNDOFF_NET_AMT Then
                    ' The gross is rounded to a whole number by the "0" format. The same
                    ' difference is then added to the net, so both carry one round-off. For
                    ' example, gross 1234.56 becomes 1235, the difference is 0.44, and a net of
                    ' 1200.56 becomes 1201.00.
                    Dim mTempNetAmount As Double = Val(mGrossAmount.ToString("0"))

                    Dim mdiff As Double = mTempNetAmount - mGrossAmount

                    txt_netamt.Text = mTempNetAmount.ToString(COMPANY_DESIMALS_FORMAT)

                    mNetAmount = Val((mNetAmount + mdiff).ToString(COMPANY_DESIMALS_FORMAT))
                    ' NET_AMOUNT holds the rounded gross shown in txt_netamt. ACTUAL_NET_AMOUNT
                    ' holds the net without the posted charges.
                    NET_AMOUNT = mTempNetAmount
                    ACTUAL_NET_AMOUNT = mNetAmount
                Else
                    ' Without round-off both figures are only cut to the company's decimals
                    ' through their formatted text, for example 1234.5678 becomes 1234.57 with
                    ' "0.00".
                    txt_netamt.Text = mGrossAmount.ToString(COMPANY_DESIMALS_FORMAT)

                    mNetAmount = Val(mNetAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = Val(mGrossAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = mNetAmount

                End If
                CalculateNETAmount = True
            End With
        Catch ex As Exception
            CalculateNETAmount = False
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            Me.Cursor = Cursors.Default
        End Try
' Reached only from the missing gross amount check, after the Finally block has run.
exitsub:
    End Function

#End Region

#Region "Referenced vouchers"
    ''' <summary>
    ''' Adds to the lister's item grid the lines of the referenced voucher billid (from the table
    ''' the menu reads, btrans unless it is ctrans) with what is left of them: their pieces and
    ''' quantity less what the order lines of other orders (ctrans, by uid) have taken. Lines with
    ''' nothing left are not shown. With vhno the lines arrive ticked. False with a warning when
    ''' nothing is left.
    ''' </summary>
    Private Function GetVoucherItems(ByVal billid As Integer, Optional ByVal vhno As Integer = 0) As Boolean
        ' The result stays False until lines have actually been added to the grid.
        Dim _retval As Boolean = False
        Dim _dt As New DataTable
        Try
            ' A zero id returns at once, without a warning and without updating ll_select.
            If billid = 0 Then Return False
            Me.Cursor = Cursors.WaitCursor
            ' DATA_GET_TABLE is compared without regard to case, and any value other than ctrans
            ' reads btrans. Only these two fixed names reach the query text.
            Dim readTable As String = If(DATA_GET_TABLE.ToUpper = "CTRANS", "ctrans", "btrans")
            ' For each line of voucher @bill, its pcs and qty are reduced by what ctrans lines
            ' taken from it (matched on uid and pur_bill_id) have used, excluding this order's own
            ' lines (billtransid @cur). This way, editing an order still shows its own quantities
            ' as available. For example, a line of 10 pcs with 4 taken by other orders shows PCS
            ' 6. HAVING drops lines where PCS plus QTY is no longer above 0.
            Dim _qry As String = "SELECT (P.pcs - IFNULL(SUM(C.pcs),0)) AS PCS, (P.qty - IFNULL(SUM(C.qty),0)) AS QTY, P.trnasid AS UID, P.billtransid AS PUR_BILL_ID, P.*, " &
                                 "accountmaster.acname AS PARTY, billmaster.voucherno AS VOUCHER, billmaster.bill AS JCHALLAN FROM " & readTable & " P " &
                                 "LEFT JOIN ctrans C ON (C.uid=P.trnasid) AND (C.pur_bill_id=P.billtransid) AND (C.billtransid<>@cur) " &
                                 "INNER JOIN billmaster ON (P.billtransid=billmaster.trnasid) INNER JOIN accountmaster ON (billmaster.actrnasid=accountmaster.trnasid) " &
                                 "WHERE (P.billtransid=@bill) GROUP BY P.trnasid HAVING ((PCS+QTY)>0) ORDER BY P.srno;"
            Using _DA As New MySqlDataAdapter(_qry, CONN)
                ' txt_bill.Tag holds the loaded order's id and is 0 for a new order.
                _DA.SelectCommand.Parameters.AddWithValue("@cur", CInt(Val(txt_bill.Tag)))
                _DA.SelectCommand.Parameters.AddWithValue("@bill", billid)
                _DA.Fill(_dt)
            End Using
            If _dt.Rows.Count > 0 Then
                With flx_inw_items
                    ' Turning off redraw stops the grid repainting once for each added row. The
                    ' Catch block turns it back on if loading fails.
                    .Redraw = False
                    For Each _dr As DataRow In _dt.Rows
                        ' Rows are appended, so lines of vouchers ticked earlier stay in the grid
                        ' alongside the new ones.
                        Dim ix As Integer = .Rows.Add.Index
                        For ctr As Integer = 0 To .Cols.Count - 1
                            Select Case .Cols(ctr).Name.ToUpper
                                Case "SRNO"
                                    ' The serial number is padded to three digits, for example row
                                    ' 7 becomes "007".
                                    .Item(ix, ctr) = Format(ix, "000")
                                Case "SEL"
                                    ' A call with a voucher number (vhno above 0) ticks each line
                                    ' as it arrives. Otherwise the user ticks them.
                                    .SetCellCheck(ix, ctr, If(vhno > 0, CheckEnum.Checked, CheckEnum.Unchecked))
                                Case Else
                                    ' Only grid columns whose names match a result column are
                                    ' filled. Any other grid column is left blank.
                                    If _dt.Columns.Contains(.Cols(ctr).Name) Then .Item(ix, ctr) = _dr(.Cols(ctr).Name)
                            End Select
                        Next
                    Next
                    ' Lines of one voucher stay together when several vouchers are ticked.
                    If .Cols.Contains("PUR_BILL_ID") Then .Sort(SortFlags.Ascending, .Cols("PUR_BILL_ID").Index)
                    ' SetGrdSrNos runs after the sort, since the sort reorders the rows that were
                    ' numbered as they were added.
                    SetGrdSrNos(flx_inw_items)
                    .Redraw = True
                End With
                _retval = True
            Else
                MessageBox.Show("There are no Items in this referred voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            _retval = False
            flx_inw_items.Redraw = True
            Exceptions(ex.Message, "GetVoucherItems")
        Finally
            ' The table is disposed on every path. It is not needed once its values are copied
            ' into the grid.
            _dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        ' Runs after success or a caught failure, so ll_select reflects whatever ticks the grid
        ' now holds.
        ll_select.Enabled = IsItemSelected()
        Return _retval
    End Function

    ''' <summary>Takes the lines of voucher pbillid out of the lister's item grid.</summary>
    Private Sub RemovevhListerItems(ByVal pbillid As Integer)
        Try
            With flx_inw_items
                ' The loop walks backwards so that removing a row does not shift rows still to be
                ' checked. It stops at row 1, leaving the header in place.
                For I As Integer = .Rows.Count - 1 To 1 Step -1
                    If Val(.GetDataDisplay(I, "PUR_BILL_ID")) = pbillid Then .Rows.Remove(I)
                Next
                SetGrdSrNos(flx_inw_items)
                ' After removal, ll_select is enabled only while some remaining line is ticked.
                ll_select.Enabled = IsItemSelected()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RemovevhListerItems")
        End Try
    End Sub

    ''' <summary>Whether a line of the lister's item grid is ticked.</summary>
    Private Function IsItemSelected() As Boolean
        Return GetToatlItemSelected() > 0
    End Function

    ''' <summary>How many lines of the lister's item grid are ticked.</summary>
    Private Function GetToatlItemSelected() As Integer
        Dim _retval As Integer = 0
        Try
            With flx_inw_items
                ' A grid without a SEL column counts as having nothing ticked.
                If Not .Cols.Contains("SEL") Then Return 0
                For I As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(I, .Cols("SEL").Index) = CheckEnum.Checked Then _retval += 1
                Next
            End With
        Catch ex As Exception
            _retval = 0
            Exceptions(ex.Message, "GetToatlItemSelected")
        End Try
        Return _retval
    End Function

    ''' <summary>
    ''' Marks each voucher the order's lines were taken from (their PUR_BILL_ID) as cleared
    ''' (billmaster.takacleared "1") when nothing of it is left to order, else as pending ("0").
    ''' </summary>
    Private Sub SetVoucherClearance()
        Try
            Dim ids As New List(Of Integer)
            ' Without a PUR_BILL_ID column, no voucher's clearance is touched.
            If Not flx_Entry.Cols.Contains("PUR_BILL_ID") Then Exit Sub
            For ix As Integer = 1 To flx_Entry.Rows.Count - 1
                Dim id As Integer = CInt(Val(flx_Entry.GetDataDisplay(ix, "PUR_BILL_ID")))
                ' Each voucher id is collected once, so each billmaster row gets one read and one
                ' update however many lines came from it.
                If id > 0 AndAlso Not ids.Contains(id) Then ids.Add(id)
            Next
            Dim readTable As String = If(DATA_GET_TABLE.ToUpper = "CTRANS", "ctrans", "btrans")
            For Each id As Integer In ids
                Dim bal As Object
                ' The balance is the voucher's total pcs plus qty, minus what every ctrans line
                ' taken from it has used. This includes the order just saved, so this step must
                ' run after SaveBillTransactions. For example, a voucher of 10 pcs fully taken
                ' gives 0.
                Using cmd As New MySqlCommand("SELECT (SUM(P.pcs)+SUM(P.qty)) - IFNULL((SELECT SUM(C.pcs)+SUM(C.qty) FROM ctrans C WHERE C.pur_bill_id=@id),0) FROM " & readTable & " P WHERE P.billtransid=@id;", CONN)
                    cmd.Parameters.AddWithValue("@id", id)
                    bal = cmd.ExecuteScalar()
                End Using
                Using cmd As New MySqlCommand("UPDATE billmaster SET takacleared=@c WHERE trnasid=@id;", CONN)
                    ' A balance of 0 or less, including more taken than the voucher had, marks the
                    ' voucher cleared with "1". Any positive balance sets "0", which reopens a
                    ' voucher that is no longer fully taken.
                    cmd.Parameters.AddWithValue("@c", If(Val("" & bal) <= 0, "1", "0"))
                    cmd.Parameters.AddWithValue("@id", id)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherClearance")
        End Try
    End Sub
#End Region

#Region "Print and save"
    ''' <summary>Prints a saved order through the purchase order print dialog; nothing when it is cancelled.</summary>
    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        ' Nothing is printed for an order that has no id.
        If pbillid <= 0 Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Using frmP As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.PURCHASEORDER)
                frmP.ShowMeNow(Me.MdiParent, MENU_TYPE, COMPANY_ID, AC_YEAR)
                ' The preview is built only when the dialog was not cancelled. The Using block
                ' disposes the dialog in both cases.
                If frmP.Cancelled = False Then
                    Dim obj As New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                    obj.CompanyID = COMPANY_ID
                    obj.PrintPreview = frmP.PrintPreview
                    obj.TransactionID = pbillid
                    ' NET_AMOUNT comes from the last CalculateNETAmount run, which the save path
                    ' performs just before printing.
                    obj.NetAmount = NET_AMOUNT
                    obj.ReportLayout = frmP.ReportLayOut
                    obj.Copies = frmP.Copies
                    obj.InvoiceCaption = "PURCHASE ORDER"
                    obj.PrinterName = frmP.PrinterName
                    Dim printed As Boolean = obj.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.PURCHASEORDER, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, CONN, Nothing, "", 0, pbillid, 0, False, "ctrans", False)
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Set while a save runs. Application.DoEvents in ShowProcess can deliver a second click on
    ''' Save, and this flag makes that click return at once.
    ''' </summary>
    Private mSaveInProgress As Boolean = False

    ''' <summary>
    ''' Saves the order: a new one (no id in txt_bill.Tag) or the one loaded; then its lines and
    ''' add/less rows, the clearance of the vouchers it took lines from, and prints it. Afterwards
    ''' the form moves on as the last move chose, or starts a new order.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        ' The id is read before the guard. 0 means a new order to insert, and any other value
        ' means the loaded order to update.
        Dim mBillID As Integer = CInt(Val(txt_bill.Tag))
        If mSaveInProgress = True Then Exit Sub
        mSaveInProgress = True
        Try
            ' Every Exit Sub inside this Try still runs Finally, which clears mSaveInProgress and
            ' the progress display.
            If ValidateChallan() = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' Totals are recalculated before the master row is written, so a stale net amount is
            ' not saved or printed.
            CalculateNETAmount(True)
            ShowProcess(True, "Saving...")
            If mBillID = 0 Then
                ' SaveInBillMaster's id is checked on the next line. An id of 0 or less stops the
                ' save before any line is written.
                mBillID = SaveInBillMaster()
            ElseIf UpdateBillMaster(mBillID) = False Then
                Exit Sub
            End If
            If mBillID <= 0 Then Exit Sub
            If SaveBillTransactions(mBillID) = False Then Exit Sub
            If dataSave.SaveBillAddLessTransactions(mBillID, flx_AddLess, COMPANY_ID, CONN) = False Then Exit Sub
            ' Must follow the saving of the lines, since the clearance query counts this order's
            ' own taken quantities.
            SetVoucherClearance()
            ShowProcess(False, "")
            PrintCall(mBillID, True)
            ' The voucher reservation is released only after a complete save and print. A save
            ' that stops earlier keeps its reservation.
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Select Case BILL_MOVE_SELECTED_ACTION
                Case "MOVE_PREVIOUS"
                    ' After a move back, the form shows the previous order if there is one, or
                    ' else starts a new order.
                    If btn_Previous.Enabled Then btn_Previous.PerformClick() Else PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                Case Else
                    ' Moving on to the next order happens only when editing. A newly saved order
                    ' is always followed by a fresh one, which keeps the party when
                    ' REPEAT_PARTY_ACCOUNT is set.
                    If btn_Next.Enabled AndAlso EDIT_MODE Then btn_Next.PerformClick() Else PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "btn_Save_Click")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
            ' Cleared last, after the display and cursor are reset, so a new click is accepted
            ' only when the whole save has finished.
            mSaveInProgress = False
        End Try
    End Sub
#End Region

End Class
