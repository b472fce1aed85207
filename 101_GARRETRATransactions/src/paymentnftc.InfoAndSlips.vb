' Fills the payment form's account and bill information panels, keeps the returns sub-grid
' (RgGrid) in step with the bills grid, moves bill adjustments from a returned-cheque voucher to
' its replacement voucher, and reloads a saved slip into the main grid. Three grids take part:
' flx_main holds one row per voucher, flx_bills_entries holds the bills, and RgGrid lists returns
' for the bills row whose index is kept in GP_RG_DATA.Tag. All database work goes through the
' shared conn connection. Each routine reports errors through Exceptions with its own label
' instead of rethrowing them.
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports SProcs = GARRETRA.Transactions.StoredProcedures
Imports GARRETRA.Transactions.Payments
Imports GARRETRA.Common
Imports Infragistics.Win
Imports GARRETRA.Common.BookSetting.Entities
Imports GARRETRA.Common.BookSetting
Imports VB = Microsoft.VisualBasic
Imports MySql.Data.MySqlClient

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

#Region "Basic Routines AddLeft"

    ''' <summary>
    ''' An acid of 0 hides the panel whatever mshow is. When the panel is shown it sits just under
    ''' the focused control, 2 pixels in from its left edge and 5 pixels below its bottom, so
    ''' Me.ActiveControl must be set at that point.
    ''' </summary>
    Private Sub ShowAccountInf(mshow As Boolean, acid As Integer)
        Try
            If acid = 0 Then
                pnl_acinfo.Visible = False
            Else
                If mshow Then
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
    ''' If the query returns several rows, the labels end up with the last row's values. If it
    ''' returns none, the labels keep whatever they showed before. Only ADDRESS is guarded against
    ''' DBNull; a null in another text column raises, the handler reports it, and the labels filled
    ''' up to that point stay as they are.
    ''' </summary>
    Private Sub GetAcInfo(acid As Integer, conn As MySqlConnection)
        Try
            For Each r As DataRow In GetAccountMasterShower(acid, conn).Rows
                LBL_PARTY_INFO.Text = r!ACNAME
                LBL_ADDRESS.Text = IIf(IsDBNull(r!ADDRESS), "", r!ADDRESS)
                LBL_CODE.Text = r!CODE
                PanLabel.Text = r!PAN
                TinLabel.Text = r!TIN
                LBL_BROKER.Text = r!BROKER
                lbl_trans.Text = CStr(r!TRANS)
                lbl_phone.Text = CStr(r!PHONE)
                lbl_remarks.Text = r!AcTERMS.ToString.Trim.ToUpper
                ' Val turns each rate into a number and the format gives two decimals, so 1.5
                ' shows as "1.50".
                lbl_INF_dhara.Text = Val(r!AcDHARA).ToString("0.00")
                lbl_intrate.Text = Val(r!int_perc).ToString("0.00")
                LBL_CHEQ_DAYS.Text = Val(r!Percentage).ToString("0.00")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetAcInfo")
        Finally

        End Try
    End Sub

#End Region

