' Fills one row of the bills grid with a bill's amounts and shows that bill's earlier payments,
' keeps fullpaid and billchanged flags of the in-memory bill table in step, and runs a movable
' panel for moving a bill to another party. GetBillInfo reads the bill details, takes TDS from
' GetTDSFromGARRETRA when the stored TDS is zero, then calls GetPreviousPayments before setting
' the balance from GetBillBalanceAmt. The party-change panel follows a fixed order: Enter on the
' bill number runs GetBillParty to fill the current party, the first character typed as the new
' party opens ShowPartyLister, and OK calls UpdateBill. The grids, DTABLE_BILLS, conn, _coid and
' the drag fields _mousedown and _mousepos are form state shared by these members.
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Imports GARRETRA.AppModule.LanguageConverter
Imports GARRETRA.AppModule.System_Connection
Imports GARRETRA.AppModule.Common_Router

Imports GARRETRA.RouterModule.QueryCommandMode
Imports GARRETRA.RouterModule.UserAuthentication
Imports GARRETRA.RouterModule.Router_ExecuteNoneQuery
Imports GARRETRA.RouterModule.Router_ExecuteScalar

Imports GARRETRA.Messaging.Core

Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports GARRETRA.RouterModule.Router_Dropping
Imports GARRETRA.RouterModule.Router_ExecuteDataset
Imports GARRETRA.RouterModule.Router_Fill_DataTable
Imports GARRETRA.RouterModule

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

    'Bill Details Updation


    Private Sub GetBillInfo(ByVal billid As Integer, ByVal mRow As Integer)
        Dim dtable As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            ' Only the first row of the result is read, so a bill with no details fails at Rows(0)
            ' and the Catch shows the message without filling the grid row.
            dtable = Services.GetBillDetails(billid, conn)

            flx_bills_entries.Item(mRow, fcolbills.bamt) = dtable.Rows(0)("BAMT")

            ' A stored TDS of zero is treated as not recorded, so the amount is looked up from the
            ' TDS ledger lines of the same bill instead.
            If Val(dtable.Rows(0)("TDS")) = 0 Then
                flx_bills_entries.Item(mRow, fcolbills.tds) = GetTDSFromGARRETRA(billid)
            Else
                flx_bills_entries.Item(mRow, fcolbills.tds) = dtable.Rows(0)("TDS")
            End If
            flx_bills_entries.Item(mRow, fcolbills.oldrec) = dtable.Rows(0)("T_RECD_AMT")
            flx_bills_entries.Item(mRow, fcolbills.dcnote) = dtable.Rows(0)("DCNOTE")

            ' Row 0 is the header, shared by all bill rows, so the caption is set by whichever
            ' bill was loaded last: no T_RG_AMT shows the paid figure as "Total PRG Paid",
            ' otherwise "Total PRG".
            If Val(dtable.Rows(0)("T_RG_AMT")) = 0 Then
                flx_bills_entries.Item(mRow, fcolbills.rg) = dtable.Rows(0)("T_RG_PAID")
                flx_bills_entries.Item(0, fcolbills.rg) = "Total PRG Paid"
            Else
                flx_bills_entries.Item(mRow, fcolbills.rg) = dtable.Rows(0)("T_RG_AMT")
                flx_bills_entries.Item(0, fcolbills.rg) = "Total PRG"
            End If
            ' The amount received in this entry always starts at zero when a bill is loaded into
            ' the row.
            flx_bills_entries.Item(mRow, fcolbills.recamt) = 0
            flx_bills_entries.Item(mRow, fcolbills.pcs) = dtable.Rows(0)("PCS")
            flx_bills_entries.Item(mRow, fcolbills.qty) = dtable.Rows(0)("QTY")
            flx_bills_entries.Item(mRow, fcolbills.tot_al) = dtable.Rows(0)("T_TOT_AL")
            flx_bills_entries.Item(mRow, fcolbills.bcd) = dtable.Rows(0)("BCD")

            ' Voucher, row id and bill number come from the grid row itself, so they must already
            ' be in the row before this call; the balance is written only after the
            ' previous-payments grid has been rebuilt.
            GetPreviousPayments(flx_bills_entries.Item(mRow, fcolbills.voucher), billid, flx_bills_entries.Item(mRow, fcolbills.rowid), flx_bills_entries.Item(mRow, fcolbills.bno))
            flx_bills_entries.Item(mRow, fcolbills.bal) = GetBillBalanceAmt()

            ShowBillInf(True, billid)

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - GetBillInfo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on success and on failure, so the table is disposed and the wait cursor is
            ' never left on.
            dtable.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the absolute credit-minus-debit of the first garretra line of this bill with RecType
    ''' 1 whose add/less code is a TDS item; for example cramount 0 and dramount 150 gives 150. No
    ''' matching line or an error gives 0.
    ''' </summary>
    Private Function GetTDSFromGARRETRA(ByVal billid As Integer) As Double
        GetTDSFromGARRETRA = 0
        Dim strSqlCommand As String = ""
        Dim dtable As New DataTable
        Try
            strSqlCommand = "select abs(garretra.cramount-garretra.dramount) as amt " +
                            "from garretra " +
                            "inner join addless_master on (addless_master.TrnasID=garretra.alcode and addless_master.ALBehavior='TDS') " +
                            "where (garretra.alcode>0) and (garretra.billid=" & billid & ") and (garretra.RecType=1);"

            ' Only the first returned row counts, even when several TDS lines match.
            dtable = Services.ExecuteQuery(strSqlCommand, conn).Tables(0)
            If dtable.Rows.Count > 0 Then
                GetTDSFromGARRETRA = Val(dtable.Rows(0)("amt"))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - GetTDSFromGARRETRA", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtable.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Sets the fullpaid flag on the bill-table rows that match both bill id and row id; with no
    ''' match the loop does nothing.
    ''' </summary>
    Private Sub Update_bill_Tble_FullPaid(ByVal pbillid As Integer, ByVal prowid As Integer, ByVal pFullpaid As Boolean)
        Dim dr As DataRow()
        Try
            ' The filter can match more than one row, and each match has its fullpaid flag set to
            ' "1" or "0" from pFullpaid. AcceptChanges commits every pending edit in the table, not
            ' only this row.
            dr = DTABLE_BILLS.Select("billid='" & pbillid & "' AND rowid='" & prowid & "'")
            For index As Integer = 0 To dr.Length - 1
                If pFullpaid Then
                    dr(index)("fullpaid") = "1"
                Else
                    dr(index)("fullpaid") = "0"
                End If
                dr(index).Table.AcceptChanges()
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Update_bill_Tble_FullPaid")
        Finally
            dr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Writes pJV into the billchanged column of the matching bill-table rows, using the same
    ''' string-compared filter and the same commit as Update_bill_Tble_FullPaid.
    ''' </summary>
    Private Sub Update_bill_Tble_Post_AS_JV(ByVal pbillid As Integer, ByVal prowid As Integer, ByVal pJV As String)
        Dim dr As DataRow()
        Try
            dr = DTABLE_BILLS.Select("billid='" & pbillid & "' AND rowid='" & prowid & "'")
            For index As Integer = 0 To dr.Length - 1
                dr(index)("billchanged") = pJV
                ' AcceptChanges is called once per matched row and commits the whole table each
                ' time.
                dr(index).Table.AcceptChanges()
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Update_bill_Tble_Post_AS_JV")
        Finally
            dr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the previous-payments grid for one bill and puts the bill number and the summed
    ''' total in the label above it.
    ''' </summary>
    Private Sub GetPreviousPayments(ByVal currentEntry As Integer, ByVal pbillid As Integer, ByVal rowid As Integer, ByVal pbill As String)
        Dim rowindex As Integer = 0
        Dim dtable As New DataTable
        Dim sumpayament As Double = 0
        Try
            ' The exit comes before the grid is cleared, so a bill id of 0 leaves the grid and
            ' label showing the prior bill.
            If pbillid = 0 Then Exit Sub

            dtable = Services.GetPreviousRecPay(pbillid, conn, False, _coid)
            With flx_old_recipts
                ' Keeps only the header row so the payments are listed from scratch.
                .Rows.Count = 1

                ' Painting is off while rows are added; the Finally turns it back on even if a row
                ' fails.
                .Redraw = False
                For Each dr As DataRow In dtable.Rows
                    rowindex = .Rows.Add().Index
                    ' Serial number is the row index padded to three digits, so row 7 shows "007".
                    .Item(rowindex, fcolold.SrNo) = Format(rowindex, "000")
                    .Item(rowindex, fcolold.Vno) = dr("VoucherNo")
                    .Item(rowindex, fcolold.Slip) = dr("SlipNo")
                    .Item(rowindex, fcolold.RcvdDate) = dr("CH_DATE")
                    .Item(rowindex, fcolold.ChqNo) = dr("CH_NO")
                    .Item(rowindex, fcolold.BankName) = dr("BANK")
                    ' Amounts are shown and summed as absolute values, so signs don't cancel:
                    ' PAY_AMT of -500 and 300 totals 800.
                    .Item(rowindex, fcolold.RcvdAmt) = Math.Abs(dr("PAY_AMT"))
                    .Item(rowindex, fcolold.rowid) = rowid
                    .Item(rowindex, fcolold.billid) = pbillid
                    .Item(rowindex, fcolold.menutype) = dr("mnuType")
                    .Item(rowindex, fcolold.coid) = dr("CompanyID")
                    .Item(rowindex, fcolold.current) = dr("VoucherNo")
                    ' A row is red only when both voucher number and menu type match the current
                    ' entry; the same voucher number under another menu type stays black.
                    If currentEntry = dr("VoucherNo") And dr("mnuType") = _mnuType Then 'if current entry
                        .Rows(rowindex).StyleNew.ForeColor = Color.Red
                    Else
                        .Rows(rowindex).StyleNew.ForeColor = Color.Black
                    End If
                    sumpayament += Val(Math.Abs(dr("PAY_AMT")))
                Next
                .Redraw = True
                lbl_previous.Text = "Previous Payments of Bill " & pbill & " [ Total " & sumpayament.ToString(COMPANY_DESIMALS_FORMAT) & " ]"
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetPreviousPayments")
        Finally
            flx_old_recipts.Redraw = True

        End Try

    End Sub
    Private Sub recshrtfrm_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawLine(Pens.Silver, lbl_bills.Left + lbl_bills.Width + 2, lbl_bills.Top + 8, GroupBox1.Width, lbl_bills.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_previous.Left + lbl_previous.Width + 2, lbl_previous.Top + 8, lbl_receips.Left - 5, lbl_previous.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_receips.Left + lbl_receips.Width + 2, lbl_receips.Top + 8, GroupBox1.Width, lbl_receips.Top + 8)
    End Sub

    Private Sub ChangeParentParty(ByVal rowid As Integer, ByVal mrow As Integer)
        Dim mrecord As Integer = 0
        Try
            With flx_main
                ' Searches the main grid from row 1 for a full, case-insensitive match of the row
                ' id without wrapping; FindRow gives -1 when there is none.
                mrecord = .FindRow(CStr(rowid), 1, fcolMain.rowid, False, True, False)
                If mrecord > 0 Then
                    ' Party ids are compared as numbers from the displayed text; on a difference
                    ' the main row takes the party id and name from the bills row.
                    If Val(flx_bills_entries.GetDataDisplay(mrow, fcolbills.partyid)) <> Val(.GetDataDisplay(mrecord, fcolMain.partyid)) Then
                        MessageBox.Show("Party has been changed. Payment master entry will be changed with new Party.", My.Application.Info.Title + " - Party has been changed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Item(mrecord, fcolMain.partyid) = flx_bills_entries.GetDataDisplay(mrow, fcolbills.partyid)
                        .Item(mrecord, fcolMain.Party) = flx_bills_entries.GetDataDisplay(mrow, fcolbills.party)
                    End If
                Else
                    Exceptions("Row ID not found", "ChangeParentParty")
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeParentParty")
        End Try
    End Sub
    Private Sub flx_bills_entries_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_bills_entries.AfterRowColChange
        Try
            ' Header clicks and moves within the same row are ignored, so SetFirstRecSelected runs
            ' only when the selected bill row changes; any error here is swallowed.
            If e.NewRange.r1 <= 0 Then Exit Sub
            If e.NewRange.r1 <> e.OldRange.r1 Then
                SetFirstRecSelected(e.NewRange.r1)
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub flx_bills_entries_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills_entries.BeforeEdit
        ' These columns are filled by code, so direct editing of them is cancelled.
        If e.Col = fcolbills.party Or e.Col = fcolbills.bal _
            Or e.Col = fcolbills.chqbal Or e.Col = fcolbills.recamt Then
            e.Cancel = True
        End If
    End Sub
    Private Sub ShowPartyChangeWind(ByVal mShow As Boolean)
        Try
            If mShow = True Then
                ' Places the panel 40 pixels below the main grid's top, centred over its width: a
                ' grid 800 wide and panel 300 wide gives Left 250.
                pnl_chbill.Top = flx_main.Top + 40

                pnl_chbill.Left = (flx_main.Width - pnl_chbill.Width) / 2

                pnl_chbill.Visible = True
                pnl_chbill.BringToFront()
                txt_billno.Focus()
            Else
                ' Hiding clears every field and resets the id tags to 0, so the next opening
                ' starts with no bill or party chosen.
                txt_billno.Clear()
                txt_billno.Tag = 0
                txt_cparty.Clear()
                txt_cparty.Tag = 0
                txt_pcode.Clear()
                txt_newparty.Clear()
                txt_newparty.Tag = 0
                txt_newpartycode.Clear()
                pnl_chbill.Visible = False
                flx_main.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowPartyChangeWind")
        End Try

    End Sub
    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' The caption picks the action: "&Cancel" clears the fields for another bill and keeps the
        ' panel open, any other caption closes it.
        If btn_cancel.Text = "&Cancel" Then
            txt_cparty.Clear()
            txt_cparty.Tag = 0
            txt_newparty.Clear()
            txt_newparty.Tag = 0
            txt_pcode.Clear()
            txt_newpartycode.Clear()
            txt_billno.Clear()
            txt_billno.Tag = 0
            txt_billno.Focus()
        Else
            ShowPartyChangeWind(False)
        End If
    End Sub
    Private Sub pnl_chbill_MouseDown(sender As Object, e As MouseEventArgs) Handles pnl_chbill.MouseDown
        _mousedown = True
        ' Stores where inside the panel the mouse was pressed, so the same grab point stays under
        ' the cursor while dragging.
        _mousepos = New Point(e.X, e.Y)
    End Sub
    Private Sub pnl_chbill_MouseMove(sender As Object, e As MouseEventArgs) Handles pnl_chbill.MouseMove
        If _mousedown = True Then
            ' Shifts the cursor position by the grab offset to get the panel's new top-left in
            ' panel coordinates, then converts it through screen to form coordinates.
            pnl_chbill.Location = PointToClient(pnl_chbill.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
        End If
    End Sub

    Private Sub pnl_chbill_MouseUp(sender As Object, e As MouseEventArgs) Handles pnl_chbill.MouseUp
        _mousedown = False
    End Sub

    Private Sub txt_billno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_billno.KeyPress
        ' Escape runs the cancel button's logic; Enter looks up the typed bill number.
        If Asc(e.KeyChar) = Keys.Escape Then btn_cancel.PerformClick()
        If Asc(e.KeyChar) = Keys.Enter Then GetBillParty(txt_billno.Text)
    End Sub
    Private Sub txt_newparty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_newparty.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then btn_cancel.PerformClick()
    End Sub
    ''' <summary>
    ''' Fills the current bill and party from a bill number: no match clears the bill field, one
    ''' match fills directly, several matches open a bill lister for the user to choose.
    ''' </summary>
    Private Sub GetBillParty(ByVal pbill As String)
        Dim dtable As New DataTable
        Try
            dtable = Services.SearchBill(pbill, 1, 2, _coid, conn).Tables(0) 'Bill Only, Sundry Creditor =2
            If dtable.Rows.Count = 0 Then
                MessageBox.Show("Referred Bill, " & pbill & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_billno.Clear()
                txt_billno.Tag = 0
            ElseIf dtable.Rows.Count = 1 Then

                For Each dr As DataRow In dtable.Rows
                    txt_billno.Text = dr("Bill")
                    txt_billno.Tag = dr("BillTransID")
                    txt_cparty.Text = dr("AcName")
                    txt_cparty.Tag = dr("AccTransID")
                    txt_pcode.Text = dr("accode")
                Next
                txt_newparty.Focus()
            Else
                Dim dt As New DataTable

                Using _list As New accountLister.listerfrm


                    Try
                        ' The lister's columns differ from SearchBill's (billid, account,
                        ' TrnasID); if it returns several rows the last one wins, and if it
                        ' returns none the fields stay as they were though focus still moves on.
                        dt = _list.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Bills, txt_billno.Text, COMPANY_DESIMALS_FORMAT, _coid, conn, , , accountLister.listerfrm.BillEnum.Allvoucher, "", , False, , _AcYear)
                        For Each dr As DataRow In dt.Rows
                            txt_billno.Text = dr("Bill")
                            txt_billno.Tag = dr("billid")
                            txt_cparty.Text = dr("account")
                            txt_cparty.Tag = dr("TrnasID")
                            txt_pcode.Text = dr("accode")
                        Next

                        txt_newparty.Focus()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, My.Application.Info.Title + " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Finally
                        dt.Dispose()
                    End Try
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillParty")
        Finally
            dtable.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Returns an empty table when the lister fails, so callers can loop over Rows without a null
    ''' check.
    ''' </summary>
    Private Function ShowPartyLister(ByVal pPartyName As String) As DataTable
        ShowPartyLister = New DataTable
        Using partyLister As New accountLister.listerfrm
            Try
                Cursor = Cursors.WaitCursor
                ShowPartyLister = partyLister.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Parties, pPartyName, COMPANY_DESIMALS_FORMAT, _coid, conn, , , accountLister.listerfrm.BillEnum.Allvoucher, , , False, , _AcYear)
            Catch ex As Exception
                Exceptions(ex.Message, "ShowPartyLister")
            Finally
                Cursor = Cursors.Default
            End Try
        End Using
    End Function
    Private Sub txt_newparty_TextChanged(sender As Object, e As EventArgs) Handles txt_newparty.TextChanged
        Dim drow As DataRow = Nothing
        ' The lister opens only when the text becomes exactly one character, i.e. on the first
        ' keystroke; writing the chosen name back raises this event again, which does nothing
        ' unless that name is one character long.
        If txt_newparty.Text.Length = 1 Then
            txt_newparty.Tag = 0
            For Each drow In ShowPartyLister(txt_newparty.Text).Rows
                txt_newparty.Tag = drow("TrnasID")
                txt_newparty.Text = drow("Account")
                txt_newpartycode.Text = drow("accode")
            Next
            ' A chosen party moves focus on with a Tab; no choice clears the text so the user
            ' types again.
            If Val(txt_newparty.Tag) > 0 Then
                SendKeys.Send("{TAB}")
            Else
                txt_newparty.Clear()
            End If
        End If
    End Sub
    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' The new party must have a positive id before the confirmation; when UpdateBill returns
        ' False nothing else happens here.
        If Val(txt_newparty.Tag) > 0 Then
            If MessageBox.Show("Are you sure you want to change this Bill, " & txt_billno.Text & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If UpdateBill() Then
                    ' Yes clears the fields for another bill; No closes the panel and puts focus
                    ' on the main grid's bill number column.
                    If MessageBox.Show("Bill has been changed. Do you want to change any other bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        txt_cparty.Clear()
                        txt_cparty.Tag = 0
                        txt_newparty.Clear()
                        txt_newparty.Tag = 0
                        txt_pcode.Clear()
                        txt_newpartycode.Clear()
                        txt_billno.Clear()
                        txt_billno.Tag = 0
                        txt_billno.Focus()
                    Else
                        ShowPartyChangeWind(False)
                        flx_main.Focus()
                        flx_main.Col = fcolMain.BillNo
                    End If
                End If
            End If
        Else
            MessageBox.Show("Invalid new Party reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_newparty.Clear()
            txt_newparty.Focus()
        End If
    End Sub
End Class
