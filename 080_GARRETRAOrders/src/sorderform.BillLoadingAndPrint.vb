Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

' Members and event handlers this form's pieces call or name but none of them declares: loading a
' saved order back (as the purchase order, porderform, does for its own controls), its print, the
' head boxes' checks and the despatch lists, written for this screen's controls.
Partial Public Class sorderform

#Region "Loading a saved order"
    ''' <summary>
    ''' Loads the order whose id txt_bill.Tag holds: its head, then its lines. Edit mode begins only
    ''' when both load; the buttons are usable again whatever the outcome.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        PrepareToLoadBill = False
        Try
            Me.Cursor = Cursors.WaitCursor
            EDIT_MODE = False
            lbl_process.Text = "Loading..." : pic_proc.Visible = True
            btn_Save.Enabled = False : btn_Print.Enabled = False : btn_Next.Enabled = False : btn_Previous.Enabled = False
            Application.DoEvents()
            LOADING = True
            If LoadBillMaster(CInt(Val(txt_bill.Tag))) Then
                If LoadBillTransactions(CInt(Val(txt_bill.Tag))) Then
                    EDIT_MODE = True
                    ManagePreNextButns()
                    PrepareToLoadBill = True
                Else
                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbNewLine & "Bill Voucher " & txt_bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            PrepareToLoadBill = False
            Exceptions(ex.Message, "PrepareToLoadBill")
        Finally
            LOADING = False
            lbl_process.Text = "" : pic_proc.Visible = False
            btn_Save.Enabled = True : btn_Print.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The order's head into the form: what SaveInBillMaster and btn_Save_Click wrote (voucher,
    ''' accounts, date, order number, broker, transporter, haste, destination, delivery, remarks,
    ''' packing, salesman, billing party, rate level, net amount).
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        LoadBillMaster = False
        Try
            For Each dr As DataRow In Services.LoadBillMaster(BillTransID, MENU_TYPE, CONN).Tables(0).Rows
                txt_VucherNo.Text = "" & ColValue(dr, "VoucherNo")
                txt_MainAc.Text = "" & ColValue(dr, "MnuAcName")
                txt_MainAc.Tag = Val("" & ColValue(dr, "mnuAcTransID"))
                txt_Account.Text = "" & ColValue(dr, "AcName")
                txt_Account.Tag = Val("" & ColValue(dr, "AcTrnasID"))
                txt_bill.Text = "" & ColValue(dr, "Bill")
                txt_bill.Tag = Val("" & ColValue(dr, "TrnasID"))
                If Not IsDBNull(ColValue(dr, "BillDate")) Then txtmsk_Date.Text = CDate(ColValue(dr, "BillDate")).ToString("dd/MM/yyyy")
                txt_order.Text = "" & ColValue(dr, "OrderNo")
                txt_broker.Text = "" & ColValue(dr, "brokername")
                txt_broker.Tag = Val("" & ColValue(dr, "brokerid"))
                cmb_transport.Text = "" & ColValue(dr, "TrnsName")
                cmb_transport.Tag = Val("" & ColValue(dr, "Trnspid"))
                cmb_haste.Text = "" & ColValue(dr, "HasteDesc")
                cmb_haste.Tag = Val("" & ColValue(dr, "Hasteid"))
                txt_desti.Text = "" & ColValue(dr, "Destination")
                TXT_DELV_TO.Text = "" & ColValue(dr, "DeliveryAC")
                TXT_DELV_TO.Tag = Val("" & ColValue(dr, "DeliveryID"))
                txt_remarks.Text = "" & ColValue(dr, "Remarks")
                TXT_WITHPARCEL.Text = "" & ColValue(dr, "bremark")
                TXT_BILLPARTY.Text = "" & ColValue(dr, "rgbillids")
                CMB_SALESMAN.Text = "" & ColValue(dr, "salesman")
                cmb_ratelvl.Text = "" & ColValue(dr, "lotno")
                Select Case ("" & ColValue(dr, "withbox")).Trim.ToUpper
                    Case "WITH BOX" : rb_type.SelectedIndex = 1
                    Case "WITHOUT BOX" : rb_type.SelectedIndex = 2
                    Case "CHAIN BAG" : rb_type.SelectedIndex = 3
                    Case Else : rb_type.SelectedIndex = 0
                End Select
                txt_netamt.Text = Format(Val("" & ColValue(dr, "NetAmount")), COMPANY_DESIMALS_FORMAT)
                Me.Tag = Services.AddEditModeResevation(txt_bill.Tag, My.Computer.Name, _DSERIAL, USER_ID, MENU_TYPE, COMPANY_ID, CONN)
                Me.Text = "Edit Sales Order " & txt_bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                For Each c As Control In New Control() {txt_MainAc, txt_Account, txt_bill, txt_VucherNo, txtmsk_Date}
                    ErrProvdr.SetError(c, "")
                Next
                chkbx_moving.Enabled = True
                LoadBillMaster = True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        End Try
    End Function

    ''' <summary>A column of a loaded row, DBNull when the row has no such column.</summary>
    Private Shared Function ColValue(ByVal dr As DataRow, ByVal col As String) As Object
        If dr.Table.Columns.Contains(col) Then Return dr(col)
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' The order's lines (ctrans) into the entry grid, column by column where the grid has a
    ''' column of that name; totals and the net amount are worked out again.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        LoadBillTransactions = False
        Try
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter("select * from ctrans where (billtransid=@b) order by srno, trnasid;", CONN)
                da.SelectCommand.Parameters.AddWithValue("@b", BillTransID)
                da.Fill(dt)
            End Using
            With flx_Entry
                .Redraw = False
                .Rows.Count = dt.Rows.Count + 1
                Dim r As Integer = 0
                For Each dr As DataRow In dt.Rows
                    r += 1
                    For Each dc As DataColumn In dt.Columns
                        Dim c As Integer = FindColumn(dc.ColumnName)
                        If c < 0 Then Continue For
                        If dc.ColumnName.ToUpper = "SRNO" Then
                            .Item(r, c) = Val("" & dr(dc)).ToString("000")
                        Else
                            .Item(r, c) = If(IsDBNull(dr(dc)), Nothing, dr(dc))
                        End If
                    Next
                    EvaluatateFormulaAndTotals(r)
                Next
                If .Rows.Count = 1 Then .Rows.Count = 2
                .Redraw = True
            End With
            SetGrdSrNos()
            CalculateNETAmount()
            LoadBillTransactions = True
        Catch ex As Exception
            flx_Entry.Redraw = True
            Exceptions(ex.Message, "LoadBillTransactions")
        End Try
    End Function
#End Region

#Region "Print"
    ''' <summary>
    ''' Prints a saved order (pbillid above 0) through the print dialog of the sales order layouts;
    ''' nothing when the dialog is cancelled.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        If pbillid <= 0 Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Using frmP As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.SALEORDER)
                frmP.ShowMeNow(Me.MdiParent, MENU_TYPE, COMPANY_ID, AC_YEAR)
                If frmP.Cancelled = False Then
                    Dim obj As New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                    obj.CompanyID = COMPANY_ID
                    obj.PrintPreview = frmP.PrintPreview
                    obj.TransactionID = pbillid
                    obj.NetAmount = Val(txt_netamt.Text)
                    obj.ReportLayout = frmP.ReportLayOut
                    obj.Copies = frmP.Copies
                    obj.InvoiceCaption = "SALES ORDER"
                    obj.PrinterName = frmP.PrinterName
                    Dim printed As Boolean = obj.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.SALEORDER, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, CONN, Nothing, "", 0, pbillid, 0, False, "ctrans", False)
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Print.Click
        PrintCall(CInt(Val(txt_bill.Tag)), False)
    End Sub