#Region "Basic Routines M-Z"

    ''' <summary>
    ''' SetBillInfo runs before the group box is brought to front, so the box never appears with the
    ''' previous bill's values.
    ''' </summary>
    Private Sub ShowBillInf(mShow As Boolean, pbillid As Integer)
        Try
            If mShow Then
                SetBillInfo(pbillid)
                gb_bill_info.BringToFront()
                gb_bill_info.Visible = True
            Else
                gb_bill_info.Visible = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowBillInf")
        End Try
    End Sub

    Private Sub SetBillInfo(pbillid As Integer)
        Dim mstring As String = ""
        Dim dt As DataTable = New DataTable
        Try
            ' DDAYS is the number of days from the bill date to the date in the current flx_main
            ' row, minus the party's Percentage. For example, a cheque 45 days after the bill with
            ' Percentage 15 gives DDAYS 30. The left joins let a bill with no broker or delivery
            ' account still return a row, with a single space in those columns. The grid date is
            ' parsed with the current culture before it is rewritten as yyyy/MM/dd.
            mstring = "select IFNULL(broker.`AcName`,SPACE(1)) as BROKERNAME, " _
                & "concat(IFNULL(delvto.`AcName`,SPACE(1)),space(2),IFNULL(delvto.`CityName`,SPACE(1))) as DELVTO, " _
                & "party.int_perc,party.Percentage,billmaster.netamount,billmaster.Dhara,billmaster.packrate, " _
                & "billmaster.`Remarks` AS REMARKS,billmaster.BillDate,party.AcTERMS, " _
                & "DATEDIFF('" & Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)).ToString("yyyy/MM/dd") & "',billmaster.BillDate)-party.Percentage as DDAYS " _
                & "FROM billmaster " _
                & "left join `accountmaster` broker on (broker.`TrnasID`=billmaster.`BrokerCode`)" _
                & "left join `accountmaster` delvto on (delvto.`TrnasID`=billmaster.`Delivery`)" _
                & "left join `accountmaster` party on (party.`TrnasID`=billmaster.`AcTrnasID`)" _
                & "WHERE billmaster.`TrnasID`=" & pbillid & ";"
            Using da As New MySqlDataAdapter(mstring, conn)
                da.Fill(dt)
            End Using
            For Each r As DataRow In dt.Rows
                lbl_binf_broker.Text = r!BROKERNAME
                lbl_binf_delto.Text = r!DELVTO
                lbl_binf_remarks.Text = r!REMARKS
                BillDateLabel.Text = r!BillDate
                lbl_party_rmk.Text = r!AcTERMS
                lblIntRate.Text = Val(r!int_perc).ToString("0.00")
                lblDhara.Text = Val(r!Dhara).ToString("0.00")
                lblSDays.Text = Val(r!Percentage).ToString("0")
                lblIntDays.Text = Val(r!DDAYS).ToString("0")
                ' This is the interest for one day, taking a month as 30 days. For example,
                ' netamount 30000 at int_perc 1.5 gives 450 a month, so the label shows 15.00.
                InterestAmountLabel.Text = ((Val(r!netamount) * Val(r!int_perc) / 100) / 30).ToString("0.00")
                ' VB.Int floors the value, so 75 days gives "2 Months 15 Days". A negative count
                ' of -10 floors to -1, and the label shows "-1 Months 20 Days".
                Dim mmonths As Integer = VB.Int(Val(lblIntDays.Text) / (30))
                lblIntMonths.Text = mmonths.ToString & " Months " & (Val(lblIntDays.Text) - (mmonths * 30)).ToString() & " Days"
                LBL_PACKING.Text = Val(r!packrate).ToString("0.00")
                ' The total is the daily interest times the raw DDAYS, so 15 a day over 30 days
                ' gives 450.00.
                LBL_INT_TOTAL.Text = (((Val(r!netamount) * Val(r!int_perc) / 100) / 30) * Val(r!DDAYS)).ToString("0.00")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetBillInfo")
        Finally
            dt.Dispose()
        End Try
    End Sub

