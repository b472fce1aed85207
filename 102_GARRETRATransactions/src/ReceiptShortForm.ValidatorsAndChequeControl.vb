' Loads a saved receipt voucher into the form, checks the main, bill and receipt-entry grids,
' keeps serial numbers in the first grid column, and handles closing, keyboard shortcuts and the
' cheque panel. LoadVoucher fills flx_main from the voucher rows and takes the header fields and
' journal ID from the first row. It then sends each linked row to the bill or receipt tables. The
' validators stop at the first bad row and show a warning. The routines share the grids, the
' in-memory tables, _JRNLID, EditMode and conn.
Imports GARRETRA.Validator
Imports GARRETRA.Listers.lister
Imports GARRETRA.Users.Manager
Imports GARRETRA.Options.Interface
Imports GARRETRA.Transactions.Attachments
Imports GARRETRA.Tools
Imports GARRETRA.Transactions.Voucher_Setup
Imports GARRETRA.Transactions.Ledger_Entries

Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

#Region "Data Loading Functions"
    ''' <summary>
    ''' Rebuilds the edit view of a voucher. It clears the in-memory tables and all four grids down
    ''' to their header row, loads the voucher rows from the number in txt_vno, and sends the linked
    ''' entries to the bill and receipt tables. EditMode becomes True only when every step succeeds;
    ''' on an exception the error is reported and EditMode is left as it was.
    ''' </summary>
    Private Sub LoadVoucher(ByVal vhno As Integer)
        Dim dt_all As New DataTable
        Dim dt_lnbills As New DataTable
        Dim mrow As Integer = 0
        DTABLE_BILLS.Clear()
        DTBLE_RECEIPTS.Clear()
        ALIST_BILLS.Clear()
        Try
            Cursor = Cursors.WaitCursor
            ' Setting Rows.Count to 1 keeps only the fixed header row, so the first data row added
            ' below gets index 1.
            flx_main.Rows.Count = 1
            flx_bills_entries.Rows.Count = 1
            flx_old_recipts.Rows.Count = 1
            flx_rec_entry.Rows.Count = 1
            Me.Text = "Edit Receipt Voucher of " + _mnuName
            dt_all = GetVhEntries(txt_vno.Text.Trim, _coid, _mnuType, conn)
            ' Clears the content of data row 1 only, across every column, in the bill-data and
            ' add/less grids; other rows are left alone.
            flx_billdata.Clear(C1.Win.C1FlexGrid.ClearFlags.Content, 1, 0, 1, flx_billdata.Cols.Count - 1)
            flx_pre_addless.Clear(C1.Win.C1FlexGrid.ClearFlags.Content, 1, 0, 1, flx_pre_addless.Cols.Count - 1)
            ' Redraw is turned off while rows are added and turned back on in Finally.
            With flx_main
                .Redraw = False
                For Each dr As DataRow In dt_all.Rows
                    mrow = .Rows.Add.Index
                    ' Header fields come from the first voucher row only, because every row of one
                    ' voucher is expected to share the main account, slip and date.
                    If mrow = 1 Then
                        txt_mainac.Text = dr.Item("MENU_ACC")
                        _mnuAcName = dr.Item("MENU_ACC")
                        txt_mainac.Tag = dr.Item("MENU_ACC_ID")
                        _mnuAcTransID = dr.Item("MENU_ACC_ID")
                        txt_Slip.Text = dr.Item("SlipNo") 'Add Slip in Entry
                        txt_Slip.Tag = dr.Item("TrnasID")
                        ' The stored date is parsed with the current culture and shown as
                        ' day/month/year, e.g. a value for 5 March 2024 becomes "05/03/2024".
                        DateMaskedBox.Text = Format(Date.Parse(dr.Item("TransDate")), "dd/MM/yyyy")
                        ' Fills _JRNLID and txt_bal.Tag from this row's transaction ID before the
                        ' other rows load.
                        SetJournalID(dr.Item("TrnasID"))
                    End If
                    ' The serial number has at least three digits: row 1 shows "001", and row 1000
                    ' shows "1000".
                    .Item(mrow, fcolMain.SrNo) = Format(mrow, "000")
                    .Item(mrow, fcolMain.adjbill) = dr.Item("PartEntry")
                    .Item(mrow, fcolMain.amt) = dr.Item("Amount")
                    .Item(mrow, fcolMain.bank) = dr.Item("BANK")
                    .Item(mrow, fcolMain.BillNo) = dr.Item("BNO")
                    .Item(mrow, fcolMain.chqno) = dr.Item("CHQ_NO")
                    .Item(mrow, fcolMain.dates) = Format(Date.Parse(dr.Item("CHQ_DT")), "dd/MM/yyyy")
                    .Item(mrow, fcolMain.Party) = dr.Item("PARTY_ACC")
                    .Item(mrow, fcolMain.partyid) = dr.Item("PARTY_ACC_ID")
                    .Item(mrow, fcolMain.remarks) = dr.Item("Remarks")
                    ' The same stored remark fills both remark columns, so they start out equal.
                    .Item(mrow, fcolMain.user_remk) = dr.Item("Remarks")
                    .Item(mrow, fcolMain.rowid) = dr.Item("ROW_ID")
                    .Item(mrow, fcolMain.trid) = dr.Item("TrnasID")
                    .Item(mrow, fcolMain.voucher) = dr.Item("VoucherNo")
                    ' The voucher number goes into both voucher columns, so they start with the
                    ' same value.
                    .Item(mrow, fcolMain.oldVoucher) = dr.Item("VoucherNo")
                    .Item(mrow, fcolMain.autopost) = dr.Item("AUTO_POST")
                    ' Val turns blank or non-numeric values into 0 for the cheque-return flag and
                    ' its voucher ID.
                    .Item(mrow, fcolMain.chqRetrn) = Val(dr.Item("CHQ_RET"))
                    .Item(mrow, fcolMain.chqret_vhid) = Val(dr.Item("CHQRET_VHID"))
                Next
                .Redraw = True
            End With
            ' Linked entries are fetched with the row ID of grid row 1 and the transaction ID kept
            ' in txt_Slip.Tag, so both must be set by the loop above.
            dt_lnbills = GetVhRecTransEntries(flx_main.GetDataDisplay(1, fcolMain.rowid), txt_Slip.Tag, conn)
            For Each dr As DataRow In dt_lnbills.Rows
                ' TypeID picks the target table: 0 goes to the bills table, -1 is stored as a
                ' receipt (flag True), and any other value is stored through the same routine with
                ' the flag False.
                Select Case Val(dr.Item("TypeID"))
                    Case 0 'BILLS
                        SaveDTbleBills(dr)
                    Case -1 'Receipt
                        SaveDTbleReceipts(dr, True)
                    Case Else 'Payment
                        SaveDTbleReceipts(dr, False)
                End Select
            Next
            ' Selects the first main row, then selects the first bill and receipt entries, so the
            ' detail grids show data for that row.
            flx_main.Row = 1
            SetFirstBillSelected(flx_main.Row)
            SetFirstRecSelected(flx_bills_entries.Row)
            EditMode = True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadVoucher : Construction 2")
        Finally
            dt_lnbills.Dispose()
            dt_all.Dispose()
            ' Turns Redraw back on here as well, because an exception inside the loop would skip
            ' the line that does it there.
            flx_main.Redraw = True
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the journal ID for a transaction and stores it in both _JRNLID and txt_bal.Tag, so
    ''' the two always hold the same value. A zero or negative ID resets both to 0 without a query.
    ''' </summary>
    Private Sub SetJournalID(ByVal vhid As Integer)
        ' The integer ID is joined into the SQL text, e.g. 57 gives "...where (TrnasID=57);".
        Dim SQL As String = "select JRNL_ID from recdtrn where (TrnasID=" & vhid & ");"
        Dim dt As New DataTable
        Try
            If vhid > 0 Then
                dt = ExecuteQuery(SQL, conn).Tables(0)
                ' Reads the first result row only. If the query returns no row, the indexing
                ' raises an error, the handler reports it, and the previous values stay in place.
                _JRNLID = Val(dt.Rows(0).Item("JRNL_ID"))  'Get Journal ID by VHD's Transaction ID
                txt_bal.Tag = Val(dt.Rows(0).Item("JRNL_ID"))
            Else
                _JRNLID = 0
                txt_bal.Tag = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetJournalID")
        Finally
            dt.Dispose()
        End Try
    End Sub
