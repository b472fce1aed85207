' Loads a saved sales order bill into the edit form. The header row fills the text boxes and
' combos, and it sets MENU_TYPE and Me.Tag. Item rows fill flx_Entry, and add/less charge rows
' fill flx_AddLess. Both grid loaders use CompareEPTColumns to match data column names to grid
' column names, and they skip any column that has no match. The Next and Previous buttons first
' pass the current Me.Tag to both release calls, then put the neighbouring transaction ID in
' txt_bill.Tag and reload through PrepareToLoadBill.
Imports System.Math
Imports GARRETRA.Orders.Services
Imports GARRETRA.Common
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Validator.Component
Imports GARRETRA.Utility.Classes
Imports GARRETRA.Options.Interface
Imports GARRETRA.Constants
Imports GARRETRA.Printing.Interface
Imports GARRETRA.Users.Manager
Imports GARRETRA.Common.CurrencyFunctions
Imports GARRETRA.Common.CommonFunctions
Partial Public Class SalesOrderEntryForm
    Inherits Form

#Region "Load Bill and Transaction While edit"

    ''' <summary>
    ''' Returns True once a header row has been applied. An empty result leaves the controls
    ''' untouched and returns False. An exception is reported through Exceptions and does not reach
    ''' the caller.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        Dim bln_LoadBillMaster As Boolean = False
        Dim dtbl_LoadBillMaster As New DataTable
        Dim ds As New DataSet
        Try
            ' MENU_TYPE is sent to the service here and then overwritten from the row, so the
            ' reservation call below uses the bill's stored menu type.
            dtbl_LoadBillMaster = Services.LoadBillMaster(BillTransID, MENU_TYPE, CONN).Tables(0)
            For Each Dtr As DataRow In dtbl_LoadBillMaster.Rows
                ' A null voucher number, LR number or case count shows as 0, while null text
                ' fields show as an empty string.
                txt_VucherNo.Text = IIf(IsDBNull(Dtr("VoucherNo")), 0, Dtr("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(Dtr("MnuAcName")), "", Dtr("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(Dtr("mnuAcTransID")), 0, Dtr("mnuAcTransID"))
                MENU_TYPE = IIf(IsDBNull(Dtr("MenuType")), 0, Dtr("MenuType"))
                txt_Account.Text = IIf(IsDBNull(Dtr("AcName")), "", Dtr("AcName"))
                txt_Account.Tag = IIf(IsDBNull(Dtr("AcTrnasID")), 0, Dtr("AcTrnasID"))
                txt_bill.Text = IIf(IsDBNull(Dtr("Bill")), "", Dtr("Bill"))
                txt_challan.Text = IIf(IsDBNull(Dtr("Challn")), "", Dtr("Challn"))
                txt_bill.Tag = IIf(IsDBNull(Dtr("TrnasID")), 0, Dtr("TrnasID"))
                txtmsk_Date.Text = IIf(IsDBNull(Dtr("BillDate")), "", Dtr("BillDate"))
                txtmsk_chDate.Text = IIf(IsDBNull(Dtr("chdt")), "", Dtr("chdt"))
                txt_lrno.Text = IIf(IsDBNull(Dtr("LRNumber")), 0, Dtr("LRNumber"))
                txt_msk_lrdate.Text = IIf(IsDBNull(Dtr("LRDate")), "", Dtr("LRDate"))
                txt_case_no.Text = IIf(IsDBNull(Dtr("CaseNo")), "", Dtr("CaseNo"))
                txt_cases.Text = IIf(IsDBNull(Dtr("NoOfCases")), 0, Dtr("NoOfCases"))
                txt_weight.Text = IIf(IsDBNull(Dtr("Weight")), "", Dtr("Weight"))
                txt_freight.Text = IIf(IsDBNull(Dtr("Freight")), "", Dtr("Freight"))
                txt_desti.Text = IIf(IsDBNull(Dtr("Destination")), "", Dtr("Destination"))
                txt_dhara.Text = IIf(IsDBNull(Dtr("Dhara")), "", Dtr("Dhara"))
                txt_pdays.Text = IIf(IsDBNull(Dtr("PayDays")), "", Dtr("PayDays"))
                txt_remarks.Text = IIf(IsDBNull(Dtr("Remarks")), "", Dtr("Remarks"))
                txt_delivto.Text = IIf(IsDBNull(Dtr("DeliveryAC")), "", Dtr("DeliveryAC"))
                txt_delivto.Tag = IIf(IsDBNull(Dtr("DeliveryID")), 0, Dtr("DeliveryID"))
                txt_broker.Text = Dtr("brokername")
                ' Val makes the broker ID numeric before it is stored in the Tag.
                txt_broker.Tag = Val(Dtr("brokerid"))
                cmb_transport.Text = Dtr("TrnsName")
                cmb_transport.Tag = Dtr("Trnspid")
                cmb_haste.Text = Dtr("HasteDesc")
                cmb_haste.Tag = Dtr("Hasteid")

                ' The net amount is rounded by COMPANY_DESIMALS_FORMAT and parsed back into
                ' NET_AMOUNT. For example, with a two-decimal format 1234.5678 shows as "1234.57"
                ' and NET_AMOUNT becomes 1234.57.
                txt_netamt.Text = Format(Val(IIf(IsDBNull(Dtr("NetAmount")), 0, Dtr("NetAmount"))), COMPANY_DESIMALS_FORMAT)

                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(Dtr("NetAmount")), 0, Dtr("NetAmount"))), COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(Dtr("ActualNetAmount")), 0, Dtr("ActualNetAmount"))), COMPANY_DESIMALS_FORMAT))
                ' This call runs after txt_bill.Tag and MENU_TYPE are taken from the row. Its
                ' result is kept in Me.Tag and later passed to the release calls in btn_Next_Click
                ' and btn_Previous_Click.
                Me.Tag = Services.AddEditModeResevation(txt_bill.Tag, My.Computer.Name, _DSERIAL, USER_ID, MENU_TYPE, COMPANY_ID, CONN)
                Me.Text = "Edit Sale Order Bill " & txt_bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                ' Clears error marks on the key fields, left over from earlier validation or from
                ' a previously shown bill.
                ErrProvdr.SetError(txt_MainAc, "")
                ErrProvdr.SetError(txt_Account, "")
                ErrProvdr.SetError(txt_bill, "")
                ErrProvdr.SetError(txt_VucherNo, "")
                ErrProvdr.SetError(txtmsk_Date, "")
                chkbx_moving.Enabled = True
                Me.Text = "Edit Sale Order Bill " & txt_bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                bln_LoadBillMaster = True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            dtbl_LoadBillMaster.Dispose()
        End Try
        Return bln_LoadBillMaster
    End Function
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        Dim bln_LoadBillTransactions As Boolean = False
        Dim dtbl_LoadBillTransactions As New DataTable
        Dim RowIndex As Integer = 0
        Dim ColIndex As Integer = 0
        Try
            dtbl_LoadBillTransactions = Services.LoadBillTransactions(BillTransID, CONN, "CTRANS").Tables(0)
            With flx_Entry
                .Redraw = False
                ' Makes one grid row per data row, plus row 0, which the loop never writes because
                ' RowIndex is incremented before the first use.
                .Rows.Count = dtbl_LoadBillTransactions.Rows.Count + 1
                For Each dtr As Object In dtbl_LoadBillTransactions.Rows
                    RowIndex += 1
                    For Each Column As Object In dtbl_LoadBillTransactions.Columns
                        ' Data columns with no grid column of the same name are dropped, except
                        ' TrnasID, which is kept in the BTRANID column.
                        ColIndex = CompareEPTColumns(flx_Entry, Column.ColumnName)
                        If ColIndex >= 0 Then
                            If Column.ColumnName.ToUpper() = "SrNo".ToUpper Then
                                ' SrNo is padded to three digits, so 7 becomes "007".
                                .Item(RowIndex, ColIndex) = Val(dtr(Column.ColumnName)).ToString("000")
                            Else
                                ' Nulls become 0 in every matched column, text columns included.
                                .Item(RowIndex, ColIndex) = IIf(IsDBNull(dtr(Column.ColumnName)), 0, dtr(Column.ColumnName))
                            End If
                        ElseIf Column.ColumnName.ToUpper = "TRNASID".ToUpper Then
                            .Item(RowIndex, "BTRANID") = IIf(IsDBNull(dtr(Column.ColumnName)), "", dtr(Column.ColumnName))
                        End If
                    Next
                Next
                .Redraw = True
                ' Formulas and totals are evaluated for each row only after every row is filled.
                For IRow As Integer = 1 To .Rows.Count - 1
                    EvaluatateFormulaAndTotals(IRow, flx_Entry)
                Next
                bln_LoadBillTransactions = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            ' Redraw is restored here as well, so an exception during the load does not leave the
            ' grid frozen.
            flx_Entry.Redraw = True
            dtbl_LoadBillTransactions.Dispose()
        End Try
        Return bln_LoadBillTransactions
    End Function
    ''' <summary>
    ''' When there are no charge rows, the grid is cut to its header row and True is returned
    ''' without calling CalculateNETAmount.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        Dim bln_LoadBillAddLessTrasactions As Boolean = False
        Dim _dataset As New DataSet
        _dataset = Services.LoadBillAddLessTransactions(BillTransID, COMPANY_ID, CONN)
        Dim dtbl_LoadBillAddLessTrasactions As New DataTable
        dtbl_LoadBillAddLessTrasactions = _dataset.Tables(0)
        Dim dr As DataRow
        Dim col As DataColumn
        Dim RowIndex As Integer = 0
        Dim ColIndex As Integer = 0
        Dim cRangeALChgs As C1.Win.C1FlexGrid.CellRange
        Try
            If dtbl_LoadBillAddLessTrasactions.Rows.Count > 0 Then
                With flx_AddLess
                    .Redraw = False
                    .Rows.Count = 1
                    For Each dr In dtbl_LoadBillAddLessTrasactions.Rows
                        ' Expression is split on semicolons. Only the first segment is used below,
                        ' to decide whether the OnAmount cell is shaded.
                        Dim ans As String = dr("Expression").ToString()
                        Dim Afterans() As String
                        Afterans = ans.Split(";"c)
                        .Rows.Add()
                        RowIndex = RowIndex + 1
                        For Each col In dtbl_LoadBillAddLessTrasactions.Columns
                            ColIndex = CompareEPTColumns(flx_AddLess, col.ColumnName)
                            If ColIndex >= 0 Then
                                If col.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' SrNo is renumbered from the row's position in the grid, and
                                    ' the stored value is ignored.
                                    .Item(RowIndex, ColIndex) = RowIndex.ToString("000")
                                ElseIf col.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' For PostInAccount, "1" gives a checked box and "-1" gives no
                                    ' checkbox plus shading. Any other value gives an unchecked
                                    ' box.
                                    If dr(col.ColumnName) = "1" Then
                                        .SetCellCheck(RowIndex, ColIndex, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    ElseIf dr(col.ColumnName) = "-1" Then
                                        .SetCellCheck(RowIndex, ColIndex, C1.Win.C1FlexGrid.CheckEnum.None)
                                        cRangeALChgs = .GetCellRange(RowIndex, ColIndex)
                                        cRangeALChgs.StyleNew.BackColor = _BCKCOLOR
                                    Else
                                        .SetCellCheck(RowIndex, ColIndex, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    End If
                                ElseIf col.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    .Item(RowIndex, ColIndex) = IIf(IsDBNull(dr(col.ColumnName)), 0, dr(col.ColumnName))
                                    ' OutPutAmount and amount cells get the _BCKCOLOR shading.
                                    cRangeALChgs = .GetCellRange(RowIndex, ColIndex)
                                    cRangeALChgs.StyleNew.BackColor = _BCKCOLOR
                                ElseIf col.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(RowIndex, ColIndex) = IIf(IsDBNull(dr(col.ColumnName)), "", dr(col.ColumnName))
                                    ' The empty Then branch means the OnAmount cell is shaded only
                                    ' when the first Expression segment is not "OnAmount",
                                    ' compared case-insensitively.
                                    If Afterans(0).ToUpper = "OnAmount".ToUpper Then
                                    Else
                                        cRangeALChgs = .GetCellRange(RowIndex, flxALCols.OnAmount)
                                        cRangeALChgs.StyleNew.BackColor = _BCKCOLOR
                                    End If
                                ElseIf col.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' The amount is fixed to three decimals, so 12.5 becomes
                                    ' "12.500".
                                    .Item(RowIndex, ColIndex) = Format(Val(IIf(IsDBNull(dr(col.ColumnName)), 0, dr(col.ColumnName))), "0.000")
                                    cRangeALChgs = .GetCellRange(RowIndex, ColIndex)
                                    cRangeALChgs.StyleNew.BackColor = _BCKCOLOR
                                Else
                                    .Item(RowIndex, ColIndex) = IIf(IsDBNull(dr(col.ColumnName)), 0, dr(col.ColumnName))
                                End If
                            End If
                        Next
                        ' Each row's value is calculated as soon as its cells are set. The net
                        ' amount is recalculated once, after all rows are in.
                        Call CalculateAddLessValue(RowIndex)
                    Next
                    .Redraw = True
                    CalculateNETAmount(True)
                    bln_LoadBillAddLessTrasactions = True
                End With
            Else
                flx_AddLess.Rows.Count = 1
                bln_LoadBillAddLessTrasactions = True
            End If
        Catch ex As Exception
            bln_LoadBillAddLessTrasactions = False
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            flx_AddLess.Redraw = True
            cRangeALChgs = Nothing
            _dataset.Dispose()
            dtbl_LoadBillAddLessTrasactions.Dispose()
            dr = Nothing
        End Try
        Return bln_LoadBillAddLessTrasactions
    End Function
    ''' <summary>
    ''' Compares names case-insensitively against every column from index 0, fixed columns included.
    ''' Returns the first matching index, or -1 when there is none or the lookup throws.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ColumnName As String) As Integer
        Dim Index As Integer = -1
        Try
            With FlxGrd
                For i As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(i).Name.ToUpper Then
                        Index = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try
        Return Index
    End Function

    Private Sub flx_Entry_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            With flx_ETotals
                ' Copies the new width to the same column index of flx_ETotals, so the totals line
                ' up only while both grids keep the same column order.
                .Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "flx_Entry_AfterResizeColumn")
        End Try
    End Sub