#End Region

    Private Sub flx_bills_entries_Leave(sender As Object, e As EventArgs) Handles flx_bills_entries.Leave

    End Sub

    ''' <summary>
    ''' Only a change to the SEL checkbox triggers this. It sums the AMOUNT of every checked row
    ''' from row 1 onward, since row 0 is the header. The total goes into the rg column of the bills
    ''' row stored in GP_RG_DATA.Tag, and only after that is the bal column recalculated.
    ''' </summary>
    Private Sub flx_grprgs_AfterEdit(sender As Object, e As RowColEventArgs) Handles RgGrid.AfterEdit
        Try
            With RgGrid
                If e.Col = frgcols.SEL Then
                    Dim mtotal As Double = 0
                    For i As Integer = 1 To .Rows.Count - 1

                        If .GetCellCheck(i, frgcols.SEL) = CheckEnum.Checked Then
                            mtotal += Val(.GetDataDisplay(i, frgcols.AMOUNT))
                        End If
                    Next
                    flx_bills_entries(GP_RG_DATA.Tag, fcolbills.rg) = mtotal
                    flx_bills_entries(GP_RG_DATA.Tag, fcolbills.bal) = GetBillBalanceAmt()
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "AEdit")
        End Try
    End Sub

    Private Sub flx_grprgs_BeforeEdit(sender As Object, e As RowColEventArgs) Handles RgGrid.BeforeEdit
        ' Every cell except the SEL checkbox is read-only, because all other edits are cancelled.
        e.Cancel = Not (e.Col = frgcols.SEL)
    End Sub

    Private Sub flx_grprgs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RgGrid.KeyPress
        ' Escape (character 27) puts the bills grid back on the row that owns the sub-list, at the
        ' bill_AL_Post_JV column, then hides the sub-list and returns focus to the bills grid.
        If Asc(e.KeyChar) = 27 Then
            flx_bills_entries.Row = GP_RG_DATA.Tag
            flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
            ShowRgSubList(False, 0)
            flx_bills_entries.Focus()
        End If
    End Sub

#Region "Pur Returns"
    ''' <summary>
    ''' UpdateBill runs for each checked row while the loop is still going. The UPDATE statements,
    ''' by contrast, are collected and sent as one batch afterwards. If no row is checked, nothing
    ''' is sent.
    ''' </summary>
    Private Sub ClearPurchaseReturn()
        Dim mstr As String = ""
        Dim pms As String = ""
        Try
            With RgGrid
                If .Rows.Count > 1 Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(i, frgcols.SEL) = CheckEnum.Checked Then

                            ' The MenuType range 601 to 699 restricts the flag to bills in that
                            ' menu range, even when a checked row's ID points to some other bill.
                            mstr += "UPDATE BILLMASTER SET UPD='1' WHERE (TrnasID=" & Val(.GetDataDisplay(i, frgcols.BID)) & ") AND (MenuType BETWEEN 601 AND 699);"

                            UpdateBill(Val(.GetDataDisplay(i, frgcols.BID)))
                        End If
                    Next
                    If mstr.Trim.Length > 0 Then
                        ExecuteQuery(mstr, True, conn)
                    End If
                End If
            End With
            mstr = ""
        Catch ex As Exception
            Exceptions(ex.Message, "ClearPurchaseReturn")
        End Try
    End Sub

#End Region

