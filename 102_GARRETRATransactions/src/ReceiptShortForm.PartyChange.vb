' Loads one bill's figures into a row of the bills grid, lists that bill's earlier receipts in a
' second grid, and sets flags on matching rows of the in-memory DTABLE_BILLS table. It also runs a
' draggable panel for moving a bill to another party. In that panel the bill number is looked up
' when Enter is pressed, the new party is picked through an account lister as soon as its first
' character is typed, and OK confirms before calling UpdateBill. The methods share the grids,
' DTABLE_BILLS, the connection conn, _coid, _mnuType and the drag fields _mousedown and _mousepos.
' The ID fields keep their ids in each text box's Tag, where 0 means nothing is chosen.
Imports MySql.Data.MySqlClient
Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the first row returned by Services.GetBillDetails into row mRow of the bills grid. If
    ''' no row comes back, Rows(0) throws, and the user only sees a warning box.
    ''' </summary>
    Private Sub GetBillInfo(ByVal billid As Integer, ByVal mRow As Integer)
        Dim TempT As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            TempT = Services.GetBillDetails(billid, conn)
            flx_bills_entries(mRow, fcolbills.bamt) = TempT.Rows(0).Item("BAMT")
            flx_bills_entries(mRow, fcolbills.tds) = TempT.Rows(0).Item("TDS")
            flx_bills_entries(mRow, fcolbills.oldrec) = TempT.Rows(0).Item("T_RECD_AMT")
            flx_bills_entries(mRow, fcolbills.bremark) = TempT.Rows(0).Item("BREMARK")
            flx_bills_entries(mRow, fcolbills.taxamt) = TempT.Rows(0).Item("TAXBLE_AMT")
            flx_bills_entries(mRow, fcolbills.dcnote) = TempT.Rows(0).Item("DCNOTE")
            ' The RG column shows T_RG_AMT, or T_RG_PAID when that amount is zero, and the header
            ' in row 0 is relabelled to match. For example, T_RG_AMT 0 and T_RG_PAID 150 gives a
            ' cell of 150 headed "Total RG Paid". The header follows whichever bill was loaded
            ' last.
            If Val(TempT.Rows(0).Item("T_RG_AMT")) = 0 Then
                flx_bills_entries(mRow, fcolbills.rg) = TempT.Rows(0).Item("T_RG_PAID")
                flx_bills_entries(0, fcolbills.rg) = "Total RG Paid"
            Else
                flx_bills_entries(mRow, fcolbills.rg) = TempT.Rows(0).Item("T_RG_AMT")
                flx_bills_entries(0, fcolbills.rg) = "Total RG"
            End If
            ' A freshly loaded bill starts with no amount received in this entry.
            flx_bills_entries(mRow, fcolbills.recamt) = 0
            flx_bills_entries(mRow, fcolbills.pcs) = TempT.Rows(0).Item("PCS")
            flx_bills_entries(mRow, fcolbills.qty) = TempT.Rows(0).Item("QTY")
            flx_bills_entries(mRow, fcolbills.tot_al) = TempT.Rows(0).Item("T_TOT_AL")
            flx_bills_entries(mRow, fcolbills.bcd) = TempT.Rows(0).Item("BCD")
            ' The detail panel and the previous-receipts list are filled before the balance is
            ' taken, which is the last step for the row.
            ShowBillData(True, Val(flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.Billid)), flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bno))
            GetPreviousReceips(flx_bills_entries.Item(mRow, fcolbills.voucher), billid, flx_bills_entries.Item(mRow, fcolbills.rowid), flx_bills_entries(mRow, fcolbills.bno))
            flx_bills_entries(mRow, fcolbills.bal) = GetBillBalanceAmt()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetBillInfo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on success and on failure, so the table is always disposed and the wait cursor
            ' is always cleared.
            TempT.Dispose()
            Me.Cursor = Cursors.Default

        End Try
    End Sub
    ''' <summary>
    ''' Sets the fullpaid flag to "1" or "0" on every DTABLE_BILLS row that matches both billid and
    ''' rowid. If no row matches, nothing changes.
    ''' </summary>
    Private Sub Update_bill_Tble_FullPaid(ByVal pbillid As Integer, ByVal prowid As Integer, ByVal pFullpaid As Boolean)
        Dim r() As DataRow
        Try
            r = DTABLE_BILLS.Select("billid='" & pbillid & "' AND rowid='" & prowid & "'")
            For i As Integer = 0 To r.Length - 1 Step 1
                ' The flag is set to "1" or "0" from pFullpaid.
                If pFullpaid Then
                    r(i)("fullpaid") = "1"
                Else
                    r(i)("fullpaid") = "0"
                End If
                ' AcceptChanges is called on the whole table, so this edit is committed and any
                ' other pending edits in DTABLE_BILLS are committed with it. Afterwards the rows
                ' no longer report themselves as modified.
                r(i).Table.AcceptChanges()
            Next
        Catch ex As Exception
            ' Errors go to the shared Exceptions helper and are not rethrown, so callers cannot
            ' tell whether the flag was set.
            Exceptions(ex.Message, "Update_bill_Tble_FullPaid")

        Finally
            r = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Stores the text pJV in the billchanged column of the matching rows, using the same filter
    ''' and commit as Update_bill_Tble_FullPaid.
    ''' </summary>
    Private Sub Update_bill_Tble_Post_AS_JV(ByVal pbillid As Integer, ByVal prowid As Integer, ByVal pJV As String)
        Dim r() As DataRow
        Try
            r = DTABLE_BILLS.Select("billid='" & pbillid & "' AND rowid='" & prowid & "'")
            For i As Integer = 0 To r.Length - 1 Step 1
                r(i)("billchanged") = pJV
                r(i).Table.AcceptChanges()
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Update_bill_Tble_Post_AS_JV")

        Finally
            r = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds flx_old_recipts from Services.GetPreviousRecPay for one bill and totals the amounts
    ''' received. rowid and pbillid are stamped on every grid row so each receipt can be traced back
    ''' to its bills-grid row.
    ''' </summary>
    Private Sub GetPreviousReceips(ByVal currentEntry As Integer, ByVal pbillid As Integer, ByVal rowid As Integer, ByVal pbill As String)

        Dim mrow As Integer = 0, temptb As New DataTable, rttlAmt As Double = 0
        Try
            temptb = Services.GetPreviousRecPay(pbillid, conn, True, _coid)
            With flx_old_recipts
                ' Cutting the grid back to one row keeps only the header. Redraw stays off while
                ' the rows are added.
                .Rows.Count = 1
                .Redraw = False
                For Each row As DataRow In temptb.Rows
                    mrow = .Rows.Add.Index
                    ' The serial number is the grid row index padded to three digits, so row 7
                    ' shows "007".
                    .Item(mrow, fcolold.SrNo) = Format(mrow, "000")
                    .Item(mrow, fcolold.Vno) = row.Item("VoucherNo")
                    .Item(mrow, fcolold.Slip) = row.Item("SlipNo")
                    .Item(mrow, fcolold.RcvdDate) = row.Item("CH_DATE")
                    .Item(mrow, fcolold.ChqNo) = row.Item("CH_NO")
                    .Item(mrow, fcolold.BankName) = row.Item("BANK")
                    ' Amounts are shown and summed as absolute values. A stored REC_AMT of -200
                    ' shows as 200 and adds 200 to the total.
                    .Item(mrow, fcolold.RcvdAmt) = Math.Abs(row.Item("REC_AMT"))
                    .Item(mrow, fcolold.rowid) = rowid
                    .Item(mrow, fcolold.billid) = pbillid
                    .Item(mrow, fcolold.menutype) = row.Item("mnuType")
                    .Item(mrow, fcolold.coid) = row.Item("CompanyID")
                    .Item(mrow, fcolold.current) = row.Item("VoucherNo")
                    ' A receipt is shown in red only when it matches both the current voucher
                    ' number and this form's menu type. Every other receipt is shown in black.
                    If currentEntry = row.Item("VoucherNo") And row.Item("mnuType") = _mnuType Then
                        .Rows(mrow).StyleNew.ForeColor = Color.Red
                    Else
                        .Rows(mrow).StyleNew.ForeColor = Color.Black
                    End If
                    rttlAmt += Val(Math.Abs(row.Item("REC_AMT")))

                Next
                .Redraw = True
            End With
            ' If the fill fails partway, this label keeps its old text and the grid may hold only
            ' some of the rows.
            lbl_previous.Text = "Previous Receipts of Bill " & pbill & " [ Total " & rttlAmt.ToString(COMPANY_DESIMALS_FORMAT) & " ]"
        Catch ex As Exception
            Exceptions(ex.Message, "GetPreviousReceips")
        Finally
            ' Redraw is turned back on even after an error, so the grid is never left frozen.
            flx_old_recipts.Redraw = True
        End Try
    End Sub
    ''' <summary>
    ''' Draws silver rules level with each section heading, 8 pixels below the label's top. Each
    ''' rule starts 2 pixels after the label and runs to the next label or to GroupBox1's width.
    ''' </summary>
    Private Sub recshrtfrm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawLine(Pens.Silver, lbl_bills.Left + lbl_bills.Width + 2, lbl_bills.Top + 8, lbl_lstbillal.Left, lbl_bills.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_lstbillal.Left + lbl_lstbillal.Width + 2, lbl_lstbillal.Top + 8, GroupBox1.Width, lbl_lstbillal.Top + 8)

        e.Graphics.DrawLine(Pens.Silver, lbl_previous.Left + lbl_previous.Width + 2, lbl_previous.Top + 8, lbl_receips.Left - 5, lbl_previous.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_receips.Left + lbl_receips.Width + 2, lbl_receips.Top + 8, GroupBox1.Width, lbl_receips.Top + 8)

    End Sub
    ''' <summary>
    ''' Finds the flx_main row whose rowid column holds rowid, searching from row 1. If the party in
    ''' the bills-grid row differs from that row's party, the new party id and name are copied up
    ''' into flx_main.
    ''' </summary>
    Private Sub ChangeParentParty(ByVal rowid As Integer, ByVal mrow As Integer)
        Dim rIndex As Integer = 0
        Try
            With flx_main
                rIndex = .FindRow(CStr(rowid), 1, fcolMain.rowid, False, True, False)
                ' FindRow gives a negative index when nothing matches. That case is reported
                ' through Exceptions and nothing is changed.
                If rIndex > 0 Then
                    'check if the new and older partyid
                    If Val(flx_bills_entries.GetDataDisplay(mrow, fcolbills.partyid)) <> Val(flx_main.GetDataDisplay(rIndex, fcolMain.partyid)) Then
                        MessageBox.Show("Party has been changed. Receipt master entry will be changed with new Party.", My.Application.Info.Title & " - Party has been changed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Item(rIndex, fcolMain.partyid) = flx_bills_entries.GetDataDisplay(mrow, fcolbills.partyid)
                        .Item(rIndex, fcolMain.Party) = flx_bills_entries.GetDataDisplay(mrow, fcolbills.party)
                    End If
                Else
                    Exceptions("Row ID not found", "ChangeParentParty")
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeParentParty")
        End Try
    End Sub
    Private Sub flx_bills_entries_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_bills_entries.AfterRowColChange
        Try
            ' SetFirstRecSelected runs only when the cursor moves to a different data row. Moves
            ' onto the header row or between columns of the same row are ignored. Any error here
            ' is silently dropped.
            If e.NewRange.r1 > 0 Then
                If e.NewRange.r1 <> e.OldRange.r1 Then
                    SetFirstRecSelected(e.NewRange.r1)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub flx_bills_entries_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills_entries.BeforeEdit
        ' These five columns can't be edited in the grid, while every other column can.
        If e.Col = fcolbills.party Or e.Col = fcolbills.tds Or e.Col = fcolbills.bal Or e.Col = fcolbills.chqbal Or e.Col = fcolbills.recamt Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides the party-change panel.
    ''' </summary>
    Private Sub ShowPartyChangeWind(ByVal mShow As Boolean)
        Try
            If mShow Then
                ' The panel sits 40 pixels below the top of flx_main and is centred across its
                ' width. For example, a grid 800 wide and a panel 300 wide gives Left = 250.
                pnl_chbill.Top = flx_main.Top + 40
                pnl_chbill.Left = (flx_main.Width - pnl_chbill.Width) / 2
                pnl_chbill.Visible = True
                pnl_chbill.BringToFront()
                txt_billno.Focus()
            Else
                ' Hiding clears every field and sets each Tag back to 0, so a later OK can't reuse
                ' a party chosen earlier.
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
    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' The same button either clears the fields for another bill or closes the panel, depending
        ' on its caption.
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
    Private Sub pnl_chbill_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_chbill.MouseDown
        ' Stores where inside the panel the mouse was pressed, so the drag can keep that point
        ' under the cursor.
        _mousedown = True
        _mousepos = New Point(e.X, e.Y)
    End Sub
    Private Sub pnl_chbill_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_chbill.MouseMove
        If _mousedown Then
            ' The offset from the grab point, in panel coordinates, is converted to screen and
            ' then to form client coordinates. For example, a grab at (10,5) with the mouse now at
            ' (30,5) moves the panel 20 pixels right.
            pnl_chbill.Location = Me.PointToClient(pnl_chbill.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
        End If
    End Sub
    Private Sub pnl_chbill_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_chbill.MouseUp
        _mousedown = False
    End Sub
    Private Sub txt_billno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_billno.KeyPress
        ' Esc (27) acts as the Cancel button. Enter (13) looks up the typed bill number.
        If Asc(e.KeyChar) = 27 Then
            btn_cancel.PerformClick()
        End If
        If Asc(e.KeyChar) = 13 Then
            GetBillParty(txt_billno.Text)
        End If
    End Sub
    Private Sub txt_newparty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_newparty.KeyPress
        If Asc(e.KeyChar) = 27 Then
            btn_cancel.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Fills the bill and current-party fields from Services.SearchBill. No match clears the bill
    ''' field, one match fills the fields directly, and several matches open the account lister with
    ''' the typed text.
    ''' </summary>
    Private Sub GetBillParty(ByVal pbill As String)
        Dim tb As New DataTable
        Try
            tb = Services.SearchBill(pbill, RaldaDor.Services.Fetch.BillTypes.SaleBill, RaldaDor.Services.BillEnum.Pending, _coid, conn).Tables(0)
            If tb.Rows.Count = 0 Then
                MessageBox.Show("Referred Bill, " & pbill & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_billno.Clear()
                txt_billno.Tag = 0
            ElseIf tb.Rows.Count = 1 Then
                For Each row As DataRow In tb.Rows
                    txt_billno.Text = row.Item("Bill")
                    ' Each Tag keeps the id that goes with its text.
                    txt_billno.Tag = row.Item("BillTransID")
                    txt_cparty.Text = row.Item("AcName")
                    txt_cparty.Tag = row.Item("AccTransID")
                    txt_pcode.Text = row.Item("accode")
                Next
                txt_newparty.Focus()
            Else
                Dim temptb As New DataTable
                With New accountLister.listerfrm
                    Try
                        temptb = .LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.rcptBills, txt_billno.Text, COMPANY_DESIMALS_FORMAT, _coid, conn, 0, , accountLister.listerfrm.BillEnum.RecBills, , accountLister.listerfrm.BillStatEnum.AS_ALL, , , _AcYear)
                        ' If the lister returns several rows, the last one wins. If it returns
                        ' none, the fields are left as typed, but focus still moves to the
                        ' new-party box.
                        For Each row As DataRow In temptb.Rows
                            ' The lister's column names differ from SearchBill's: "billid",
                            ' "account" and "TrnasID" take the place of "BillTransID", "AcName"
                            ' and "AccTransID".
                            txt_billno.Text = row.Item("Bill")
                            txt_billno.Tag = row.Item("billid")
                            txt_cparty.Text = row.Item("account")
                            txt_cparty.Tag = row.Item("TrnasID")
                            txt_pcode.Text = row.Item("accode")
                        Next
                        txt_newparty.Focus()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Finally
                        temptb.Dispose()
                        ' The lister form and its table are disposed whether or not loading
                        ' succeeded.
                        .Dispose()
                    End Try
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillParty")
        Finally
            tb.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the sub-account lister filtered by pPartyName. If loading throws, the empty table
    ''' created at the start is returned, so callers always get a table to loop over.
    ''' </summary>
    Private Function ShowPartyLister(ByVal pPartyName As String) As DataTable
        Dim temptb As New DataTable
        With New accountLister.listerfrm
            Try
                Me.Cursor = Cursors.WaitCursor
                temptb = .LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.SubAccount, pPartyName, COMPANY_DESIMALS_FORMAT, _coid, conn, , , , , , , , _AcYear)
            Catch ex As Exception
                Exceptions(ex.Message, "ShowPartyLister")
            Finally
                .Dispose()
                Me.Cursor = Cursors.Default
            End Try
        End With
        Return temptb
    End Function
    Private Sub txt_newparty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_newparty.TextChanged
        ' The lister opens only when the box holds exactly one character, which is normally right
        ' after the first keystroke.
        If txt_newparty.Text.Length = 1 Then
            ' The Tag is reset before the lister runs, so if the lister is closed without a pick,
            ' the Tag stays 0 and the box is cleared.
            txt_newparty.Tag = 0
            For Each row As DataRow In ShowPartyLister(txt_newparty.Text).Rows
                txt_newparty.Tag = row.Item("TrnasID")
                txt_newparty.Text = row.Item("Account")
                txt_newpartycode.Text = row.Item("accode")
            Next
            If Val(txt_newparty.Tag) > 0 Then
                ' Once a party is picked, a simulated Tab moves focus to the next control.
                SendKeys.Send("{TAB}")
            Else
                txt_newparty.Clear()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Changes the bill only after a new party has been picked through the lister (Tag above 0) and
    ''' the user has confirmed. UpdateBill decides whether the change succeeded.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        If Val(txt_newparty.Tag) > 0 Then
            If MessageBox.Show("Are you sure you want to change this Bill, " & txt_billno.Text & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If UpdateBill() Then
                    ' Answering Yes clears the fields for another bill and keeps the panel open.
                    ' Answering No closes the panel and puts the cursor on the BillNo column of
                    ' flx_main.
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
            ' A name typed without choosing from the lister leaves the Tag at 0 and ends up here.
            MessageBox.Show("Invalid new Party reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_newparty.Clear()
            txt_newparty.Focus()
        End If
    End Sub
End Class