#End Region

#Region "Preparing bill for next and previous focus using buttons"

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        ' The button's caption selects its mode. When it reads "&New [Ctrl+PgUp]", a new bill is
        ' started instead of moving to another bill.
        If btn_Next.Text = "&New [Ctrl+PgUp]" Then
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
        Else
            ' A result of 0 or less means there is no following transaction. In that case
            ' txt_bill.Tag is unchanged and the current bill is reloaded.
            Dim _NextTranID As Integer = GetNextVoucherID(True)
            If _NextTranID > 0 Then
                txt_bill.Tag = _NextTranID
                ' Both releases run while Me.Tag still holds the value from the bill being left.
                Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
                PrepareToLoadBill()
                ' Here the action is set after PrepareToLoadBill, while btn_Previous_Click sets it
                ' before the load.
                BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
                btn_Next.Focus()
            Else
                PrepareToLoadBill()
            End If
        End If
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Dim _PrevTranID As Integer = GetNextVoucherID(False)
        ' When there is no earlier transaction, nothing is reloaded, unlike the Next button.
        If _PrevTranID > 0 Then
            txt_bill.Tag = _PrevTranID
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btn_Previous.Focus()
        End If
    End Sub

    Private Sub chkbx_moving_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkbx_moving.CheckedChanged
        ' LoadBillMaster enables this box. Toggling it lets ManagePreNextButns recompute the
        ' navigation buttons.
        ManagePreNextButns()
    End Sub

#End Region
End Class