#End Region

#Region "Validators"
    ''' <summary>
    ''' Returns True when the main grid can be saved. With frow 0 it checks every row and stops at
    ''' the first bad one, moving the grid cursor to it. With a row number it checks only that row.
    ''' A missing main-account ID fails first in both cases. With no data rows the result is True.
    ''' </summary>
    Private Function ValidateMainEntry(Optional ByVal frow As Integer = 0) As Boolean
        ValidateMainEntry = True
        Dim err_row As Integer = 0
        Try
            If Val(txt_mainac.Tag) <= 0 Then
                ValidateMainEntry = False
                MessageBox.Show("Main account/Menu account Code/ID not valid." + vbNewLine + "Please try to reselect or reopen this entry form.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Function
            End If
            With flx_main
                ' Checks a single row: party name, party key, a non-zero amount, then the date
                ' through ValidateDate, which shows its own message.
                If frow <> 0 Then
                    With flx_main
                        If .GetDataDisplay(frow, fcolMain.Party).Trim.Length = 0 Then
                            MessageBox.Show("Invalid data in row " & frow & ". Blank Party row is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateMainEntry = False : Exit Function
                        End If
                        If Val(.GetDataDisplay(frow, fcolMain.partyid)) = 0 Then
                            MessageBox.Show("Invalid data in row " & frow & ". Invalid Party Key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateMainEntry = False : Exit Function
                        End If
                        If Val(.GetDataDisplay(frow, fcolMain.amt)) = 0 Then
                            MessageBox.Show("Invalid data in row " & frow & ". Invalid Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateMainEntry = False : Exit Function
                        End If
                        If Not ValidateDate(.GetDataDisplay(frow, fcolMain.dates)) Then ValidateMainEntry = False : Exit Function
                        ValidateMainEntry = True : Exit Function
                    End With
                Else
                    ' The checks match the single-row branch, but Exit For ends the loop at the
                    ' first failure. The later True assignment runs only for rows that pass every
                    ' check.
                    For crow = 1 To .Rows.Count - 1
                        ' Records the row being checked, so the cursor can be moved to the failing
                        ' row after the loop.
                        err_row = crow
                        With flx_main
                            If .GetDataDisplay(crow, fcolMain.Party).Trim.Length = 0 Then
                                MessageBox.Show("Invalid data in row " & crow & ". Blank Party row is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateMainEntry = False : Exit For
                            End If
                            If Val(.GetDataDisplay(crow, fcolMain.partyid)) = 0 Then
                                MessageBox.Show("Invalid data in row " & crow & ". Invalid Party Key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateMainEntry = False : Exit For
                            End If
                            If Val(.GetDataDisplay(crow, fcolMain.amt)) = 0 Then
                                MessageBox.Show("Invalid data in row " & crow & ". Invalid Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateMainEntry = False : Exit For
                            End If
                            If Not ValidateDate(.GetDataDisplay(crow, fcolMain.dates)) Then ValidateMainEntry = False : Exit For
                            ValidateMainEntry = True
                        End With
                    Next
                    If Not ValidateMainEntry Then flx_main.Row = err_row
                End If
            End With

        Catch ex As Exception
            ValidateMainEntry = False
            Exceptions(ex.Message, "ValidateMainEntry")
        End Try
    End Function
    ''' <summary>
    ''' Checks every row of the bill grid for a party name, party key, bill key and bill number, and
    ''' stops at the first bad row. It needs a non-zero GetPartyid value from the current main row
    ''' first.
    ''' </summary>
    Private Function ValidatebillEntry() As Boolean
        ValidatebillEntry = True
        Try
            With flx_bills_entries
                ' GetPartyid returns the row's amount when the party key is positive. A zero
                ' result therefore means a missing party key or a zero amount.
                If GetPartyid() = 0 Then MessageBox.Show("There is no Party or Amount referred for Receipt.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidatebillEntry = False : Exit Function
                For mrow = 1 To .Rows.Count - 1
                    If .GetDataDisplay(mrow, fcolbills.party).Trim.Length = 0 Then
                        MessageBox.Show("Invalid data row at " & mrow & ". Blank Party row is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidatebillEntry = False : Exit For
                    End If
                    If Val(.GetDataDisplay(mrow, fcolbills.partyid)) = 0 Then
                        MessageBox.Show("Invalid data row at " & mrow & ". Invalid Party Key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidatebillEntry = False : Exit For
                    End If
                    If Val(.GetDataDisplay(mrow, fcolbills.Billid)) = 0 Then
                        MessageBox.Show("Invalid data row at " & mrow & ". Invalid Bill Key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidatebillEntry = False : Exit For
                    End If
                    If .GetDataDisplay(mrow, fcolbills.bno).Trim.Length = 0 Then
                        MessageBox.Show("Invalid data row at " & mrow & ". Invalid Bill Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidatebillEntry = False : Exit For
                    End If
                    ValidatebillEntry = True
                Next
            End With
        Catch ex As Exception
            ValidatebillEntry = False
            Exceptions(ex.Message, "ValidatebillEntry")
        Finally
            ' Runs on every exit path, including the early Exit Function, so the Save button is
            ' enabled exactly when the bill grid passes.
            btn_Save.Enabled = ValidatebillEntry
        End Try
    End Function
    ''' <summary>
    ''' Needs a selected bill (GetBillid not 0), then checks each receipt-entry row. A row fails
    ''' when it has no bill key, no amount or no type. It also fails when its type is RECEIPT, in
    ''' any letter case, so no row may carry that type when this check runs.
    ''' </summary>
    Private Function ValidateRecpEntry() As Boolean
        ValidateRecpEntry = True
        Try
            If GetBillid() = 0 Then MessageBox.Show("There is no Bill selected for Receipt.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateRecpEntry = False : Exit Function
            With flx_rec_entry
                For mrow = 1 To .Rows.Count - 1
                    ' Or evaluates all three conditions, and any one of them rejects the row.
                    If Val(.GetDataDisplay(mrow, fcolentry.Billid)) = 0 Or Val(.GetDataDisplay(mrow, fcolentry.amt)) = 0 Or .GetDataDisplay(mrow, fcolentry.types).Trim.Length = 0 Then
                        MessageBox.Show("Current Receipt entry not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateRecpEntry = False : Exit For
                    ElseIf .GetDataDisplay(mrow, fcolentry.types).Trim.ToUpper = "RECEIPT" Then
                        MessageBox.Show("You can not add more rows after RECEIPT type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : ValidateRecpEntry = False : Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            ValidateRecpEntry = False
            Exceptions(ex.Message, "ValidateRecpEntry")
        End Try
    End Function
#End Region

#Region "Grid Helpers"

    ''' <summary>
    ''' Writes three-digit serial numbers into column 0 of each data row of the main grid. It is
    ''' called after rows are added or removed so the numbering stays continuous.
    ''' </summary>
    Private Sub SetGrdSrNosAndTotals()
        Dim mtot_amt As Double = 0.0
        Try
            If flx_main.Rows.Count > 1 Then
                For c_mrow = 1 To flx_main.Rows.Count - 1
                    flx_main.Item(c_mrow, 0) = Format(c_mrow, "000")
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNosAndTotals")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Does the same renumbering for the bill grid, e.g. its third data row becomes "003".
    ''' </summary>
    Private Sub SetBillGrdSrNos()
        Dim mtot_amt As Double = 0.0
        Try
            If flx_bills_entries.Rows.Count > 1 Then
                For c_mrow = 1 To flx_bills_entries.Rows.Count - 1
                    flx_bills_entries.Item(c_mrow, 0) = Format(c_mrow, "000")
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetBillGrdSrNos")
        Finally
        End Try
    End Sub
#End Region

#Region "Other Grid Functions"
    ''' <summary>
    ''' Returns 0 when the current main row has no positive party key; otherwise it returns that
    ''' row's amount. Val drops any decimals when the value is stored in the Integer result.
    ''' </summary>
    Private Function GetPartyid() As Integer
        GetPartyid = 0
        Try
            GetPartyid = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))
            If GetPartyid > 0 Then GetPartyid = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.amt))
        Catch ex As Exception
            Exceptions(ex.Message, "GetPartyid")
        End Try
    End Function
#End Region

#Region "Cheque Control"
    ''' <summary>
    ''' Releases the voucher and edit-mode reservations held under this form's Tag and _DSerial,
    ''' then frees the shared tables and helpers. Any exception is discarded so the form still
    ''' closes, and Finally closes the connection in every case.
    ''' </summary>
    Private Sub recshrtfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            EvaluatEv = Nothing
            validator = Nothing
            DTABLE_BILLS.Dispose()
            DTBLE_COMPANY.Dispose()
            DTBLE_ACMASTER.Dispose()
            TABLE_NARATIONS.Dispose()
            DTBLE_ADDLESS.Dispose()
            DTBLE_RECENT_BILL_REC.Dispose()
            DTBLE_RECEIPTS.Dispose()
            ALIST_BILLS = Nothing
            _ComnFnc = Nothing
            ' Disposes the form and suppresses its finalizer, after the reservations are released
            ' and the tables are freed.
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Form-level shortcuts: Ctrl+F1 opens the party-change window, Alt+V focuses the voucher box,
    ''' F9 closes the form, Ctrl+S saves and Ctrl+P prints. Ctrl+PageUp clicks btn_next and
    ''' Ctrl+PageDown clicks btn_prev.
    ''' </summary>
    Private Sub recshrtfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.F1 Then ShowPartyChangeWind(True)
        If e.Alt AndAlso e.KeyCode = Keys.V Then txt_vno.Focus()
        If e.KeyCode = Keys.F9 Then Me.Close()
        If e.KeyCode = Keys.S And e.Control Then btn_Save.PerformClick()
        If e.KeyCode = Keys.P And e.Control Then btn_Print.PerformClick()
        'new cheque section 
        If gp_cheque.Visible Then
            If e.KeyCode = Keys.Escape Then CancelCheqInfo()
            If e.Control And e.KeyCode = Keys.G Then GenerateCheqInfo()
            If e.Control And e.KeyCode = Keys.O Then OpenCheqInfo()
        End If
        'End new cheque section
        If e.KeyCode = Keys.PageUp And e.Control Then btn_next.PerformClick()
        If e.KeyCode = Keys.PageDown And e.Control Then btn_prev.PerformClick()
    End Sub
    Private Sub ll_cancel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_cancel.LinkClicked
        CancelCheqInfo()
    End Sub
    ''' <summary>
    ''' Hides the cheque panel, clears whichever cell of the main grid is current, and moves to the
    ''' cheque-number column for manual entry.
    ''' </summary>
    Private Sub CancelCheqInfo()
        Try
            ShowChequeInfo(False, "", 0)
            flx_main.Select()
            flx_main.Item(flx_main.Row, flx_main.Col) = ""
            flx_main.Col = fcolMain.chqno
        Catch ex As Exception
            Exceptions(ex.Message, "CancelCheqInfo")
        End Try
    End Sub
    Private Sub ll_regent_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_regent.LinkClicked
        GenerateCheqInfo()
    End Sub
    ''' <summary>
    ''' Hides the cheque panel, fills the current row's cheque number from GetLastChequeNo, and
    ''' moves to the next column, so typing continues after the cheque number.
    ''' </summary>
    Private Sub GenerateCheqInfo()
        Try
            ShowChequeInfo(False, "", 0)
            flx_main.Select()
            flx_main.Item(flx_main.Row, fcolMain.chqno) = GetLastChequeNo()
            flx_main.Col = fcolMain.chqno + 1
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateCheqInfo")
        End Try
    End Sub
    Private Sub ll_open_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_open.LinkClicked
        OpenCheqInfo()
    End Sub
    ''' <summary>
    ''' Opens the voucher whose ID is held in gp_cheque.Tag in a new instance of this form, with the
    ''' same MDI parent, company, year and user, passing the label text along. A zero or non-numeric
    ''' Tag shows a message and opens nothing.
    ''' </summary>
    Private Sub OpenCheqInfo()
        Try
            If Val(gp_cheque.Tag) = 0 Then MessageBox.Show("Could not load Payment Voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            Cursor = Cursors.WaitCursor
            Dim recSht As New ReceiptShortForm(Me.MdiParent, GetConnectedDatabaseName, _coid, _AcYear, _UserID)
            recSht.LoadVoucherFromLedger(gp_cheque.Tag, lbl_vher.Text)
            Cursor = Cursors.Default
            ShowChequeInfo(False, "", 0)
        Catch ex As Exception
            ' Restores the cursor on the error path, because the reset after loading is skipped
            ' when the load throws.
            Cursor = Cursors.Default
            Exceptions(ex.Message, "OpenCheqInfo")
        End Try
    End Sub

#End Region

End Class
