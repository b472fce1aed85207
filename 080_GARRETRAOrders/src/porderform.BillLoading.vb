' Loads a saved bill into the purchase order form for editing: master fields go into text boxes
' and form-level variables, item rows go into the entry grid, and add/less charge rows go into the
' add/less grid, after which row values and the net amount are recalculated. Grid cells are filled
' by matching each data column to a grid column of the same name, ignoring case, through
' CompareEPTColumns, so data columns with no matching grid column are skipped. LoadBillMaster
' stores a reservation key in Me.Tag, and the next/previous handlers release reservations under
' that key before loading another voucher through PrepareToLoadBill. Each loader reports success
' through its return value and passes caught errors to Exceptions.
Option Explicit On
Imports System.Drawing.Printing
Imports [Global]
Imports GARRETRA.Orders.GlobelFuctions
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Partial Public Class porderform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if the service returns at least one row; every row overwrites the same
    ''' controls, so if several rows come back the last one wins. Most columns fall back to 0 or ""
    ''' when null, but the broker, transport and haste columns are assigned without a null check.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Int32) As Boolean
        LoadBillMaster = False
        Dim dtBM As New DataTable
        Dim dsBM As New DataSet
        Try
            dtBM = Services.LoadBillMaster(BillTransID, MENU_TYPE, CONN).Tables(0)
            For Each drwBM As DataRow In dtBM.Rows
                txt_VucherNo.Text = IIf(IsDBNull(drwBM.Item("VoucherNo")), 0, drwBM.Item("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(drwBM.Item("MnuAcName")), "", drwBM.Item("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(drwBM.Item("mnuAcTransID")), 0, drwBM.Item("mnuAcTransID"))
                ' MENU_TYPE is passed to the service above, then replaced by the bill's stored
                ' menu type, so the reservation call below and later release calls use the stored
                ' value.
                MENU_TYPE = IIf(IsDBNull(drwBM.Item("MenuType")), 0, drwBM.Item("MenuType"))
                txt_Account.Text = IIf(IsDBNull(drwBM.Item("AcName")), "", drwBM.Item("AcName"))
                txt_Account.Tag = IIf(IsDBNull(drwBM.Item("AcTrnasID")), 0, drwBM.Item("AcTrnasID"))

                txt_bill.Text = IIf(IsDBNull(drwBM.Item("Bill")), "", drwBM.Item("Bill"))
                txt_challan.Text = IIf(IsDBNull(drwBM.Item("Challn")), "", drwBM.Item("Challn"))
                txt_bill.Tag = IIf(IsDBNull(drwBM.Item("TrnasID")), 0, drwBM.Item("TrnasID"))
                txtmsk_Date.Text = IIf(IsDBNull(drwBM.Item("BillDate")), "", drwBM.Item("BillDate"))
                txtmsk_chDate.Text = IIf(IsDBNull(drwBM.Item("chdt")), "", drwBM.Item("chdt"))

                ' The packing rate is kept in a form-level variable rather than in a control.
                _PACKING_PERC = IIf(IsDBNull(drwBM.Item("PACKRATE")), 0, drwBM.Item("PACKRATE"))

                txt_lrno.Text = IIf(IsDBNull(drwBM.Item("LRNumber")), 0, drwBM.Item("LRNumber"))
                txt_msk_lrdate.Text = IIf(IsDBNull(drwBM.Item("LRDate")), "", drwBM.Item("LRDate"))

                txt_case_no.Text = IIf(IsDBNull(drwBM.Item("CaseNo")), "", drwBM.Item("CaseNo"))
                txt_cases.Text = IIf(IsDBNull(drwBM.Item("NoOfCases")), 0, drwBM.Item("NoOfCases"))
                txt_weight.Text = IIf(IsDBNull(drwBM.Item("Weight")), "", drwBM.Item("Weight"))
                txt_freight.Text = IIf(IsDBNull(drwBM.Item("Freight")), "", drwBM.Item("Freight"))
                txt_desti.Text = IIf(IsDBNull(drwBM.Item("Destination")), "", drwBM.Item("Destination"))
                txt_dhara.Text = IIf(IsDBNull(drwBM.Item("Dhara")), "", drwBM.Item("Dhara"))
                txt_pdays.Text = IIf(IsDBNull(drwBM.Item("PayDays")), "", drwBM.Item("PayDays"))
                txt_remarks.Text = IIf(IsDBNull(drwBM.Item("Remarks")), "", drwBM.Item("Remarks"))
                txt_delivto.Text = IIf(IsDBNull(drwBM.Item("DeliveryAC")), "", drwBM.Item("DeliveryAC"))
                txt_delivto.Tag = IIf(IsDBNull(drwBM.Item("DeliveryID")), 0, drwBM.Item("DeliveryID"))
                txt_broker.Text = drwBM.Item("brokername")
                ' Val turns the stored broker id into a number, for example "12" gives 12.
                txt_broker.Tag = Val(drwBM.Item("brokerid"))
                cmb_transport.Text = drwBM.Item("TrnsName")
                cmb_transport.Tag = drwBM.Item("Trnspid")

                cmb_haste.Text = drwBM.Item("HasteDesc")
                cmb_haste.Tag = drwBM.Item("Hasteid")

                ' The amount is rounded through the company format before display, for example
                ' with a format of "0.00", 123.456 shows as "123.46".
                txt_netamt.Text = Format(Val(IIf(IsDBNull(drwBM.Item("NetAmount")), 0, drwBM.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                ' NET_AMOUNT holds the same rounded figure as the text box, parsed back by Val, so
                ' with a format of "0.00" it becomes 123.46.
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(drwBM.Item("NetAmount")), 0, drwBM.Item("NetAmount"))), COMPANY_DESIMALS_FORMAT))

                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(drwBM.Item("ActualNetAmount")), 0, drwBM.Item("ActualNetAmount"))), COMPANY_DESIMALS_FORMAT))

                ' Me.Tag receives the result of the edit-mode reservation, keyed by the bill
                ' TransID, machine name, _DSERIAL, user, menu type and company; the navigation
                ' handlers pass Me.Tag when they release reservations.
                Me.Tag = Services.AddEditModeResevation(txt_bill.Tag, My.Computer.Name, _DSERIAL, USER_ID, MENU_TYPE, COMPANY_ID, CONN)
                Me.Text = "Edit Sale Bill " & txt_bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                ' Clears validation markers left on the key fields by earlier input.
                ErrProvdr.SetError(txt_MainAc, "")
                ErrProvdr.SetError(txt_Account, "")
                ErrProvdr.SetError(txt_bill, "")
                ErrProvdr.SetError(txt_VucherNo, "")
                ErrProvdr.SetError(txtmsk_Date, "")

                ' The moving checkbox's CheckedChanged handler calls ManagePreNextButns.
                chkbx_moving.Enabled = True

                Me.Text = "Edit Purchase Order " & txt_bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                LoadBillMaster = True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            ' The table is disposed whether or not the load succeeded.
            dtBM.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills the entry grid from the bill's stored item rows, then evaluates each row's formulas
    ''' and totals; returns True once all rows are filled and evaluated.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Int32) As Boolean
        LoadBillTransactions = False
        Dim dtData As New DataTable
        Dim RowCount As Int32 = 0
        Dim ColCount As Int32 = 0
        Try
            dtData = Services.LoadBillTransactions(BillTransID, CONN, "ctrans").Tables(0)
            With flx_Entry
                .Redraw = False
                ' Row 0 is the header, so the grid gets one extra row; RowCount is incremented
                ' before use, which puts the first record in row 1. With no records only the
                ' header remains and the evaluation loop does nothing.
                .Rows.Count = dtData.Rows.Count + 1
                For Each drwData As DataRow In dtData.Rows
                    RowCount += 1
                    For Each dtCol As DataColumn In dtData.Columns
                        ' A result of -1 means the grid has no column with this name, and the
                        ' value is dropped.
                        ColCount = CompareEPTColumns(flx_Entry, dtCol.ColumnName)
                        If ColCount >= 0 Then
                            If dtCol.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' The serial number is zero-padded to three digits, for example 7
                                ' becomes "007".
                                .Item(RowCount, ColCount) = Val(drwData(dtCol.ColumnName)).ToString("000")
                            Else
                                ' Null values are shown as 0 in every other matched column.
                                .Item(RowCount, ColCount) = IIf(IsDBNull(drwData(dtCol.ColumnName)), 0, drwData(dtCol.ColumnName))
                            End If
                        End If
                    Next
                Next

                .Redraw = True

                ' Formulas run only after every row is filled, so each row is evaluated against
                ' its complete set of cells.
                For i As Int32 = 1 To .Rows.Count - 1
                    EvaluatateFormulaAndTotals(i)
                Next

                LoadBillTransactions = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            ' Redraw is restored here as well, so an exception part-way through the fill does not
            ' leave the grid frozen.
            flx_Entry.Redraw = True
            dtData.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' The service call and table access run before the Try block, so an exception there reaches
    ''' the caller instead of Exceptions. An empty result resets the grid to its header and still
    ''' returns True.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Int32) As Boolean
        LoadBillAddLessTrasactions = False
        Dim dtsAddLess As New DataSet
        dtsAddLess = Services.LoadBillAddLessTransactions(BillTransID, COMPANY_ID, CONN)
        Dim dtALMain As New DataTable
        dtALMain = dtsAddLess.Tables(0)
        Dim dtRow As DataRow
        Dim dCol As DataColumn
        Dim RowCount As Int32 = 0
        Dim ColCount As Int32 = 0
        Dim CellRng As C1.Win.C1FlexGrid.CellRange
        Try
            If dtALMain.Rows.Count > 0 Then
                With flx_AddLess
                    .Redraw = False
                    ' Resetting to the header row and adding one row per record keeps RowCount
                    ' equal to the grid row index.
                    .Rows.Count = 1
                    For Each dtRow In dtALMain.Rows
                        ' The expression's first ";" token decides whether the OnAmount cell is
                        ' shaded; for example "OnAmount;x" gives "OnAmount" and no shading.
                        Dim _Expression() = dtRow("Expression").ToString.Split(";")
                        .Rows.Add()
                        RowCount += 1
                        For Each dCol In dtALMain.Columns
                            ColCount = CompareEPTColumns(flx_AddLess, dCol.ColumnName)
                            If ColCount >= 0 Then

                                If dCol.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' Serial numbers follow load order, not the stored value, so
                                    ' the third row becomes "003".
                                    .Item(RowCount, ColCount) = RowCount.ToString("000")
                                ElseIf dCol.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' A stored "1" shows a ticked box, "-1" shows no checkbox and
                                    ' a shaded cell, and any other value shows an empty box.
                                    If dtRow.Item(dCol.ColumnName) = "1" Then
                                        .SetCellCheck(RowCount, ColCount, CheckEnum.Checked)
                                    ElseIf dtRow.Item(dCol.ColumnName) = "-1" Then
                                        .SetCellCheck(RowCount, ColCount, CheckEnum.None)
                                        CellRng = .GetCellRange(RowCount, ColCount)
                                        ' StyleNew gives the cell its own style, so the back
                                        ' colour affects only this cell.
                                        CellRng.StyleNew.BackColor = _BCKCOLOR
                                    Else
                                        .SetCellCheck(RowCount, ColCount, CheckEnum.Unchecked)
                                    End If
                                ElseIf dCol.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    .Item(RowCount, ColCount) = IIf(IsDBNull(dtRow.Item(dCol.ColumnName)), 0, dtRow.Item(dCol.ColumnName))
                                    CellRng = .GetCellRange(RowCount, ColCount)
                                    ' Output amount cells are shaded with _BCKCOLOR, in the same
                                    ' way as amount cells below.
                                    CellRng.StyleNew.BackColor = _BCKCOLOR
                                ElseIf dCol.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(RowCount, ColCount) = IIf(IsDBNull(dtRow.Item(dCol.ColumnName)), "", dtRow.Item(dCol.ColumnName))
                                    ' The OnAmount cell of this row is shaded whenever the
                                    ' expression does not start with OnAmount.
                                    If _Expression(0).ToUpper <> "OnAmount".ToUpper Then
                                        'not  allowed to change if on Taxable Running total 
                                        CellRng = .GetCellRange(RowCount, flxALCols.OnAmount)
                                        CellRng.StyleNew.BackColor = _BCKCOLOR
                                    End If
                                    If dtRow.Item(dCol.ColumnName).ToString.ToUpper = "tds".ToUpper Then

                                    End If
                                ElseIf dCol.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' Amounts are shown with three decimals, for example 12.5
                                    ' becomes "12.500", and null becomes "0.000".
                                    .Item(RowCount, ColCount) = Format(Val(IIf(IsDBNull(dtRow.Item(dCol.ColumnName)), 0, dtRow.Item(dCol.ColumnName))), "0.000")
                                    CellRng = .GetCellRange(RowCount, ColCount)
                                    CellRng.StyleNew.BackColor = _BCKCOLOR
                                Else
                                    .Item(RowCount, ColCount) = IIf(IsDBNull(dtRow.Item(dCol.ColumnName)), 0, dtRow.Item(dCol.ColumnName))
                                End If
                            End If
                        Next
                        'Calculate Add less Values                            
                        CalculateAddLessValue(RowCount)
                    Next
                    .Redraw = True
                    CalculateNETAmount(True)
                    LoadBillAddLessTrasactions = True
                End With
            Else
                flx_AddLess.Rows.Count = 1
                LoadBillAddLessTrasactions = True
            End If

        Catch ex As Exception
            LoadBillAddLessTrasactions = False
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            flx_AddLess.Redraw = True
            CellRng = Nothing
            dtsAddLess.Dispose()
            dtALMain.Dispose()
            dtRow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Searches the columns from index 0 and returns the first one whose name matches, ignoring
    ''' case, so "srno" matches a column named "SrNo". Returns -1 when nothing matches or the search
    ''' fails.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ColumnName As String) As Int32
        CompareEPTColumns = -1
        Try
            With FlxGrd
                For ColCont As Int32 = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(ColCont).Name.ToUpper Then
                        CompareEPTColumns = ColCont
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try
    End Function

    Private Sub flx_Entry_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' Keeps the totals grid under the entry grid aligned by giving the column with the
            ' same index the same width.
            flx_ETotals.Cols(e.Col).Width = Me.flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            Exceptions(ex.Message, "flx_Entry_AfterResizeColumn")
        End Try
    End Sub

    ''' <summary>
    ''' With the "New" caption the button starts a fresh bill and no voucher is looked up.
    ''' </summary>
    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        If btn_Next.Text = "&New [Ctrl+PgUp]" Then
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            Exit Sub
        End If
        ' A positive ID means another voucher exists. The current reservations held under Me.Tag
        ' are released before PrepareToLoadBill runs, and the new load then takes its own
        ' reservations.
        Dim BillID As Int32 = GetNextVoucherID(True)
        If BillID > 0 Then
            txt_bill.Tag = BillID
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            PrepareToLoadBill()
            BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
            btn_Next.Focus()
        Else
            ' With no next voucher, PrepareToLoadBill still runs with txt_bill.Tag unchanged.
            PrepareToLoadBill()
        End If
    End Sub


    ''' <summary>
    ''' Moves to the previous voucher. If none exists nothing happens, because there is no Else
    ''' branch.
    ''' </summary>
    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Dim BillID As Int32 = GetNextVoucherID(False)
        If BillID > 0 Then
            txt_bill.Tag = BillID
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            ' The move action is set before PrepareToLoadBill here, but after it in btn_Next, so
            ' anything that reads it during the load sees a different value in the two paths.
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btn_Previous.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Re-evaluates the previous/next buttons whenever the moving checkbox changes.
    ''' </summary>
    Private Sub chkbx_moving_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkbx_moving.CheckedChanged
        ManagePreNextButns()
    End Sub
End Class