#Region "Retured Cheques"

    ''' <summary>
    ''' Moves everything adjusted against the returned voucher retchqvhid onto newvhid, then
    ''' recalculates the receipt figures of each affected bill. It returns True only when every step
    ''' finishes without an exception. Each statement carries its own commit, so a failure part-way
    ''' through leaves the earlier steps committed.
    ''' </summary>
    Private Function ShiftAdjustmentsfrmRetChque(retchqvhid As Integer, newvhid As Integer, _
                        chqDate As Date, chqno As String) As Boolean
        ShiftAdjustmentsfrmRetChque = False

        Dim mstr As String = ""
        Dim mdt As DataTable = New DataTable
        Dim rowcounter As Integer = 0
        Dim newtransid As String = ""
        Dim oldtransid As String = ""
        Dim adjbillid As ArrayList = New ArrayList
        Dim recdAmount As Double = 0
        Dim recdDt As String = ""
        Dim recdVhno As Integer = 0
        ' The cheque number is placed inside a SQL string literal, so it is escaped first. A
        ' Nothing value becomes an empty string.
        Dim chqnox As String = MySqlHelper.EscapeString(If(chqno, ""))
        Try
            ' Rows already under newvhid are deleted first, so running the routine again does not
            ' leave duplicate rows on the new voucher.
            mstr = "delete from recdtrn_trans where (SlipID=" & newvhid & "); commit;"
            ExecuteQuery(mstr, True, conn)

            mstr = "select * from recdtrn_trans where (SlipID=" & retchqvhid & ") order by TrnasID;"
            mdt = ExecuteQuery(mstr, conn).Tables(0)
            For Each ro As DataRow In mdt.Rows
                ' Only rows with TypeID 0 add their BillID to the list of bills to recalculate. A
                ' bill that appears on several rows is listed and recalculated more than once,
                ' with the same result each time.
                If Val(ro!TypeID) = 0 Then
                    adjbillid.Add(ro!BillID)
                End If
                oldtransid = ro!TrnasID
                rowcounter += 1
                ' The new ID is newvhid padded to 12 digits, a dot, then the running counter
                ' padded to 3 digits. For example, voucher 457, second row gives
                ' "000000000457.002". Rows are read in TrnasID order, so the new IDs keep the
                ' original sequence.
                newtransid = Format(newvhid, Space(12).Replace(" ", "0")) & "." & Format(rowcounter, Space(3).Replace(" ", "0"))
                mstr = "update recdtrn_trans set SlipID=" & newvhid & ",billorchqdate='" & chqDate.ToString("yyyy/MM/dd") & "'" _
                    & ",SlipID=" & newvhid & ",TrnasID='" & newtransid & "',Slip='" & newvhid & "' where (TrnasID='" & oldtransid & "'); commit;"
                ExecuteQuery(mstr, True, conn)
            Next

            ' The part-entry flag moves from the returned voucher to the new voucher.
            mstr = "update recdtrn set partentry='0' where (trnasid=" & retchqvhid & "); commit;"
            mstr = mstr & "update recdtrn set partentry='1' where (trnasid=" & newvhid & "); commit;"
            ExecuteQuery(mstr, True, conn)

            For i As Integer = 0 To adjbillid.Count - 1
                recdVhno = 0
                ' GetTotalReceipt fills recdDt and recdVhno by reference. recdVhno is reset to 0
                ' first so a value from the previous bill cannot carry over.
                recdAmount = GetTotalReceipt(adjbillid(i), recdDt, recdVhno)
                mstr = "update billmaster set upd='1',RecPayAmount=" & recdAmount _
                    & ",RECD_DT='" & recdDt & "',RECD_VH=" & recdVhno _
                    & ",RECD_CHQ='" & chqnox & "'" _
                    & " where (trnasid=" & adjbillid.Item(i) & "); commit;"
                ' The bill's add/less links are moved to the new voucher only when the billmaster
                ' update succeeded.
                If ExecuteQuery(mstr, True, conn) Then
                    mstr = "update bill_add_less_trans set recpay_id=" & newvhid & " where (recpay_id=" & retchqvhid & ")" _
                        & " and (billtransid=" & adjbillid.Item(i) & ") and (TTYPE='BILL'); commit;"
                    ExecuteQuery(mstr, True, conn)
                End If
            Next
            _ComnFnc.ShiftPreviousYearAdjustedPaymentVoucher(_AcYear, retchqvhid, newvhid, conn)
            ShiftAdjustmentsfrmRetChque = True
        Catch ex As Exception
            ShiftAdjustmentsfrmRetChque = False
            Exceptions(ex.Message, "ShiftAdjustmentsfrmRetChque")
        Finally
            adjbillid = Nothing
            mdt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Adds up dramount over the bill's rows with typeid -2 and also returns the latest
    ''' BillOrChqDate and the highest voucher number. The GROUP BY on billid gives at most one row.
    ''' With no rows the result is 0, recdDt keeps the fixed default date, and recdVhno is left
    ''' unchanged. The default date literal is parsed as day/month/year, so the current culture must
    ''' accept that order.
    ''' </summary>
    Private Function GetTotalReceipt(billid As Integer, ByRef recdDt As String, ByRef recdVhno As Integer) As Double
        GetTotalReceipt = 0
        Dim mstr As String = ""
        Dim mdt As DataTable = New DataTable
        Try
            recdDt = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
            mstr = "select sum(recdtrn_trans.dramount) as amt,max(recdtrn_trans.BillOrChqDate) as BillOrChqDate, ifnull(max(recdtrn.VoucherNo),0) as VoucherNo from recdtrn_trans" _
                & " left join recdtrn on (recdtrn.TrnasID=recdtrn_trans.SlipID)" _
                & " where (recdtrn_trans.billid=" & billid & ")" _
                & " and (recdtrn_trans.typeid=-2)" _
                & " group by recdtrn_trans.billid;"
            mdt = ExecuteQuery(mstr, conn).Tables(0)
            If mdt.Rows.Count > 0 Then
                GetTotalReceipt = Val(mdt.Rows(0)!amt)
                recdDt = Date.Parse(mdt.Rows(0)!BillOrChqDate).ToString("yyyy/MM/dd")
                recdVhno = Val(mdt.Rows(0)!VoucherNo)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalReceipt")
        Finally
            mdt.Dispose()
        End Try
    End Function

#End Region

#Region "Change Menu Account"

    ''' <summary>
    ''' Copies the menu account text into the bank column of every data row, skipping the header
    ''' row.
    ''' </summary>
    Private Sub ChangeMenuAccount()
        Try
            With flx_main
                For r As Integer = 1 To .Rows.Count - 1
                    .SetData(r, fcolMain.bank, txt_mainac.Text)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeMenuAccount")
        End Try
    End Sub

#End Region

#Region "Slip Loading"

    ''' <summary>
    ''' Finds every recdtrn row for the slip number in the current company and menu type. The slip
    ''' text is passed as a parameter to LIKE, so any wildcard characters typed in it act as a
    ''' pattern. It returns False when nothing matches or when the user declines to load. The
    ''' confirmation dialog defaults to No.
    ''' </summary>
    Private Function LoadSlipData(Optional pconfirm As Boolean = True) As Boolean
        LoadSlipData = False
        Dim mdt As DataTable = New DataTable
        Dim mstr As String = ""
        Dim recCount As Integer = 0

        Try
            mstr = "SELECT MENU_AC.AcName AS MENU_ACC,MENU_AC.TrnasID AS MENU_ACC_ID,PARTY_AC.AcName AS PARTY_ACC, PARTY_AC.TrnasID AS PARTY_ACC_ID," _
                & "recdtrn.TrnasID,recdtrn.VoucherNo,recdtrn.SlipNo,recdtrn.mnuType, recdtrn.mnuAcTransID,recdtrn.AcTransID,recdtrn.GCODE,recdtrn.CompanyID,recdtrn.TransDate, " _
                & "recdtrn.PartEntry, recdtrn.UserID, recdtrn.CreatedOn, recdtrn.Amount, recdtrn.Remarks, recdtrn.slip, recdtrn.BANK,recdtrn.BNO,recdtrn.CHQ_NO," _
                & "recdtrn.CHQ_DT,recdtrn.ROW_ID,recdtrn.AUTO_POST,recdtrn.chqret_vhid,recdtrn.txntype,recdtrn.instdate " _
                & "FROM recdtrn " _
                & "INNER JOIN accountmaster MENU_AC ON (recdtrn.mnuAcTransID = MENU_AC.TrnasID) " _
                & "INNER JOIN accountmaster PARTY_AC ON (recdtrn.AcTransID = PARTY_AC.TrnasID) " _
                & "WHERE (recdtrn.SlipNo Like @slipno) AND (recdtrn.CompanyID =" & _coid & ") AND (recdtrn.mnuType=" & _mnuType & ");"
            Using cmd As New MySqlCommand(mstr, conn)
                cmd.Parameters.AddWithValue("@slipno", txt_Slip.Text.Trim)
                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(mdt)
                End Using
            End Using
            If mdt.Rows.Count > 0 Then
                If pconfirm Then
                    If MessageBox.Show("Slip already exist. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Function
                    End If
                End If

                ' The bill table, payment table and bill list are cleared before loading, so data
                ' from an earlier slip does not mix into this one.
                DTABLE_BILLS.Clear()
                DTBLE_PAYMENTS.Clear()
                ALIST_BILLS.Clear()

                With flx_main
                    ' Setting the row count to 1 first removes the old data rows. The grid is then
                    ' sized to one row per record plus the header. Redraw is off while the rows
                    ' fill, and the Catch turns it back on.
                    .Rows.Count = 1
                    .Redraw = False
                    .Rows.Count = mdt.Rows.Count + 1
                    For Each ro As DataRow In mdt.Rows
                        recCount += 1
                        ' The header fields (menu account, slip number and ID, transaction date)
                        ' are taken from the first record only.
                        If recCount = 1 Then
                            txt_mainac.Text = ro!MENU_ACC
                            _mnuAcName = ro!MENU_ACC
                            txt_mainac.Tag = ro!MENU_ACC_ID
                            _mnuAcTransID = ro!MENU_ACC_ID

                            txt_Slip.Text = ro!SlipNo
                            txt_Slip.Tag = ro!TrnasID

                            DateMaskedTextBox2.Text = Format(Date.Parse(ro!TransDate), "dd/MM/yyyy")
                        End If
                        .SetData(recCount, fcolMain.SrNo, Format(recCount, "000"))
                        .SetData(recCount, fcolMain.adjbill, ro!PartEntry)
                        .SetData(recCount, fcolMain.amt, ro!Amount)
                        .SetData(recCount, fcolMain.bank, ro!BANK)
                        .SetData(recCount, fcolMain.BillNo, ro!BNO)
                        .SetData(recCount, fcolMain.chqno, ro!CHQ_NO)
                        .SetData(recCount, fcolMain.dates, Format(Date.Parse(ro!CHQ_DT), "dd/MM/yyyy"))
                        .SetData(recCount, fcolMain.Party, ro!PARTY_ACC)
                        .SetData(recCount, fcolMain.partyid, ro!PARTY_ACC_ID)
                        .SetData(recCount, fcolMain.remarks, ro!Remarks)
                        .SetData(recCount, fcolMain.user_remk, ro!Remarks)
                        .SetData(recCount, fcolMain.rowid, ro!ROW_ID)
                        .SetData(recCount, fcolMain.trid, ro!TrnasID)
                        .SetData(recCount, fcolMain.voucher, ro!VoucherNo)
                        ' voucher and oldVoucher both start out holding the saved voucher number.
                        .SetData(recCount, fcolMain.oldVoucher, ro!VoucherNo)
                        .SetData(recCount, fcolMain.autopost, ro!AUTO_POST)
                        .SetData(recCount, fcolMain.chqret_vhid, ro!chqret_vhid)
                        .SetData(recCount, fcolMain.txntype, ro!txntype)
                        ' An instdate equal to the fixed default date counts as no instrument
                        ' date, so the cheque date is shown in its place.
                        If Date.Parse(ro!instdate) = Date.Parse("26/05/1979") Then
                            .SetData(recCount, fcolMain.instdate, Date.Parse(ro!chq_dt).ToString("dd/MM/yyyy"))
                        Else
                            .SetData(recCount, fcolMain.instdate, Date.Parse(ro!instdate).ToString("dd/MM/yyyy"))
                        End If
                        ' LoadVoucher is called for each record with that record's ROW_ID and
                        ' TrnasID.
                        LoadVoucher(ro!ROW_ID, ro!TrnasID)
                    Next
                    .Redraw = True
                End With
                ' The first voucher row is selected before SetFirstBillSelected runs.
                ' SetFirstRecSelected then works from whatever row the bills grid is on after that
                ' call.
                flx_main.Row = 1
                SetFirstBillSelected(flx_main.Row)
                SetFirstRecSelected(flx_bills_entries.Row)
                EditMode = True
                LoadSlipData = True
            End If
        Catch ex As Exception
            LoadSlipData = False
            flx_main.Redraw = True
            Exceptions(ex.Message, "LoadSlipData")
        Finally
            mdt.Dispose()
        End Try
    End Function

#End Region

End Class
