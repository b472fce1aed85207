' Handles picking pending sale orders for a challan. SetTakaGrd sets up two grids: flx_purbills,
' which lists the order vouchers, and flx_taka_Entry, which copies the columns of flx_Entry and
' adds a SEL checkbox column. It also sizes the order panel to fit their visible columns.
' GetSaleOrders fills flx_purbills from Services.GetPendingVouchers, LoadOrderItems appends one
' bill's items to flx_taka_Entry, and DeSelectItems removes them again by PUR_BILL_ID and
' renumbers the rows. SetTakaGrd must run before the loaders, because it sets the grdpbill column
' indexes and creates the SEL column that they write to.
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Options
Imports GARRETRA.Common
Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    Sub GetSaleOrders()
        Dim row_num As Int32 = 0
        Try
            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Loading Orders...")
            ' Reset clears the rows and schema of the previous list before the variable receives
            ' the table returned by the service.
            DT_ORDER_VOUCHERS.Reset()
            ' When the option is "1", the selected party's id from txt_Account.Tag is passed.
            ' Otherwise 0 is passed in its place.
            If APP_OPTIONS.CO_REF_VH_SEL_PARTY = "1" Then
                DT_ORDER_VOUCHERS = Services.GetPendingVouchers(REFERENCE_ACCOUNT, _CompanyID, "", Val(txt_Bill.Tag), conn, DATA_GETTING_TABLE, "", Val(txt_Account.Tag), 0)
            Else
                DT_ORDER_VOUCHERS = Services.GetPendingVouchers(REFERENCE_ACCOUNT, _CompanyID, "", Val(txt_Bill.Tag), conn, DATA_GETTING_TABLE, "", 0, 0)
            End If
            With flx_purbills
                .Redraw = False
                ' Keeping only the fixed header row drops the orders from any earlier load, so
                ' each call rebuilds the list from scratch.
                .Rows.Count = 1
                For Each MyDataRow As DataRow In DT_ORDER_VOUCHERS.Rows
                    ' Row 0 is the header, so new rows start at index 1. The seventh order gets
                    ' the serial "007".
                    row_num = .Rows.Add().Index
                    .Item(row_num, grdpbill.SrNo) = Format(row_num, "000")
                    .Item(row_num, grdpbill.voucher) = MyDataRow.Item("VoucherNo")
                    .Item(row_num, grdpbill.billno) = MyDataRow.Item("Bill")
                    ' Keeps the first ten characters of the date's string form, so the shown text
                    ' depends on how the value converts to a string.
                    .Item(row_num, grdpbill.billdt) = Mid(MyDataRow.Item("BillDate").ToString, 1, 10)
                    .Item(row_num, grdpbill.party) = MyDataRow.Item("Party")
                    ' Val makes the gross amount numeric before it is formatted with the company's
                    ' decimal pattern.
                    .Item(row_num, grdpbill.Gross) = Format(Val(MyDataRow.Item("GAmt")), COMPANY_DESIMALS_FORMAT)
                    .Item(row_num, grdpbill.menu) = MyDataRow.Item("Menu")
                    .Item(row_num, grdpbill.accode) = MyDataRow.Item("accode")
                    .Item(row_num, grdpbill.trsporter) = MyDataRow.Item("TrnsName")
                    .Item(row_num, grdpbill.desti) = MyDataRow.Item("Destination")
                    .Item(row_num, grdpbill.billid) = MyDataRow.Item("billid")
                    .Item(row_num, grdpbill.broker) = MyDataRow.Item("BROKER")
                    .Item(row_num, grdpbill.brokerid) = MyDataRow.Item("BRID")
                    .Item(row_num, grdpbill.haste) = MyDataRow.Item("HASTE")
                    .Item(row_num, grdpbill.remarks) = MyDataRow.Item("Remarks")
                    ' Pack rate and dhara are stored as numbers through Val, not as the raw field
                    ' values.
                    .Item(row_num, grdpbill.packrate) = Val(MyDataRow.Item("packrate"))
                    .Item(row_num, grdpbill.dhara) = Val(MyDataRow.Item("Dhara"))
                Next
                .Redraw = True
            End With
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetSaleOrders")
        Finally
            ' Redraw is switched back on here as well, so an exception partway through the loop
            ' does not leave the grid frozen.
            flx_purbills.Redraw = True
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub GetCompanies()
        Try
            With CompanyComboBox
                .BeginUpdate()
                .Items.Clear()
                ' Each company the user may access is added with its name as text and TrnasID as
                ' its value.
                For Each dr As DataRow In _ComnFunc.GetCompaniesBasedOnUser(_UserID, conn).Rows
                    .Items.Add(New ItemData2(CStr(dr.Item("CoName")), CInt(dr.Item("TrnasID"))))
                Next
                .EndUpdate()
                ' Selects the entry whose text exactly matches the current company's name. If no
                ' entry matches, FindStringExact returns -1 and nothing is selected.
                .SelectedIndex = .FindStringExact(Services.GetCompanyName(_CompanyID, conn, ""))
            End With
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetCompanies")
        Finally
        End Try
    End Sub

    Sub SetTakaGrd()
        Dim itemscount As Integer
        Dim _Width As Integer = 0
        Try
            With grdpbill
                ' These indexes are what GetSaleOrders and the header code below use to address
                ' flx_purbills columns.
                .SrNo = 0   '*-=> srno
                .Selected = 1    '*-=> sel
                .billdt = 2 '*-=> date
                .voucher = 3 '*-=> voucher
                .billno = 4    '*-=> ENTRY billno
                .party = 5    '*-=> party
                .Gross = 6    '*-=>gross amount
                .menu = 7    '*-=> menu
                .billid = 8    '*-=>billid
                .color = 9
                .trsporter = 10
                .desti = 11
                .accode = 12
                .broker = 13
                .brokerid = 14
                .haste = 15
                .remarks = 16
                .dhara = 17
                .packrate = 18
            End With
            With flx_purbills
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row

                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Nineteen columns cover indexes 0 through 18 as assigned above.
                .Cols.Count = 19
                .Cols.Fixed = 1

                .Item(0, grdpbill.SrNo) = "Sr.No"
                .Item(0, grdpbill.Selected) = "Select"
                .Item(0, grdpbill.billdt) = "Date"
                .Item(0, grdpbill.voucher) = "Voucher"
                .Item(0, grdpbill.billno) = "Bill"
                .Item(0, grdpbill.party) = "Party"
                .Item(0, grdpbill.Gross) = "Gross Amt."
                .Item(0, grdpbill.menu) = "Menu"
                .Item(0, grdpbill.billid) = "billid"             'hidden
                .Item(0, grdpbill.color) = "color"               'hidden

                .Cols(grdpbill.SrNo).Width = 45
                .Cols(grdpbill.Selected).Width = 45
                .Cols(grdpbill.voucher).Width = 80
                .Cols(grdpbill.billno).Width = 80
                .Cols(grdpbill.billdt).Width = 70
                ' Party starts at width 0 and is later widened to fill whatever width the other
                ' visible columns leave.
                .Cols(grdpbill.party).Width = 0
                .Cols(grdpbill.Gross).Width = 100
                .Cols(grdpbill.menu).Width = 110
                .Cols(grdpbill.billid).Visible = False
                .Cols(grdpbill.color).Visible = False
                .Cols(grdpbill.accode).Visible = False
                .Cols(grdpbill.trsporter).Visible = False
                .Cols(grdpbill.desti).Visible = False
                .Cols(grdpbill.broker).Visible = False
                .Cols(grdpbill.brokerid).Visible = False
                .Cols(grdpbill.haste).Visible = False
                .Cols(grdpbill.remarks).Visible = False
                .Cols(grdpbill.dhara).Visible = False
                .Cols(grdpbill.packrate).Visible = False
                .Cols(grdpbill.Selected).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            End With

            With flx_taka_Entry
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' flx_taka_Entry is rebuilt from scratch on each call, copying the current column
                ' layout of flx_Entry.
                .Cols.Count = 0
                For cols As Integer = 0 To flx_Entry.Cols.Count - 1
                    Select Case flx_Entry.Cols(cols).Name.ToUpper
                        ' After copying SRNO, a Boolean SEL column is inserted right after it. Its
                        ' cells show as checkboxes that LoadOrderItems ticks.
                        Case "SRNO"
                            itemscount = .Cols.Add().Index
                            .Cols(itemscount).Name = flx_Entry.Cols(cols).Name
                            .Cols(itemscount).Format = flx_Entry.Cols(cols).Format
                            .Cols(itemscount).Width = 45
                            .Item(0, itemscount) = flx_Entry.Item(0, cols)
                            itemscount = .Cols.Add().Index
                            .Cols(itemscount).Name = "SEL"
                            .Cols(itemscount).DataType = GetType(Boolean)
                            .Cols(itemscount).Width = 45
                            .Item(0, itemscount) = "Select"
                        Case Else
                            itemscount = .Cols.Add().Index
                            .Cols(itemscount).Name = flx_Entry.Cols(cols).Name
                            .Cols(itemscount).DataType = flx_Entry.Cols(cols).DataType
                            .Cols(itemscount).Format = flx_Entry.Cols(cols).Format
                            .Cols(itemscount).Visible = flx_Entry.Cols(cols).Visible
                            .Cols(itemscount).Width = flx_Entry.Cols(cols).Width
                            .Cols(itemscount).StyleDisplay.BackColor = flx_Entry.Cols(cols).StyleDisplay.BackColor
                            .Cols(itemscount).UserData = flx_Entry.Cols(cols).UserData

                            .Item(0, itemscount) = flx_Entry.Item(0, cols)

                            ' UserData may hold a pipe-delimited string. When its fifth field
                            ' (index 4) evaluates to 0, the column is hidden here even if it is
                            ' visible in flx_Entry.
                            If Not IsNothing(.Cols(itemscount).UserData) Then
                                If .Cols(itemscount).UserData.ToString.Contains("|") Then
                                    Dim arr() As String = .Cols(itemscount).UserData.ToString.Split("|"c)
                                    If Val(arr(4)) = 0 Then .Cols(itemscount).Visible = False
                                End If
                            End If
                    End Select
                Next
                ' Fixes the first column, which holds the serial number when flx_Entry's first
                ' column is SRNO.
                .Cols.Fixed = 1
            End With


            ' The grid width is the sum of its visible columns plus 20. Visible widths of 45, 45
            ' and 100 give a grid 210 wide, and the panel and order grid take the same width.
            For cols As Integer = 0 To flx_taka_Entry.Cols.Count - 1
                If flx_taka_Entry.Cols(cols).Visible Then _Width += flx_taka_Entry.Cols(cols).Width
            Next

            flx_taka_Entry.Width = _Width + 20
            OrderListPanel.Width = flx_taka_Entry.Width
            flx_purbills.Width = flx_taka_Entry.Width

            ' Right-aligns Close 3 pixels from the panel edge and places OK 2 pixels to its left.
            btn_o_close.Left = OrderListPanel.Width - btn_o_close.Width - 3
            btn_o_ok.Left = btn_o_close.Left - btn_o_ok.Width - 2

            _Width = 0
            For cols As Integer = 0 To flx_purbills.Cols.Count - 1
                If flx_purbills.Cols(cols).Visible Then _Width += flx_purbills.Cols(cols).Width
            Next
            ' Party absorbs the leftover width. Its own width is 0 at this point, so it adds
            ' nothing to the sum. With visible widths totalling 530 and a grid 700 wide, party
            ' becomes 700 - 530 - 20 = 150.
            flx_purbills.Cols(grdpbill.party).Width = flx_purbills.Width - _Width - 20
        Catch ex As Exception
            Exceptions(ex.Message, "SetTakaGrd")
        End Try
    End Sub

    Private Sub LoadOrderItems(ByVal pbillid As Integer)
        Dim success As Boolean = False
        Dim dt As New DataTable
        Dim row_num As Integer = 0
        Try
            ' Lets pending UI messages run before the blocking item query.
            Application.DoEvents()
            dt = Services.GetTrasactionItems_Ctarns(pbillid, EPT_NATURE, CInt(txt_Bill.Tag), conn, DATA_GETTING_TABLE, DATA_SAVING_TABLE)
            If dt.Rows.Count > 0 Then
                With flx_taka_Entry
                    .Redraw = False
                    For Each ro As DataRow In dt.Rows
                        row_num = .Rows.Add().Index
                        ' Every loaded item starts ticked in the SEL column.
                        .SetCellCheck(row_num, .Cols("SEL").Index, C1.Win.C1FlexGrid.CheckEnum.Checked)

                        For Each dc As DataColumn In dt.Columns
                            ' Only fields whose names match a grid column (ignoring case) are
                            ' copied, and they are stored as uppercase text.
                            If FindTakaCol(dc.ColumnName) Then .Item(row_num, dc.ColumnName) = ro(dc).ToString.ToUpper
                        Next

                        If SearchColumns("voucher") Then .Item(row_num, "voucher") = ro.Item("PUR_VOUCHER")
                    Next

                    ' Items from several bills can be appended one after another, so sorting by
                    ' PUR_BILL_ID keeps each bill's items together.
                    .Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, .Cols("PUR_BILL_ID").Index)
                    .Redraw = True
                End With

                ' When the party option is "0", the account box takes its party name and id from
                ' the first item row.
                If APP_OPTIONS.CO_REF_VH_SEL_PARTY = "0" Then
                    txt_Account.Text = CStr(dt.Rows(0).Item("PARTY"))
                    txt_Account.Tag = dt.Rows(0).Item("PARTY_ID")
                End If
                success = True

            Else
                MessageBox.Show("There are no Transaction Items found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillItems")
        Finally
            ' The items table is disposed whether or not loading succeeded.
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when flx_taka_Entry has a column with this name, compared case-insensitively,
    ''' and stops at the first match.
    ''' </summary>
    Private Function FindTakaCol(ByVal pColName As String) As Boolean
        Dim _bool As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_taka_Entry
                For cols As Integer = 0 To .Cols.Count - 1
                    If .Cols(cols).Name.ToUpper = pColName.ToUpper Then
                        _bool = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Me.Exceptions(ex.Message, "FindTakaCol")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return _bool
    End Function

    Private Sub DeSelectItems(ByVal pbillid As Integer)
        Try
            With flx_taka_Entry
                .Redraw = False
                ' Starts at row 1 to skip the header. It marks every row whose displayed
                ' PUR_BILL_ID equals the given bill id.
                For row As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(row, "PUR_BILL_ID")) = pbillid Then
                        .Rows(row).Selected = True
                    End If
                Next
                ' Removal goes through Rows.Selected, so every selected row is removed, including
                ' any that were selected before this call.
                For Each selRow As C1.Win.C1FlexGrid.Row In .Rows.Selected
                    .Rows.Remove(selRow)
                Next
                ' Serials are rewritten after the removals so the remaining rows read 001, 002 and
                ' so on without gaps.
                SetSerials(flx_taka_Entry)
                .Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "DeSelectItems")
        Finally
        End Try
    End Sub

    Private Sub SetSerials(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        With flx
            For r As Integer = 1 To .Rows.Count - 1
                ' Writes to the column at index grdOrderVh.SrNo2, not a grdpbill index, padding
                ' each row number to three digits.
                .Item(r, grdOrderVh.SrNo2) = Format(r, "000")
            Next
        End With
    End Sub

End Class
