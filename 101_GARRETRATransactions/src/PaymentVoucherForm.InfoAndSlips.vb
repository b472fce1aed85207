' Looks up and displays account and bill details in pop-up panels, totals checked purchase-return
' rows into the bills grid, moves receipt adjustments from a returned-cheque voucher to a
' replacement voucher, and reloads a saved slip into the main grid. ShowAccountInf and ShowBillInf
' decide visibility and position, then delegate the queries to GetAcInfo and SetBillInfo.
' SetBillInfo reads the cheque date from the current flx_main row. The RgGrid handlers use
' GP_RG_DATA.Tag as the flx_bills_entries row they serve. ShiftAdjustmentsfrmRetChque relies on
' GetTotalReceipt to recompute each bill's receipt totals. Errors are reported through Exceptions
' with the method name instead of being thrown to the caller.
Imports MySql.Data.MySqlClient
Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An acid of 0 always hides the panel, whatever mshow is. Otherwise the panel is placed just
    ''' under the focused control, 2 px in from its left edge and 5 px below its bottom.
    ''' </summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, ByVal acid As Integer)
        Try
            If acid = 0 Then
                pnl_acinfo.Visible = False
            Else
                If mshow Then
                    ' Labels are filled before the panel is moved and shown, so it never appears
                    ' with the previous account's details.
                    GetAcInfo(acid, conn)
                    pnl_acinfo.Left = Me.ActiveControl.Left + 2
                    pnl_acinfo.Top = Me.ActiveControl.Top + Me.ActiveControl.Height + 5
                    pnl_acinfo.Visible = True
                Else
                    pnl_acinfo.Visible = False
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        End Try
    End Sub
    ''' <summary>
    ''' Each returned row overwrites the labels, so with several rows the last one wins. With no
    ''' rows the labels keep whatever they showed before. ADDRESS is the only column mapped from
    ''' DBNull to an empty string. If an exception is raised, it is reported, and the labels already
    ''' set stay as they are.
    ''' </summary>
    Private Sub GetAcInfo(ByVal acid As Integer, ByVal conn As MySqlConnection)
        Try
            For Each ROW As DataRow In Services.GetAccountMasterShower(acid, conn).Rows()
                LBL_PARTY_INFO.Text = ROW("ACNAME")
                LBL_ADDRESS.Text = IIf(IsDBNull(ROW("ADDRESS")), "", ROW("ADDRESS"))
                LBL_CODE.Text = ROW("CODE")
                PanLabel.Text = ROW("PAN")
                TinLabel.Text = ROW("TIN")
                LBL_BROKER.Text = ROW("BROKER")
                lbl_trans.Text = ROW("TRANS")
                lbl_phone.Text = ROW("PHONE")
                lbl_remarks.Text = ROW("AcTERMS").ToString.Trim.ToUpper
                ' Val turns the column into a number before formatting to two decimals, so "2.5"
                ' displays as "2.50".
                lbl_INF_dhara.Text = Val(ROW("AcDHARA")).ToString("0.00")
                lbl_intrate.Text = Val(ROW("int_perc")).ToString("0.00")
                LBL_CHEQ_DAYS.Text = Val(ROW("Percentage")).ToString("0.00")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetAcInfo")
        Finally
        End Try
    End Sub
    Private Sub ShowBillInf(ByVal mShow As Boolean, ByVal pbillid As Integer)
        Try
            If mShow Then
                SetBillInfo(pbillid)
                ' BringToFront keeps the group box drawn above the grids it overlaps.
                gb_bill_info.BringToFront()
                gb_bill_info.Visible = True
            Else : gb_bill_info.Visible = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowBillInf")
        End Try
    End Sub

    ''' <summary>
    ''' Uses one query to fetch a single bill with its broker, delivery and party accounts. The
    ''' joins are left joins, so a missing account yields a space instead of dropping the bill row.
    ''' DDAYS is the day gap between the cheque date and the bill date, minus the party's
    ''' Percentage. For example, a cheque 75 days after the bill with Percentage 30 gives DDAYS 45.
    ''' </summary>
    Private Sub SetBillInfo(ByVal pbillid As Integer)
        Dim strQuery As String = ""
        Dim DTABLE As New DataTable
        Try
            ' The cheque date is parsed from the dates cell of flx_main's current row and
            ' rewritten as yyyy/MM/dd for MySQL. An unparsable cell throws before any query runs,
            ' and the exception is reported.
            strQuery = "select IFNULL(broker.`AcName`,SPACE(1)) as BROKERNAME, concat(IFNULL(delvto.`AcName`,SPACE(1)),space(2),IFNULL(delvto.`CityName`,SPACE(1))) as DELVTO, " & _
                        "party.int_perc,party.Percentage,billmaster.netamount,billmaster.Dhara,billmaster.packrate, " & _
                       "billmaster.`Remarks` AS REMARKS,billmaster.BillDate,party.AcTERMS, DATEDIFF('" & Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)).ToString("yyyy/MM/dd") & "',billmaster.BillDate)-party.Percentage as DDAYS " & _
                       "FROM billmaster left join `accountmaster` broker on (broker.`TrnasID`=billmaster.`BrokerCode`)" & _
                       "left join `accountmaster` delvto on (delvto.`TrnasID`=billmaster.`Delivery`)" & _
                       "left join `accountmaster` party on (party.`TrnasID`=billmaster.`AcTrnasID`)" & _
                       "WHERE billmaster.`TrnasID`=" & pbillid & ";"
            Using mDataadp As MySqlDataAdapter = New MySqlDataAdapter(strQuery, conn)
                ' The adapter opens and closes conn itself if it is closed, and Using releases the
                ' adapter once the table is filled.
                mDataadp.Fill(DTABLE)
            End Using
            Dim intMonths As Integer
            For Each Row As DataRow In DTABLE.Rows
                lbl_binf_broker.Text = Row("BROKERNAME")
                lbl_binf_delto.Text = Row("DELVTO")
                lbl_binf_remarks.Text = Row("REMARKS")
                BillDateLabel.Text = Row("BillDate")
                lbl_party_rmk.Text = Row("AcTERMS")
                lblIntRate.Text = Val(Row("int_perc")).ToString("0.00")
                lblDhara.Text = Val(Row("Dhara")).ToString("0.00")
                lblSDays.Text = Val(Row("Percentage")).ToString("0")
                lblIntDays.Text = Val(Row("DDAYS")).ToString("0")
                ' Daily interest treats int_perc as a monthly rate over a 30-day month. For
                ' example, netamount 10000 at 2 gives 10000*2/100/30 = 6.67.
                InterestAmountLabel.Text = (Val(Row("netamount")) * Val(Row("int_perc")) / 100 / 30).ToString("0.00")
                ' Splits the displayed interest days into whole months and leftover days. For
                ' example, 45 gives Int(1.5) = 1 month and 45-30 = 15 days, shown as "1 Months 15
                ' Days".
                intMonths = Int((Val(lblIntDays.Text) / 30))
                lblIntMonths.Text = intMonths.ToString & " Months " & (Val(lblIntDays.Text) - (intMonths * 30)).ToString & " Days"
                LBL_PACKING.Text = Val(Row("packrate")).ToString("0.00")
                ' The total is the daily figure times DDAYS. Continuing the example, 6.6667 × 45 =
                ' 300.00. It uses the unrounded daily value, not the label text.
                LBL_INT_TOTAL.Text = (Val(Row("netamount")) * Val(Row("int_perc")) / 100 / 30 * Val(Row("DDAYS"))).ToString("0.00")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetBillInfo")
        Finally
            ' The table is disposed whether or not the query or the label filling failed.
            DTABLE.Dispose()
        End Try
    End Sub

    Private Sub flx_bills_entries_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_bills_entries.Leave
    End Sub

    ''' <summary>
    ''' Reacts only to edits in the SEL column. It sums AMOUNT over every checked row, skipping
    ''' header row 0, and writes the sum into the rg cell of the flx_bills_entries row stored in
    ''' GP_RG_DATA.Tag. The rg cell is written before GetBillBalanceAmt is called for the bal cell.
    ''' </summary>
    Private Sub flx_grprgs_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles RgGrid.AfterEdit
        Try
            With RgGrid
                If e.Col = frgcols.SEL Then
                    Dim mSelTotal As Double = 0
                    For I As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(I, frgcols.SEL) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            mSelTotal += Val(.GetDataDisplay(I, frgcols.AMOUNT))
                        End If
                    Next
                    flx_bills_entries(Me.GP_RG_DATA.Tag, fcolbills.rg) = mSelTotal
                    flx_bills_entries(Me.GP_RG_DATA.Tag, fcolbills.bal) = GetBillBalanceAmt()
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "AEdit")
        End Try
    End Sub

    Private Sub flx_grprgs_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles RgGrid.BeforeEdit
        ' Cancels editing in every column except SEL, so the check box is the only thing a user
        ' can change in this grid.
        e.Cancel = Not e.Col = frgcols.SEL
    End Sub

    Private Sub flx_grprgs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RgGrid.KeyPress
        ' Escape sends focus back to the bills row that opened the list, at its bill_AL_Post_JV
        ' column, after hiding the list through ShowRgSubList.
        If Asc(e.KeyChar) = Keys.Escape Then
            flx_bills_entries.Row = Me.GP_RG_DATA.Tag
            flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
            ShowRgSubList(False, 0)
            flx_bills_entries.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Collects one UPDATE per checked row into a single batch, each limited to MenuType 601–699.
    ''' UpdateBill runs for each bill immediately, before the batch is sent. A grid with only its
    ''' header row exits without touching the database.
    ''' </summary>
    Private Sub ClearPurchaseReturn()
        Dim strQuery As String = ""
        Dim strQueryBil As String = ""
        Try
            With RgGrid
                If .Rows.Count > 1 Then
                    For I As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(I, frgcols.SEL) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            ' BID goes through Val, so a blank or non-numeric cell becomes bill ID
                            ' 0.
                            strQuery &= "UPDATE BILLMASTER SET UPD='1' WHERE (TrnasID=" & Val(.GetDataDisplay(I, frgcols.BID)) & ") AND (MenuType BETWEEN 601 AND 699);"
                            UpdateBill(Val(.GetDataDisplay(I, frgcols.BID)))
                        End If
                    Next
                    ' The batch is sent only when at least one row was checked.
                    If strQuery.Trim.Length > 0 Then
                        Services.ExecuteQuery(strQuery, True, conn)
                    End If
                    strQuery = ""
                Else
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ClearPurchaseReturn")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the bill adjustments of voucher retchqvhid onto voucher newvhid, each step committing
    ''' on its own. First, the rows already under newvhid are removed. Then each old row is re-keyed
    ''' and re-dated, the part-entry flags are swapped, and each bill's receipt totals and add/less
    ''' links are recomputed. Finally, previous-year adjustments are moved. It returns True only if
    ''' nothing threw, and steps committed before a failure stay applied.
    ''' </summary>
    Private Function ShiftAdjustmentsfrmRetChque(ByVal retchqvhid As Integer, ByVal newvhid As Integer, ByVal chqDate As Date, ByVal chqno As String) As Boolean
        Dim mholdResult As Boolean = False
        Dim strQuery As String = ""
        Dim dtbl As New DataTable
        Dim intsrno As Integer = 0
        Dim mnew_trid As String = ""
        Dim mold_trid As String = ""
        Dim mbilllist As New ArrayList
        Dim recdamt As Double = 0
        Dim recDt As String = ""
        Dim RecVhno As Integer = 0
        Dim Pchqno As String = chqno
        Try
            ' Clearing the new voucher's rows first means the moved rows are not added beside
            ' earlier ones.
            strQuery = "delete from recdtrn_trans where (SlipID=" & newvhid & "); commit;"
            Services.ExecuteQuery(strQuery, True, conn)
            strQuery = "select * from recdtrn_trans where (SlipID=" & retchqvhid & ") order by TrnasID;"
            dtbl = Services.ExecuteQuery(strQuery, conn).Tables(0)
            For Each ROW As DataRow In dtbl.Rows()
                ' Only TypeID 0 rows contribute bill IDs for the later receipt recalculation.
                If Val(ROW("TypeID")) = 0 Then mbilllist.Add(ROW("BillID"))
                mold_trid = ROW("TrnasID")
                intsrno += 1
                ' Builds the new key from the voucher ID padded to 12 digits and the row's serial
                ' padded to 3 digits. For example, voucher 57, second row gives
                ' "000000000057.002".
                mnew_trid = Format(newvhid, Replace(Space(12), " ", "0")) & "." & Format(intsrno, Replace(Space(3), " ", "0"))
                strQuery = "update recdtrn_trans set SlipID=" & newvhid & ",billorchqdate='" & chqDate.ToString("yyyy/MM/dd") & "',SlipID=" & newvhid & ",TrnasID='" & mnew_trid & "',Slip='" & newvhid & "' where (TrnasID='" & mold_trid & "'); commit;"
                Services.ExecuteQuery(strQuery, True, conn)
            Next
            ' The returned voucher loses its part-entry flag and the new one gains it, and both
            ' statements are sent in one call.
            strQuery = "update recdtrn set partentry='0' where (trnasid=" & retchqvhid & "); commit;"
            strQuery &= "update recdtrn set partentry='1' where (trnasid=" & newvhid & "); commit;"
            Services.ExecuteQuery(strQuery, True, conn)
            For I As Integer = 0 To mbilllist.Count - 1
                ' RecVhno is reset for each bill because GetTotalReceipt leaves it unchanged when
                ' the bill has no matching rows.
                RecVhno = 0
                recdamt = GetTotalReceipt(mbilllist.Item(I), recDt, RecVhno)
                strQuery = "update billmaster set upd='1',RecPayAmount=" & recdamt & ",RECD_DT='" & recDt & "',RECD_VH=" & RecVhno & ",RECD_CHQ='" & MySqlHelper.EscapeString(Pchqno) & "' where (trnasid=" & mbilllist.Item(I) & "); commit;"
                If Services.ExecuteQuery(strQuery, True, conn) = True Then
                    ' Add/less rows of type BILL are moved to the new voucher only when the bill
                    ' update reports success.
                    strQuery = "update bill_add_less_trans set recpay_id=" & newvhid & " where (recpay_id=" & retchqvhid & ") and (billtransid=" & mbilllist.Item(I) & ") and (TTYPE='BILL'); commit;"
                    Services.ExecuteQuery(strQuery, True, conn)
                End If
            Next
            'shifting adjustment of previous year to main year
            _ComnFnc.ShiftPreviousYearAdjustedPaymentVoucher(_AcYear, retchqvhid, newvhid, conn)
            mholdResult = True
        Catch ex As Exception
            mholdResult = False
            Exceptions(ex.Message, "ShiftAdjustmentsfrmRetChque")
        Finally
            mbilllist = Nothing
            dtbl.Dispose()
        End Try
        Return mholdResult
    End Function
    ''' <summary>
    ''' Returns the sum of dramount over the bill's typeid -2 rows. Through the ByRef parameters it
    ''' also passes back the latest BillOrChqDate and the highest linked VoucherNo. With no rows it
    ''' returns 0, recdDt keeps a fixed default date, and recdVhno keeps the caller's value.
    ''' </summary>
    Private Function GetTotalReceipt(ByVal billid As Integer, ByRef recdDt As String, ByRef recdVhno As Integer) As Double
        Dim mAmt As Double = 0
        Dim strQuery As String = ""
        Dim dttbl As New DataTable
        Try
            recdDt = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
            strQuery = "select sum(recdtrn_trans.dramount) as amt,max(recdtrn_trans.BillOrChqDate) as BillOrChqDate, ifnull(max(recdtrn.VoucherNo),0) as VoucherNo from recdtrn_trans left join recdtrn on (recdtrn.TrnasID=recdtrn_trans.SlipID) where (recdtrn_trans.billid=" & billid & ") and (recdtrn_trans.typeid=-2) group by recdtrn_trans.billid;"
            dttbl = Services.ExecuteQuery(strQuery, conn).Tables(0)
            ' Grouping by billid under a single-bill filter yields at most one row.
            If dttbl.Rows.Count > 0 Then
                mAmt = Val(dttbl.Rows(0)("amt"))
                recdDt = Date.Parse(dttbl.Rows(0)("BillOrChqDate")).ToString("yyyy/MM/dd")
                recdVhno = Val(dttbl.Rows(0)("VoucherNo"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalReceipt")
        Finally
            dttbl.Dispose()
        End Try
        Return mAmt
    End Function

    Private Sub ChangeMenuAccount()
        Try
            With flx_main
                ' Copies the main account text into the bank column of every data row, leaving the
                ' header row alone.
                For I As Integer = 1 To .Rows.Count - 1
                    .Item(I, fcolMain.bank) = txt_mainac.Text
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeMenuAccount")
        End Try
    End Sub

    ''' <summary>
    ''' Finds recdtrn rows whose SlipNo matches txt_Slip for the current company and menu type, then
    ''' rebuilds flx_main with one row per record. The match uses LIKE, so % or _ in the slip box
    ''' act as wildcards. It returns False when nothing matches, the user declines, or an error
    ''' occurs. Passing pconfirm False skips the prompt.
    ''' </summary>
    Private Function LoadSlipData(Optional ByVal pconfirm As Boolean = True) As Boolean
        Dim mResult As Boolean = False
        Dim dtbl As New DataTable
        Dim strQuery As String = ""
        Dim I As Integer = 0
        Try
            strQuery = "SELECT MENU_AC.AcName AS MENU_ACC,MENU_AC.TrnasID AS MENU_ACC_ID,PARTY_AC.AcName AS PARTY_ACC, PARTY_AC.TrnasID AS PARTY_ACC_ID,recdtrn.TrnasID,recdtrn.VoucherNo,recdtrn.SlipNo,recdtrn.mnuType, recdtrn.mnuAcTransID,recdtrn.AcTransID," & _
                        "recdtrn.GCODE,recdtrn.CompanyID,recdtrn.TransDate, recdtrn.PartEntry, recdtrn.UserID, recdtrn.CreatedOn, recdtrn.Amount, " & _
                        "recdtrn.Remarks, recdtrn.slip, recdtrn.BANK,recdtrn.BNO,recdtrn.CHQ_NO,recdtrn.CHQ_DT,recdtrn.ROW_ID,recdtrn.AUTO_POST,recdtrn.chqret_vhid " & _
                        "FROM recdtrn INNER JOIN accountmaster MENU_AC ON (recdtrn.mnuAcTransID = MENU_AC.TrnasID) INNER JOIN accountmaster PARTY_AC ON (recdtrn.AcTransID = PARTY_AC.TrnasID) WHERE (recdtrn.SlipNo like'" & MySqlHelper.EscapeString(txt_Slip.Text.Trim) & "') " & _
                        "AND (recdtrn.CompanyID =" & _coid & ") AND (recdtrn.mnuType=" & _mnuType & ");"
            dtbl = Services.ExecuteQuery(strQuery, conn).Tables(0)
            If dtbl.Rows.Count > 0 Then
                If pconfirm Then
                    ' Answering No leaves the grids and tables as they were, and the function
                    ' returns False.
                    If MessageBox.Show("Slip already exist. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Function
                End If
                ' The bill and payment tables and the bill list are emptied before any row is
                ' loaded, so entries from a previously shown slip do not mix with this one's.
                DTABLE_BILLS.Clear()
                DTBLE_PAYMENTS.Clear()
                ALIST_BILLS.Clear()
                With flx_main
                    ' Shrinking to the header row drops every old row before resizing to one row
                    ' per record. Redraw is switched off so the grid does not repaint on each cell
                    ' write.
                    .Rows.Count = 1
                    .Redraw = False
                    .Rows.Count = dtbl.Rows.Count + 1
                    I = 0
                    For Each ROW As DataRow In dtbl.Rows()
                        I += 1
                        ' The header fields come from the first record only.
                        If I = 1 Then
                            txt_mainac.Text = ROW("MENU_ACC")
                            _mnuAcName = ROW("MENU_ACC")
                            txt_mainac.Tag = ROW("MENU_ACC_ID")
                            _mnuAcTransID = ROW("MENU_ACC_ID")
                            txt_Slip.Text = ROW("SlipNo")
                            txt_Slip.Tag = ROW("TrnasID")
                            DateMaskedTextBox2.Text = Format(Date.Parse(ROW("TransDate")), "dd/MM/yyyy")
                        End If
                        ' The serial is shown with three digits, so row 7 shows as "007".
                        .Item(I, fcolMain.SrNo) = Format(I, "000")
                        .Item(I, fcolMain.adjbill) = ROW("PartEntry")
                        .Item(I, fcolMain.amt) = ROW("Amount")
                        .Item(I, fcolMain.bank) = ROW("BANK")
                        .Item(I, fcolMain.BillNo) = ROW("BNO")
                        .Item(I, fcolMain.chqno) = ROW("CHQ_NO")
                        .Item(I, fcolMain.dates) = Format(Date.Parse(ROW("CHQ_DT")), "dd/MM/yyyy")
                        .Item(I, fcolMain.Party) = ROW("PARTY_ACC")
                        .Item(I, fcolMain.partyid) = ROW("PARTY_ACC_ID")
                        .Item(I, fcolMain.remarks) = ROW("Remarks")
                        ' Remarks is stored in both remarks columns.
                        .Item(I, fcolMain.user_remk) = ROW("Remarks")
                        .Item(I, fcolMain.rowid) = ROW("ROW_ID")
                        .Item(I, fcolMain.trid) = ROW("TrnasID")
                        .Item(I, fcolMain.voucher) = ROW("VoucherNo")
                        .Item(I, fcolMain.oldVoucher) = ROW("VoucherNo")
                        .Item(I, fcolMain.autopost) = ROW("AUTO_POST")
                        .Item(I, fcolMain.chqret_vhid) = ROW("chqret_vhid")
                        ' Each row's voucher details are loaded with that row's ROW_ID and TrnasID
                        ' while the grid is still being filled.
                        LoadVoucher(ROW("ROW_ID"), ROW("TrnasID"))
                    Next
                    .Redraw = True
                End With
                ' With the first row selected, the bill and receipt selections are set up from it.
                ' EditMode then marks the form as editing a saved slip.
                flx_main.Row = 1
                SetFirstBillSelected(flx_main.Row)
                SetFirstRecSelected(flx_bills_entries.Row)
                EditMode = True
                mResult = True
            End If
        Catch ex As Exception
            mResult = False
            ' Redraw is switched back on here as well, so a failure partway through does not leave
            ' the grid frozen.
            flx_main.Redraw = True
            Exceptions(ex.Message, "LoadSlipData")
        Finally
            dtbl.Dispose()
        End Try
        Return mResult
    End Function

End Class
