' Fills one row of the bills grid from a bill's stored details and shows that bill's earlier
' payments in a second grid. It also keeps the in-memory bill table's flags in step and runs a
' draggable panel for moving a pending sale bill to another party. GetBillInfo drives the first
' part: it reads the bill, falls back to the ledger's TDS postings when the stored TDS is zero,
' and loads the earlier payments before the balance cell is set. The panel's bill number is looked
' up on Enter and the new party on its first typed letter, with Tags holding the chosen ids and 0
' meaning none. The drag state in _mousedown and _mousepos is shared by the three panel mouse
' handlers.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only Rows(0) of the bill details, so an empty result throws there; the message box
    ''' reports it and the row stays partly filled. The Finally block still disposes the table and
    ''' restores the cursor.
    ''' </summary>
    Private Sub GetBillInfo(ByVal billid As Integer, ByVal mRow As Integer)
        Dim _DT As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            _DT = Services.GetBillDetails(billid, conn)
            'Bill Amount
            flx_bills_entries.Item(mRow, fcolbills.bamt) = _DT.Rows(0).Item("BAMT")
            'TDS
            If Val(_DT.Rows(0).Item("TDS")) = 0 Then
                'Total TDS
                flx_bills_entries.Item(mRow, fcolbills.tds) = GetTDSFromGARRETRA(billid)
            Else
                flx_bills_entries.Item(mRow, fcolbills.tds) = _DT.Rows(0).Item("TDS")
            End If
            ' Called right after the TDS cell is written, so the total includes this row's new
            ' value.
            CalculateTotalTDS()
            'Old Amount
            flx_bills_entries.Item(mRow, fcolbills.oldrec) = _DT.Rows(0).Item("T_RECD_AMT")
            flx_bills_entries.Item(mRow, fcolbills.dcnote) = _DT.Rows(0).Item("DCNOTE")
            'PRG
            If Val(_DT.Rows(0).Item("T_RG_AMT")) = 0 Then
                flx_bills_entries.Item(mRow, fcolbills.rg) = _DT.Rows(0).Item("T_RG_PAID")
                flx_bills_entries.Item(0, fcolbills.rg) = "Total PRG Paid"
            Else
                flx_bills_entries.Item(mRow, fcolbills.rg) = _DT.Rows(0).Item("T_RG_AMT")
                flx_bills_entries.Item(0, fcolbills.rg) = "Total PRG"
            End If
            'Receivable Amount
            flx_bills_entries.Item(mRow, fcolbills.recamt) = 0
            'Pcs
            flx_bills_entries.Item(mRow, fcolbills.pcs) = _DT.Rows(0).Item("PCS")
            'Qty
            flx_bills_entries.Item(mRow, fcolbills.qty) = _DT.Rows(0).Item("QTY")
            'Tot Al
            flx_bills_entries.Item(mRow, fcolbills.tot_al) = _DT.Rows(0).Item("T_TOT_AL")
            'BCD
            flx_bills_entries.Item(mRow, fcolbills.bcd) = _DT.Rows(0).Item("BCD")

            'Old Payment
            GetPreviousPayments(flx_bills_entries.Item(mRow, fcolbills.voucher), billid, flx_bills_entries.Item(mRow, fcolbills.rowid), flx_bills_entries.Item(mRow, fcolbills.bno))

            'Balance
            flx_bills_entries.Item(mRow, fcolbills.bal) = GetBillBalanceAmt()

            ShowBillInf(True, billid)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetBillInfo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _DT.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns the absolute credit minus debit of the first matching ledger row of type 1 whose
    ''' add/less code has TDS behaviour. For example, cramount 0 and dramount 150 give 150. Any
    ''' further matching rows are ignored, and it returns 0 when nothing matches or the query fails.
    ''' </summary>
    Private Function GetTDSFromGARRETRA(ByVal billid As Integer) As Double
        Dim _Amt As Double = 0
        Dim _Str As String = ""
        Dim _Dt As New DataTable
        Try
            _Str = "select abs(garretra.cramount-garretra.dramount) as amt from garretra inner join addless_master on (addless_master.TrnasID=garretra.alcode and addless_master.ALBehavior='TDS') where" _
             & " (garretra.alcode>0) and (garretra.billid=" & billid & ") and (garretra.RecType=1);"
            _Dt = Services.ExecuteQuery(_Str, conn).Tables(0)

            If _Dt.Rows.Count > 0 Then
                _Amt = Val(_Dt.Rows(0).Item("amt"))

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetTDSFromGARRETRA", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _Dt.Dispose()
        End Try
        Return _Amt
    End Function
    ''' <summary>
    ''' Filters DTABLE_BILLS on billid and rowid together, so only rows of that bill entry are
    ''' changed; with no match the loop does nothing. The flag is stored as the text "1" or "0".
    ''' </summary>
    Private Sub Update_bill_Tble_FullPaid(ByVal pbillid As Integer, ByVal prowid As Integer, ByVal pFullpaid As Boolean)
        Dim drRows As DataRow() = Nothing
        Try
            drRows = DTABLE_BILLS.Select("billid='" & pbillid & "' AND rowid='" & prowid & "'")
            For a As Integer = 0 To drRows.Length - 1
                ' The flag is set to "1" or "0" from pFullpaid.
                If pFullpaid Then
                    drRows(a).Item("fullpaid") = "1"
                Else
                    drRows(a).Item("fullpaid") = "0"
                End If
                ' AcceptChanges works on the whole table, so every pending row change in
                ' DTABLE_BILLS is committed, not only this row.
                drRows(a).Table.AcceptChanges()

            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Update_bill_Tble_FullPaid")
        Finally
            drRows = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same billid and rowid match as Update_bill_Tble_FullPaid, but writes pJV into
    ''' billchanged and commits the table the same way.
    ''' </summary>
    Private Sub Update_bill_Tble_Post_AS_JV(ByVal pbillid As Integer, ByVal prowid As Integer, ByVal pJV As String)
        Dim drRows As DataRow() = Nothing
        Try
            drRows = DTABLE_BILLS.Select("billid='" & pbillid & "' AND rowid='" & prowid & "'")
            For a As Integer = 0 To drRows.Length - 1
                drRows(a).Item("billchanged") = pJV
                drRows(a).Table.AcceptChanges()

            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Update_bill_Tble_Post_AS_JV")
        Finally
            drRows = Nothing
        End Try
    End Sub
    Private Sub GetPreviousPayments(ByVal currentEntry As Integer, ByVal pbillid As Integer, ByVal rowid As Integer, ByVal pbill As String)
        Dim _Row As Integer = 0
        Dim _DT As New DataTable
        Dim _AMT As Double = 0
        With flx_old_recipts
            Try
                ' Leaves before the grid is cleared, so a zero bill id keeps the rows already
                ' shown; the Finally block still turns redraw back on.
                If pbillid = 0 Then Exit Sub
                _DT = Services.GetPreviousRecPay(pbillid, conn, False, _coid)
                ' Keeps only the header row before refilling.
                .Rows.Count = 1
                .Redraw = False
                For Each r As DataRow In _DT.Rows
                    _Row = .Rows.Add.Index
                    ' The serial is the grid row index padded to three digits, for example 001.
                    .Item(_Row, fcolold.SrNo) = Format(_Row, "000")
                    .Item(_Row, fcolold.Vno) = r.Item("VoucherNo")
                    .Item(_Row, fcolold.Slip) = r.Item("SlipNo")
                    .Item(_Row, fcolold.RcvdDate) = r.Item("CH_DATE")
                    .Item(_Row, fcolold.ChqNo) = r.Item("CH_NO")
                    .Item(_Row, fcolold.BankName) = r.Item("BANK")
                    ' Shown as an absolute value so every payment appears positive whatever its
                    ' stored sign.
                    .Item(_Row, fcolold.RcvdAmt) = Math.Abs(r.Item("PAY_AMT"))
                    .Item(_Row, fcolold.rowid) = rowid
                    .Item(_Row, fcolold.billid) = pbillid
                    .Item(_Row, fcolold.menutype) = r.Item("mnuType")
                    .Item(_Row, fcolold.coid) = r.Item("CompanyID")
                    .Item(_Row, fcolold.current) = r.Item("VoucherNo")
                    ' Red marks the payment made by the voucher now being edited, which needs both
                    ' the voucher number and the menu type to match; all other rows are black.
                    If currentEntry = r.Item("VoucherNo") And r.Item("mnuType") = _mnuType Then
                        .Rows(_Row).StyleNew.ForeColor = Color.Red
                    Else
                        .Rows(_Row).StyleNew.ForeColor = Color.Black
                    End If
                    ' Running total of absolute amounts; for example, -500 and 250 give 750 in the
                    ' label.
                    _AMT += Val(Math.Abs(r.Item("PAY_AMT")))

                Next

                .Redraw = True
                lbl_previous.Text = "Previous Payments of Bill " & pbill & " [ Total " & _AMT.ToString(COMPANY_DESIMALS_FORMAT) & " ]"

            Catch ex As Exception

                Exceptions(ex.Message, "GetPreviousPayments")
            Finally
                .Redraw = True

            End Try
        End With
    End Sub
    ''' <summary>
    ''' Draws silver rules at each caption's mid-height, starting 2 px right of the label; the
    ''' middle rule stops 5 px before lbl_receips.
    ''' </summary>
    Private Sub recshrtfrm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawLine(Pens.Silver, lbl_bills.Left + lbl_bills.Width + 2, lbl_bills.Top + 8, GroupBox1.Width, lbl_bills.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_previous.Left + lbl_previous.Width + 2, lbl_previous.Top + 8, lbl_receips.Left - 5, lbl_previous.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_receips.Left + lbl_receips.Width + 2, lbl_receips.Top + 8, GroupBox1.Width, lbl_receips.Top + 8)
    End Sub
    ''' <summary>
    ''' Finds the main-grid row whose rowid matches, searching from row 1. The check for a result
    ''' above 0 rules out both a miss and the header row.
    ''' </summary>
    Private Sub ChangeParentParty(ByVal rowid As Integer, ByVal mrow As Integer)
        Dim _parent As Integer = 0
        Try
            With flx_main
                _parent = .FindRow(rowid, 1, fcolMain.rowid, False, True, False)
                If _parent > 0 Then
                    ' Party ids are compared through Val, so blank cells count as 0. When they
                    ' differ, the user is told and the new id and name are copied into the main
                    ' row.
                    If Val(flx_bills_entries.GetDataDisplay(mrow, fcolbills.partyid)) <> Val(.GetDataDisplay(_parent, fcolMain.partyid)) Then
                        MessageBox.Show("Party has been changed. Payment master entry will be changed with new Party.", My.Application.Info.Title & " - Party has been changed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Item(_parent, fcolMain.partyid) = flx_bills_entries.GetDataDisplay(mrow, fcolbills.partyid)
                        .Item(_parent, fcolMain.Party) = flx_bills_entries.GetDataDisplay(mrow, fcolbills.party)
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
            ' Acts only when the current row moves to a different data row; column-only moves and
            ' the header are skipped, and any error is silently ignored.
            If e.NewRange.r1 > 0 Then
                If e.NewRange.r1 <> e.OldRange.r1 Then
                    SetFirstRecSelected(e.NewRange.r1)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub flx_bills_entries_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills_entries.BeforeEdit
        ' These columns are read-only in the grid because their edit is cancelled before it
        ' starts.
        If e.Col = fcolbills.party Or e.Col = fcolbills.bal Or e.Col = fcolbills.chqbal Or e.Col = fcolbills.recamt Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Shown: the panel is placed 40 px below the main grid's top and centred on the grid's width.
    ''' Hidden: every field is cleared and each Tag reset to 0, meaning no selection.
    ''' </summary>
    Private Sub ShowPartyChangeWind(ByVal mShow As Boolean)
        Try
            If mShow Then
                pnl_chbill.Top = flx_main.Top + 40
                pnl_chbill.Left = ((flx_main.Width - pnl_chbill.Width) / 2)
                pnl_chbill.Visible = True
                pnl_chbill.BringToFront()
                txt_billno.Focus()
            Else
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
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' The button's caption picks the action: "&Cancel" resets the fields and keeps the panel
        ' open for another bill, while any other caption closes it.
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
        _mousedown = True
        _mousepos = New Point(e.X, e.Y)
    End Sub
    Private Sub pnl_chbill_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_chbill.MouseMove
        If _mousedown Then
            ' Converts the panel-relative movement to screen and back to form coordinates, so the
            ' panel moves by the distance from the grab point. For example, grabbed at (10,10) and
            ' moved to (15,12), it shifts 5 right and 2 down.
            pnl_chbill.Location = PointToClient(pnl_chbill.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
        End If
    End Sub
    Private Sub pnl_chbill_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_chbill.MouseUp
        _mousedown = False
    End Sub
    Private Sub txt_billno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_billno.KeyPress
        ' Escape goes through the cancel button, so its caption rule applies.
        If Asc(e.KeyChar) = Keys.Escape Then
            btn_cancel.PerformClick()
        End If
        If Asc(e.KeyChar) = Keys.Enter Then
            GetBillParty(txt_billno.Text)
        End If
    End Sub
    Private Sub txt_newparty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_newparty.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then
            btn_cancel.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Searches pending sale bills only. No result clears the entry, one result fills the fields
    ''' directly, and several open a lister. The lister's columns are named differently (billid,
    ''' account, TrnasID), so the two branches read different fields.
    ''' </summary>
    Private Sub GetBillParty(ByVal pbill As String)
        Dim _DT As New DataTable
        Try
            _DT = Services.SearchBill(pbill, RaldaDor.Services.Fetch.BillTypes.SaleBill, RaldaDor.Services.BillEnum.Pending, _coid, conn).Tables(0)
            If _DT.Rows.Count = 0 Then
                MessageBox.Show("Referred Bill, " & pbill & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_billno.Clear()
                txt_billno.Tag = 0
            ElseIf _DT.Rows.Count = 1 Then
                For Each rcol As DataRow In _DT.Rows
                    txt_billno.Text = rcol.Item("Bill")
                    txt_billno.Tag = rcol.Item("BillTransID")
                    txt_cparty.Text = rcol.Item("AcName")
                    txt_cparty.Tag = rcol.Item("AccTransID")
                    txt_pcode.Text = rcol.Item("accode")
                Next
                txt_newparty.Focus()
            Else
                Dim _List As New DataTable
                Dim lstLister As New accountLister.listerfrm
                Try
                    _List = lstLister.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.Bills, txt_billno.Text, COMPANY_DESIMALS_FORMAT, _coid, conn, 0, "", accountLister.listerfrm.BillEnum.All, "", accountLister.listerfrm.BillStatEnum.All, False, False, _AcYear, False, False, False)
                    ' If the lister returns several rows, the last one wins; focus moves to the
                    ' new party box even when nothing was picked.
                    For Each rcol As DataRow In _List.Rows
                        txt_billno.Text = rcol.Item("Bill")
                        txt_billno.Tag = rcol.Item("billid")
                        txt_cparty.Text = rcol.Item("account")
                        txt_cparty.Tag = rcol.Item("TrnasID")
                        txt_pcode.Text = rcol.Item("accode")
                    Next
                    txt_newparty.Focus()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    _List.Dispose()
                    lstLister.Dispose()
                End Try
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillParty")
        Finally
            _DT.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' On failure the error is reported and the table is returned as it stands, which is empty if
    ''' LoadLister never returned.
    ''' </summary>
    Private Function ShowPartyLister(ByVal pPartyName As String) As DataTable
        Dim _dt As New DataTable
        Dim lstParty As New accountLister.listerfrm
        Try
            Cursor = Cursors.WaitCursor
            _dt = lstParty.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.Parties, pPartyName, COMPANY_DESIMALS_FORMAT, _coid, conn, 0, "", accountLister.listerfrm.BillEnum.None, "", accountLister.listerfrm.BillStatEnum.All, False, False, _AcYear, False, False, False)
        Catch ex As Exception
            Exceptions(ex.Message, "ShowPartyLister")
        Finally
            lstParty.Dispose()
            Cursor = Cursors.Default
        End Try
        Return _dt
    End Function
    Private Sub txt_newparty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_newparty.TextChanged
        ' Runs only when the text is exactly one character, normally the first letter typed, and
        ' opens the party lister with it. The last returned row is kept.
        If txt_newparty.Text.Length = 1 Then
            txt_newparty.Tag = 0
            For Each row As DataRow In ShowPartyLister(txt_newparty.Text).Rows
                txt_newparty.Tag = row.Item("TrnasID")
                txt_newparty.Text = row.Item("Account")
                txt_newpartycode.Text = row.Item("accode")
            Next
            ' A chosen party moves focus on with a Tab keystroke; otherwise the box is cleared,
            ' and the zero-length text raises TextChanged again without effect.
            If Val(txt_newparty.Tag) > 0 Then
                SendKeys.Send("{TAB}")
            Else
                txt_newparty.Clear()
            End If
        End If
    End Sub

End Class
