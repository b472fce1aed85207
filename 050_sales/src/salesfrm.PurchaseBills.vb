' Lists pending vouchers in the sales form's bill-picking grid and shows the centred order-list
' panel so the user can pick bills. For companies whose nature starts with "AGE" (outside BPBILL),
' challans with no quantity left to bill are left out. Each listed row gets a colour from a
' counter that starts at 256 and rises by 72 per row. Rows whose bill id is already in the entry
' grid's PUR_BILL_ID column are ticked and have their items loaded in that colour. A second
' routine fills the taka entry grid from transaction items, copying only the columns the grid also
' has.
Imports MySql.Data.MySqlClient

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    Private Sub GetPurchaseBills(ByVal Challan As String, Optional ByVal pDate As String = "", Optional ByVal PartyID As Integer = 0, Optional ByVal subbrokerid As Integer = 0)
        Dim Row As Integer = 0
        Dim dtPur As New DataTable
        ' Each call restarts the colour counter, so colours repeat from the same start on every
        ' fill: the first listed row gets 256, the second 328, the third 400.
        COLOR_START_CODE = 256
        Try
            _GODWN = ""
            ' Only agent-nature companies outside BPBILL take the reference account from the
            ' account box's Tag; otherwise REFERENCE_AC_ID keeps the value it already had. Val
            ' turns an empty or non-numeric Tag into 0.
            If EPT_NATURE <> "BPBILL" Then
                If Mid$(_CoNature, 1, 3).ToUpper = "AGE" Then
                    REFERENCE_AC_ID = Val(txt_Account.Tag)
                End If
            End If
            dtPur = Services.GetPendingVouchers(REFERENCE_AC_ID, _CompanyID, _CoNature, txt_Bill.Tag, conn,
                                                DATA_GETTING_TABLE, pDate, PartyID, subbrokerid)
            If dtPur.Rows.Count > 0 Then
                With flx_purbills
                    ' Cutting the grid to one row keeps only the header row and drops any earlier
                    ' listing. Redraw stays off until the loop ends so the grid is not repainted
                    ' for every cell.
                    .Rows.Count = 1
                    .Redraw = False
                    For Each rw As DataRow In dtPur.Rows
                        ' This repeats the agent and BPBILL test from above for each row; only
                        ' this branch checks whether the challan still has quantity to bill.
                        If Mid$(_CoNature, 1, 3).ToUpper = "AGE" And EPT_NATURE <> "BPBILL" Then
                            ' If the clearing check fails with an error, it returns False, so the
                            ' row is still listed.
                            If IsChallanCleared(rw("billid")) = False Then
                                Row = .Rows.Add().Index
                                ' The serial number is the grid row index padded to three digits;
                                ' with the header at row 0, the first bill shows "001".
                                .Item(Row, grdpbill.SrNo) = Row.ToString("000")
                                .Item(Row, grdpbill.voucher) = rw("VoucherNo")
                                ' In this branch the party challan column gets the voucher number
                                ' and the design type is left blank. The other branch reads both
                                ' from their own result columns.
                                .Item(Row, grdpbill.party_ch) = rw("VoucherNo")
                                .Item(Row, grdpbill.billno) = rw("Bill")
                                ' Only the first ten characters of the date's text are kept, so
                                ' the shown date depends on how the value turns into text.
                                .Item(Row, grdpbill.billdt) = Mid$(rw("BillDate").ToString, 1, 10)
                                .Item(Row, grdpbill.desg_type) = ""
                                .Item(Row, grdpbill.party) = rw("Party")
                                .Item(Row, grdpbill.Gross) = Format(Val(rw("GAmt")), COMPANY_DESIMALS_FORMAT)
                                .Item(Row, grdpbill.menu) = rw("Menu")
                                .Item(Row, grdpbill.accode) = rw("accode")
                                .Item(Row, grdpbill.trsporter) = rw("TrnsName")
                                .Item(Row, grdpbill.desti) = rw("Destination")
                                .Item(Row, grdpbill.billid) = rw("billid")
                                .Item(Row, grdpbill.broker) = rw("BROKER")
                                .Item(Row, grdpbill.brokerid) = rw("BRID")
                                .Item(Row, grdpbill.haste) = rw("HASTE")

                                .Item(Row, grdpbill.remarks) = rw("Remarks")
                                .Item(Row, grdpbill.packrate) = Val(rw("packrate"))
                                .Item(Row, grdpbill.dhara) = Val(rw("Dhara"))
                                .Item(Row, grdpbill.godown) = rw("godown").ToString.ToUpper
                                .Item(Row, grdpbill.caseno) = rw("CaseNo").ToString.ToUpper
                                .Item(Row, grdpbill.noofcases) = rw("NoOfCases").ToString.ToUpper
                                .Item(Row, grdpbill.order) = rw("OrderNo").ToString.ToUpper

                                .Item(Row, grdpbill.lrno) = rw("LRNO").ToString.ToUpper
                                .Item(Row, grdpbill.delvacname) = rw("DELV_AC").ToString.ToUpper
                                .Item(Row, grdpbill.delvacid) = Val(rw("DELV_AC_ID"))


                                ' The colour is stored in the row so that LoadBillItems can mark
                                ' this bill's item lines with the same colour.
                                .Item(Row, grdpbill.color) = GenerateARGB(ColorType.HTML, COLOR_START_CODE.ToString)
                                ' A bill already present in the entry grid is ticked at once and
                                ' its items are reloaded, so earlier selections survive reopening
                                ' the list.
                                If Check_Bill_Sele_onLoad(rw("billid")) = True Then
                                    .SetCellCheck(Row, grdpbill.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    LoadBillItems(rw("billid"), 0, .Item(Row, grdpbill.color), REFERENCE_AC_ID)
                                Else
                                    .SetCellCheck(Row, grdpbill.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                End If
                                ' The counter only moves when a row is actually added, so skipped
                                ' cleared challans use up no colour.
                                COLOR_START_CODE += 72
                            End If
                        Else
                            ' Other company natures and BPBILL list every pending voucher without
                            ' the clearing check.
                            Row = .Rows.Add().Index
                            .Item(Row, grdpbill.SrNo) = Row.ToString("000")
                            .Item(Row, grdpbill.voucher) = rw("VoucherNo")
                            .Item(Row, grdpbill.billno) = rw("Bill")
                            .Item(Row, grdpbill.billdt) = Mid$(rw("BillDate").ToString, 1, 10)
                            .Item(Row, grdpbill.desg_type) = rw("desg_type")
                            .Item(Row, grdpbill.party_ch) = rw("party_ch")
                            .Item(Row, grdpbill.party) = rw("Party")
                            .Item(Row, grdpbill.Gross) = Format(Val(rw("GAmt")), COMPANY_DESIMALS_FORMAT)
                            .Item(Row, grdpbill.menu) = rw("Menu")
                            .Item(Row, grdpbill.accode) = rw("accode")
                            .Item(Row, grdpbill.trsporter) = rw("TrnsName")
                            .Item(Row, grdpbill.desti) = rw("Destination")
                            .Item(Row, grdpbill.billid) = rw("billid")
                            .Item(Row, grdpbill.broker) = rw("BROKER")
                            .Item(Row, grdpbill.brokerid) = rw("BRID")
                            .Item(Row, grdpbill.haste) = rw("HASTE")
                            .Item(Row, grdpbill.remarks) = rw("Remarks")
                            .Item(Row, grdpbill.packrate) = Val(rw("packrate"))
                            .Item(Row, grdpbill.dhara) = Val(rw("Dhara"))
                            .Item(Row, grdpbill.godown) = rw("godown").ToString.ToUpper
                            .Item(Row, grdpbill.caseno) = rw("CaseNo").ToString.ToUpper
                            .Item(Row, grdpbill.noofcases) = rw("NoOfCases").ToString.ToUpper
                            .Item(Row, grdpbill.order) = rw("OrderNo").ToString.ToUpper
                            .Item(Row, grdpbill.lrno) = rw("LRNO").ToString.ToUpper
                            .Item(Row, grdpbill.delvacname) = rw("DELV_AC").ToString.ToUpper
                            .Item(Row, grdpbill.delvacid) = Val(rw("DELV_AC_ID"))


                            .Item(Row, grdpbill.color) = GenerateARGB(ColorType.HTML, COLOR_START_CODE.ToString)
                            If Check_Bill_Sele_onLoad(rw("billid")) = True Then
                                .SetCellCheck(Row, grdpbill.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                LoadBillItems(rw("billid"), 0, .Item(Row, grdpbill.color), REFERENCE_AC_ID)
                            Else
                                .SetCellCheck(Row, grdpbill.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            End If
                            COLOR_START_CODE += 72
                        End If
                    Next
                    .Redraw = True
                End With
                ' The panel is centred on the form. The division gives a fraction that is turned
                ' into a whole pixel position when assigned.
                pnl_odr_lst.Top = (Me.Height - pnl_odr_lst.Height) / 2
                pnl_odr_lst.Left = (Me.Width - pnl_odr_lst.Width) / 2
                pnl_odr_lst.Visible = True
                txt_search.Select()
                ' The Challan argument is only used to pre-fill the search box, after focus has
                ' been moved there.
                txt_search.Text = Challan
            Else
                ' With no pending vouchers, the taka entry is hidden and no panel is shown.
                ShowTakaEntry(False, "", 0, 0, "")
                MessageBox.Show("There is no pending Challan/Voucher.",
                                My.Application.Info.Title, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetPurchaseBills")
        Finally
            dtPur.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the query finds no challan line with quantity left. A bill id outside menu
    ''' types 2200 to 2299, or a bill with no challan lines, also counts as cleared, because a
    ''' missing ctrans quantity makes balqty null and the HAVING filter drops it. Val turns a
    ''' non-numeric id into 0.
    ''' </summary>
    Private Function IsChallanCleared(ByVal billid As Object) As Boolean
        Dim Query As String = ""
        IsChallanCleared = False
        Dim dtsale As New DataTable
        Try

            ' A row comes back for each challan line whose quantity minus its summed billed
            ' quantity is above zero. With 50 on a line and 30 billed, balqty is 20, so a row is
            ' returned and the challan counts as not cleared.
            Query = "select billmaster.`trnasid` as id," & _
                          "billmaster.`VoucherNo` AS VHNO," & _
                          "billmaster.`Bill` AS BNO," & _
                          "IFNULL(accountmaster.`AcName`,SPACE(1)) AS PARTY, " & _
                          "(`ctrans`.`qty`-sum(ifnull(`btrans`.`qty`,0))) as balqty, " & _
                          "billmaster.`takacleared` AS clear " & _
                          "from billmaster left join ctrans on (billmaster.trnasid = ctrans.billtransid) " & _
                          "left join btrans on (ctrans.trnasid = btrans.uid) " & _
                          "left join `accountmaster` on (BILLMASTER.`AcTrnasID`=accountmaster.`TrnasID`) " & _
                          "where (billmaster.trnasid=" & Val(billid) & ") and (billmaster.`menutype` between 2200 and 2299)  " & _
                          "group by billmaster.`trnasid`, ctrans.`trnasid` having (balqty>0);"
            ' Only the first table of the query result is read.
            dtsale = Services.ExecuteQuery(Query, conn).Tables(0)
            If dtsale.Rows.Count > 0 Then
                ' A single line with quantity left is enough to treat the whole challan as not
                ' cleared.
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "IsChallanCleared")
        Finally
            dtsale.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Fills the taka entry grid with the transaction items of one item code for the current
    ''' reference account, and shows the same centred panel as the bill list.
    ''' </summary>
    Private Sub GetInwardItemData(ByVal ItemCode As Integer)
        Dim Row As Integer = 0
        Dim dtItem As New DataTable
        COLOR_START_CODE = 256
        Try
            dtItem = Services.GetTrasactionItems(REFERENCE_AC_ID, ItemCode, conn)
            If dtItem.Rows.Count > 0 Then
                With flx_taka_Entry
                    ' Clearing back to the header row drops items from any earlier call before new
                    ' rows are added.
                    .Rows.Count = 1
                    .Redraw = False
                    For Each rw As DataRow In dtItem.Rows
                        Row = .Rows.Add().Index
                        ' Values are matched by column name, so a result column with no grid
                        ' column of the same name is ignored. A grid column with no matching
                        ' result column stays empty.
                        For Each Cls As DataColumn In dtItem.Columns
                            If .Cols.Contains(Cls.ColumnName) Then
                                .Item(Row, Cls.ColumnName) = rw.Item(Cls)
                            End If
                        Next
                    Next
                    .Redraw = True
                End With
                ' The grid is stretched to end two pixels above the OK button, so the button stays
                ' visible whatever the panel size.
                flx_taka_Entry.Height = btn_o_ok.Top - flx_taka_Entry.Top - 2
                pnl_odr_lst.Top = (Me.Height - pnl_odr_lst.Height) / 2
                pnl_odr_lst.Left = (Me.Width - pnl_odr_lst.Width) / 2
                pnl_odr_lst.Visible = True
                flx_taka_Entry.Select()
            Else
                ' No items leads to the same hidden taka entry and the same message as an empty
                ' bill list.
                ShowTakaEntry(False, "", 0, 0, "")
                MessageBox.Show("There is no pending Challan/Voucher.",
                                My.Application.Info.Title, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetInwardItemData")
        Finally
            dtItem.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Tells whether a bill id already appears in the entry grid's PUR_BILL_ID column.
    ''' GetPurchaseBills uses this to decide which rows to pre-tick.
    ''' </summary>
    Private Function Check_Bill_Sele_onLoad(ByVal pbillid As Object) As Boolean
        Check_Bill_Sele_onLoad = False
        Try
            Dim RW As Integer
            ' The search starts at row 1, skipping the header. It compares the id as text, ignores
            ' case, needs the whole cell to match and does not wrap, so "12" does not match "123".
            ' FindRow returns -1 when nothing matches.
            RW = flx_Entry.FindRow(pbillid.ToString, 1, flx_Entry.Cols("PUR_BILL_ID").Index, False, True, False)
            If RW >= 0 Then
                Check_Bill_Sele_onLoad = True
            End If
        Catch ex As Exception
            ' On any error, such as the PUR_BILL_ID column being absent, the bill is reported as
            ' not selected.
            Exceptions(ex.Message, "Check_Bill_Sele_onLoad")
        End Try
    End Function
End Class