#End Region

#Region "Entry lines"
    ''' <summary>The design numbers of the line's item (designmaster) offered in its ITEM_DSGNNO cell.</summary>
    Private Sub SetDesignNumbers(ByVal pItemID As Integer, ByVal pRow As Integer)
        Try
            Dim list As New System.Text.StringBuilder
            Using da As New MySqlDataAdapter("select design from designmaster where (qualityid=@q) order by design;", CONN)
                da.SelectCommand.Parameters.AddWithValue("@q", pItemID)
                Dim dt As New DataTable
                da.Fill(dt)
                For Each dr As DataRow In dt.Rows
                    list.Append("|").Append(("" & dr("design")).Trim)
                Next
            End Using
            flx_Entry.GetCellRange(pRow, FindColumn("ITEM_DSGNNO")).StyleNew.ComboList = list.ToString
        Catch ex As Exception
            Exceptions(ex.Message, "SetDesignNumbers")
        End Try
    End Sub

    Private Sub flx_Entry_AfterResizeColumn(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' The totals grid keeps the entry grid's column widths, so each total stays under its column.
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            Exceptions(ex.Message, "flx_Entry_AfterResizeColumn")
        End Try
    End Sub
#End Region

#Region "Head"
    Private Sub txt_MainAc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_MainAc.Validating
        If txt_MainAc.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Menu account can't be blank.")
        ElseIf Val(txt_MainAc.Tag) = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Invalid Menu account Key.")
        Else
            ErrProvdr.SetError(txt_MainAc, "")
        End If
    End Sub

    Private Sub txt_Account_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating
        If txt_Account.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Account, "Party account can't be blank.")
        ElseIf Val(txt_Account.Tag) = 0 Then
            ErrProvdr.SetError(txt_Account, "Invalid Party account Key.")
        Else
            ErrProvdr.SetError(txt_Account, "")
        End If
    End Sub

    ''' <summary>A broker typed over or cleared is no longer the one chosen from the list.</summary>
    Private Sub txt_broker_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_broker.TextChanged
        If LOADING Then Exit Sub
        If txt_broker.Text.Trim.Length = 0 Then txt_broker.Tag = 0
    End Sub

    ''' <summary>The chosen haste or transporter keeps its master id in the box's Tag.</summary>
    Private Sub cmb_haste_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_haste.SelectedIndexChanged, cmb_transport.SelectedIndexChanged
        Dim cmb As ComboBox = CType(sender, ComboBox)
        If TypeOf cmb.SelectedItem Is ItemData2 Then cmb.Tag = CType(cmb.SelectedItem, ItemData2).b
    End Sub

    ''' <summary>Enter moves on; Delete empties the box.</summary>
    Private Sub cmb_haste_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_haste.KeyDown, cmb_transport.KeyDown
        Dim cmb As ComboBox = CType(sender, ComboBox)
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = Keys.Delete AndAlso cmb.SelectionLength = cmb.Text.Length Then
            cmb.SelectedIndex = -1 : cmb.Text = "" : cmb.Tag = 0
        End If
    End Sub

    ''' <summary>Another rate level prices the order's lines again.</summary>
    Private Sub cmb_ratelvl_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_ratelvl.SelectedIndexChanged
        If LOADING Then Exit Sub
        Dim priced As Boolean = False
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            If Val(flx_Entry.GetDataDisplay(r, "ITEMCODE")) > 0 Then EvaluatateFormulaAndTotals(r) : priced = True
        Next
        If priced Then CalculateNETAmount()
    End Sub

    Private Sub chkbx_moving_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkbx_moving.CheckedChanged
        ' Moving within the account or through all orders changes which neighbours exist.
        ManagePreNextButns()
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Next.Click
        ' The caption marks the mode: with no later order Next reads New and starts a blank one.
        If btn_Next.Text = "&New [Ctrl+PgUp]" Then
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            Exit Sub
        End If
        Dim BillID As Integer = GetNextVoucherID(True)
        If BillID > 0 Then
            txt_bill.Tag = BillID
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
        End If
        PrepareToLoadBill()
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Previous.Click
        Dim BillID As Integer = GetNextVoucherID(False)
        If BillID > 0 Then
            txt_bill.Tag = BillID
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
        End If
    End Sub
#End Region

End Class
