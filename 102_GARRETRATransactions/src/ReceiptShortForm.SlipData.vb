' Fills the receipt form's grids and in-memory tables from the database, and appends new rows to
' those grids. LoadSlipData reads every recdtrn record for the slip number in txt_Slip, rebuilds
' flx_main with one row per record, and calls LoadVoucher for each row, which sorts that row's
' voucher entries by TypeID. SetDataTable must have run first, because it gives DTABLE_BILLS and
' DTBLE_RECEIPTS one string column for each grid column. InsertNewRowAtLast adds rows to the main,
' bills or receipt grid, copying defaults from the previous row or the current main row. Errors go
' to Exceptions with the routine's name instead of being raised.
Imports GARRETRA.Transactions.Classes.Voucher_and_Reports
Imports GARRETRA.BusLogic.GridValidator
Imports GARRETRA.BusLogic.GridPrinter
Imports GARRETRA.BusLogic.CoreLogic


Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

#Region "FLEX COLUMN CLASSES"
#End Region

#Region "User Defined Funtions"
    ''' <summary>
    ''' Shows a bill's details in row 1 of flx_billdata. It does nothing when mshow is False or
    ''' billid is 0. If the query returns several rows, each one overwrites row 1, so the last row
    ''' is what stays on screen.
    ''' </summary>
    Private Sub ShowBillData(ByVal mshow As Boolean, Optional ByVal billid As Int32 = 0, Optional ByVal billno As String = "")
        Dim dt As New DataTable
        Try
            If mshow Then
                ' Exit Sub here still runs the Finally block, so dt is disposed.
                If billid = 0 Then Exit Sub
                dt = Services.GetBillDetails(billid, conn)
                With flx_billdata
                    ' Drawing is turned off while the cells are written one by one and turned back
                    ' on after the loop.
                    .Redraw = False
                    If dt.Rows.Count > 0 Then
                        For Each dr As DataRow In dt.Rows
                            .Item(1, fcolbdata.vhno) = dr("VoucherNo")
                            .Item(1, fcolbdata.bdt) = dr("B_DATE")
                            ' Days is not read from the bill record. It is copied from the current
                            ' row of flx_bills_entries.
                            .Item(1, fcolbdata.days) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.days)
                            .Item(1, fcolbdata.dhara) = dr("Dhara")
                            .Item(1, fcolbdata.paydays) = dr("PayDays")
                            .Item(1, fcolbdata.duedt) = dr("duedate")
                            .Item(1, fcolbdata.pcs) = dr("PCS")
                            ' Val makes the value numeric before formatting. For example, "12.5"
                            ' becomes "12.500", and text without a leading number becomes "0.000".
                            .Item(1, fcolbdata.qty) = Val(dr("QTY")).ToString("0.000")
                            .Item(1, fcolbdata.nocases) = dr("NOCASE")
                            .Item(1, fcolbdata.transport) = dr("TRANSPORT")
                            .Item(1, fcolbdata.terms) = dr("TERMS")
                            .Item(1, fcolbdata.remark) = dr("Remarks")
                        Next
                    End If
                    .Redraw = True
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowBillData")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reset removes all rows and columns first, so calling this again does not add a column name
    ''' twice, which DataTable would reject. Column order and names follow the grids, including
    ''' column 0.
    ''' </summary>
    Private Sub SetDataTable()
        Try
            With DTABLE_BILLS
                .Reset()
                For i = 0 To flx_bills_entries.Cols.Count - 1
                    .Columns.Add(flx_bills_entries.Cols(i).Name, GetType(String))
                Next
            End With
            With DTBLE_RECEIPTS
                .Reset()
                For i = 0 To flx_rec_entry.Cols.Count - 1
                    .Columns.Add(flx_rec_entry.Cols(i).Name, GetType(String))
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetDataTable")
        End Try
    End Sub

    ''' <summary>
    ''' The flx argument is only used to choose the branch by its name, compared case-insensitively.
    ''' Rows are then added to the form's own grid fields. The Finally block always recalculates
    ''' serial numbers and totals and resets the cursor, even when validation blocks the new row.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal prowid As Int32)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_main".ToUpper
                    With flx_main
                        ' A count above 1 means at least one data row exists below row 0, which
                        ' LoadSlipData keeps as the heading by setting Rows.Count = 1.
                        If .Rows.Count > 1 Then
                            ' A new row is added only after the current main entries pass
                            ' validation.
                            If ValidateMainEntry(0) Then
                                .Row = .Rows.Add.Index
                                ' The serial number comes from the row index, so row 3 shows
                                ' "003".
                                .Item(.Row, fcolMain.SrNo) = Format(.Row, "000")
                                ' The row id is one more than the previous row's. A previous "4"
                                ' gives 5, and an empty value counts as 0 and gives 1.
                                .Item(.Row, fcolMain.rowid) = Val(.Item(.Row - 1, fcolMain.rowid)) + 1
                                .Item(.Row, fcolMain.BillNo) = .Item(.Row - 1, fcolMain.BillNo)
                                .Item(.Row, fcolMain.Party) = .Item(.Row - 1, fcolMain.Party)
                                .Item(.Row, fcolMain.partyid) = .Item(.Row - 1, fcolMain.partyid)
                                .Item(.Row, fcolMain.dates) = .GetDataDisplay(.Row - 1, fcolMain.dates)
                                .Item(.Row, fcolMain.bank) = .GetDataDisplay(.Row - 1, fcolMain.bank)
                                ' Voucher and oldVoucher get the same number, the same pairing
                                ' that LoadSlipData uses for stored rows.
                                Dim novch As Int32 = GenerateVoucher()
                                .Item(.Row, fcolMain.voucher) = novch
                                .Item(.Row, fcolMain.oldVoucher) = novch
                                msk_dt.Text = .Item(.Row, fcolMain.dates)
                                .Col = fcolMain.BillNo
                            End If
                        Else
                            ' The first data row copies nothing: its row id is 1, its voucher is
                            ' new, and its date comes from DateMaskedBox.
                            .Row = .Rows.Add.Index
                            .Item(.Row, fcolMain.SrNo) = Format(.Row, "000")
                            .Item(.Row, fcolMain.rowid) = 1
                            .Item(.Row, fcolMain.voucher) = GenerateVoucher()
                            .Item(.Row, fcolMain.oldVoucher) = .GetDataDisplay(.Row, fcolMain.voucher)
                            .Item(.Row, fcolMain.dates) = DateMaskedBox.Text
                            .Col = fcolMain.BillNo
                        End If
                        ' EditMode is set to False after adding a row, while LoadSlipData sets it
                        ' to True after loading a stored slip.
                        EditMode = False
                        lbl_previous.Text = "Previous Receipts"
                        lbl_receips.Text = "Receipts Entries"
                        .Focus()
                    End With
                Case "flx_bills_entries".ToUpper
                    With flx_bills_entries
                        ' Both branches need ValidatebillEntry to pass. The column move and focus
                        ' below happen either way.
                        If ValidatebillEntry() Then
                            ' Later bill rows start with a blank bill number. Only the first bill
                            ' row takes the bill number of the current main row.
                            If .Rows.Count > 1 Then
                                .Row = .Rows.Add.Index
                                .Item(.Row, fcolbills.srno) = Format(.Row, "000")
                                .Item(.Row, fcolbills.rowid) = prowid
                                .Item(.Row, fcolbills.party) = flx_main.GetDataDisplay(flx_main.Row, fcolMain.Party)
                                .Item(.Row, fcolbills.partyid) = flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid)
                                .Item(.Row, fcolbills.bno) = ""
                                ' The cheque balance is worked out from the current row of
                                ' flx_main.
                                .Item(.Row, fcolbills.chqbal) = GetChequeBalance(flx_main.Row)
                                .Item(.Row, fcolbills.Billid) = 0
                            Else
                                .Row = .Rows.Add.Index
                                .Item(.Row, fcolbills.srno) = Format(.Row, "000")
                                .Item(.Row, fcolbills.rowid) = prowid
                                .Item(.Row, fcolbills.party) = flx_main.GetDataDisplay(flx_main.Row, fcolMain.Party)
                                .Item(.Row, fcolbills.partyid) = flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid)
                                .Item(.Row, fcolbills.bno) = flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo)
                                .Item(.Row, fcolbills.chqbal) = GetChequeBalance(flx_main.Row)
                                .Item(.Row, fcolbills.Billid) = 0

                            End If
                            .Item(.Row, fcolbills.bill_AL_Post_JV) = "YES"
                        End If
                        .Col = fcolbills.bno
                        .Focus()
                    End With
                ' Any grid name not matched above is treated as the receipt entry grid,
                ' flx_rec_entry.
                Case Else
                    If ValidateRecpEntry() Then
                        With flx_rec_entry
                            .Row = .Rows.Add.Index
                            .Item(.Row, fcolentry.srno) = Format(.Row, "000")
                            .Item(.Row, fcolentry.rowid) = prowid
                            .Item(.Row, fcolentry.Billid) = GetBillid()
                            .Item(.Row, fcolentry.types) = "RECEIPT"
                            .Col = fcolentry.types
                            .Focus()
                        End With
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            SetGrdSrNosAndTotals()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the value that Services.GetMaxNo gives for the slip column of recdtrn, limited to
    ''' the current _mnuType and _coid. If that call fails, the error is reported and 0 is returned.
    ''' </summary>
    Private Function GenerateSlipNo() As Integer
        Dim pslipno As Integer = 0
        Try
            pslipno = Services.GetMaxNo("recdtrn", "slip", "mnuType=" & _mnuType & " AND CompanyID=" & _coid, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateSlipNo")
        End Try
        Return pslipno
    End Function

    ''' <summary>
    ''' Works like GenerateSlipNo but on the VoucherNo column. It returns 0 if the lookup fails.
    ''' </summary>
    Private Function GenerateVoucher() As Integer
        Dim pVoucherNo As Integer = 0
        Try
            pVoucherNo = Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & _mnuType & " AND CompanyID=" & _coid, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateVoucher")
        End Try
        Return pVoucherNo
    End Function

    ''' <summary>
    ''' Returns True only when matching records were found and loaded. It returns False when nothing
    ''' matches, when the user declines, or when an error occurs.
    ''' </summary>
    Private Function LoadSlipData(Optional ByVal pconfirm As Boolean = True) As Boolean
        Dim status As Boolean = False
        Dim dt As New DataTable
        Dim Mainqry As String = ""
        Dim I As Int32 = 0
        Try
            ' accountmaster is joined twice, once as MENU_AC for the menu account and once as
            ' PARTY_AC for the party. Because these are inner joins, a record whose account is
            ' missing from accountmaster is left out. The slip text is passed through
            ' MySqlHelper.EscapeString before it goes into the query.
            Mainqry = "SELECT MENU_AC.AcName AS MENU_ACC,MENU_AC.TrnasID AS MENU_ACC_ID,PARTY_AC.AcName AS PARTY_ACC, " &
                "PARTY_AC.TrnasID AS PARTY_ACC_ID," &
                "recdtrn.TrnasID,recdtrn.VoucherNo,recdtrn.SlipNo,recdtrn.mnuType, " &
                "recdtrn.mnuAcTransID,recdtrn.AcTransID,recdtrn.GCODE,recdtrn.CompanyID,recdtrn.TransDate, " &
                "recdtrn.PartEntry, recdtrn.UserID, recdtrn.CreatedOn, recdtrn.Amount, recdtrn.Remarks, " &
                "recdtrn.slip, recdtrn.BANK,recdtrn.BNO,recdtrn.CHQ_NO,recdtrn.CHQ_DT,recdtrn.ROW_ID,recdtrn.AUTO_POST,recdtrn.chqret_vhid " &
                "FROM recdtrn INNER JOIN accountmaster MENU_AC ON (recdtrn.mnuAcTransID = MENU_AC.TrnasID) " &
                "INNER JOIN accountmaster PARTY_AC ON (recdtrn.AcTransID = PARTY_AC.TrnasID) " &
                "WHERE (recdtrn.SlipNo like'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_Slip.Text.Trim) & "') AND (recdtrn.CompanyID =" & _coid & ") " &
                "AND (recdtrn.mnuType=" & _mnuType & ");"
            dt = Services.ExecuteQuery(Mainqry, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                If pconfirm Then
                    Dim resp As DialogResult = MessageBox.Show("Slip already exist. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    ' Exit Function here returns False and still disposes dt.
                    If resp = Windows.Forms.DialogResult.No Then Exit Function
                End If
                ' The tables and the bill list are emptied once before the loop, so entries from
                ' an earlier slip are not mixed with this one.
                DTABLE_BILLS.Clear()
                DTBLE_RECEIPTS.Clear()
                ALIST_BILLS.Clear()
                With flx_main
                    .Rows.Count = 1
                    .Redraw = False
                    .Rows.Count = dt.Rows.Count + 1
                    For Each dr As DataRow In dt.Rows
                        I += 1
                        ' Header fields such as the account, slip and date come only from the
                        ' first record.
                        If I = 1 Then
                            txt_mainac.Text = dr("MENU_ACC")
                            _mnuAcName = dr("MENU_ACC")
                            txt_mainac.Tag = dr("MENU_ACC_ID")
                            _mnuAcTransID = dr("MENU_ACC_ID")
                            txt_Slip.Text = dr("SlipNo")
                            txt_Slip.Tag = dr("TrnasID")
                            ' Date.Parse reads the stored value using the current culture, and the
                            ' result is shown as dd/MM/yyyy.
                            DateMaskedBox.Text = Format(Date.Parse(dr("TransDate")), "dd/MM/yyyy")
                        End If
                        .Item(I, fcolMain.SrNo) = Format(I, "000")
                        .Item(I, fcolMain.adjbill) = dr("PartEntry")
                        .Item(I, fcolMain.amt) = dr("Amount")
                        .Item(I, fcolMain.bank) = dr("BANK")
                        .Item(I, fcolMain.BillNo) = dr("BNO")
                        .Item(I, fcolMain.chqno) = dr("CHQ_NO")
                        .Item(I, fcolMain.dates) = Format(Date.Parse(dr("CHQ_DT")), "dd/MM/yyyy")
                        .Item(I, fcolMain.Party) = dr("PARTY_ACC")
                        .Item(I, fcolMain.partyid) = dr("PARTY_ACC_ID")
                        .Item(I, fcolMain.remarks) = dr("Remarks")
                        ' The same Remarks value goes into both remarks columns.
                        .Item(I, fcolMain.user_remk) = dr("Remarks")
                        .Item(I, fcolMain.rowid) = dr("ROW_ID")
                        .Item(I, fcolMain.trid) = dr("TrnasID")
                        .Item(I, fcolMain.voucher) = dr("VoucherNo")
                        .Item(I, fcolMain.oldVoucher) = dr("VoucherNo")
                        .Item(I, fcolMain.autopost) = dr("AUTO_POST")
                        .Item(I, fcolMain.chqret_vhid) = dr("chqret_vhid")
                        ' Each main row loads its own voucher entries, found by ROW_ID and
                        ' TrnasID.
                        LoadVoucher(dr("ROW_ID"), dr("TrnasID"))
                    Next
                    .Redraw = True
                    .Row = 1
                    ' Order matters here. The first bill is selected from main row 1, and then the
                    ' first receipt entry is selected from the bills grid row that this choice
                    ' leaves current.
                    SetFirstBillSelected(flx_main.Row)
                    SetFirstRecSelected(flx_bills_entries.Row)
                    EditMode = True
                    status = True
                End With
            End If
        Catch ex As Exception
            status = False
            ' Drawing is turned back on here in case the error happened while it was off.
            flx_main.Redraw = True
            Exceptions(ex.Message, "LoadSlipData")
        Finally
            dt.Dispose()
        End Try
        Return status
    End Function

    ''' <summary>
    ''' Clears row 1 of flx_billdata and flx_pre_addless, then passes each voucher entry on by its
    ''' TypeID. TypeID 0 goes to SaveDTbleBills, -1 goes to SaveDTbleReceipts with True, and any
    ''' other value goes to it with False.
    ''' </summary>
    Private Sub LoadVoucher(ByVal rowid As Int32, ByVal slipid As Int32)
        Dim dt As New DataTable
        Try
            flx_billdata.Clear(C1.Win.C1FlexGrid.ClearFlags.Content, 1, 0, 1, flx_billdata.Cols.Count - 1)
            flx_pre_addless.Clear(C1.Win.C1FlexGrid.ClearFlags.Content, 1, 0, 1, flx_pre_addless.Cols.Count - 1)
            dt = GetVhRecTransEntries(rowid, slipid, conn)
            For Each drow As DataRow In dt.Rows
                Select Case Val(drow("TypeID"))
                    Case 0 'For AL Bills
                        SaveDTbleBills(drow)
                    Case -1 'FOR Less Entries
                        SaveDTbleReceipts(drow, True)
                    Case Else 'FOR Add Entries
                        SaveDTbleReceipts(drow, False)
                End Select
            Next
        Catch ex As Exception
            ' The routine's name is passed to Exceptions together with the error message.
            Exceptions(ex.Message, "LoadVoucher : Construction 1")
        Finally
            dt.Dispose()
        End Try

    End Sub

#End Region

End Class
