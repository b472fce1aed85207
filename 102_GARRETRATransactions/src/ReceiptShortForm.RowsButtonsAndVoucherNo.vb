' Manages the receipt form's three grids and voucher-number field: it removes rows, builds remark
' text, checks for duplicate bill numbers, colours focused buttons and loads vouchers.
' RemoveSelectedRows chooses its path by comparing grid names. Removing a main-grid row clears the
' bills, receipt-entry and old-receipt grids down to their header row. Removing a saved voucher
' also runs a chain of database deletes, where each step runs only if the one before it succeeded.
' LoadVoucherFromLedger resets the menu fields and sets the voucher number, then prepares the
' grids and data table before LoadVoucher runs, and shows the form last.
Imports MySql.Data.MySqlClient

Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------------------------
    'Automatically Declared Variables
    'Declared Variables
    '-------------------------------------------------------------------------------------------------------------

    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        ' One Row variable serves as the loop variable in every branch below.
        Dim row As C1.Win.C1FlexGrid.Row
        Dim strsql As String = ""
        Try

            ' Count 1 means only the header row is left, so there is no data row to remove.
            If flx.Rows.Count <= 1 Then Exit Sub

            ' When IsCompanyClosed returns True, the method exits before any prompt and nothing is
            ' removed.
            If _ComnFnc.IsCompanyClosed(conn.Database, _coid, conn) = True Then
                Exit Sub
            End If

            ' Grids are matched by upper-cased Name rather than by reference, and each Case
            ' handles one grid.
            Select Case flx.Name.ToUpper
                Case flx_main.Name.ToUpper
                    ' A trid of 0 on the current main row means the voucher has no saved ID, so
                    ' only grid rows are dropped; any other value takes the saved-voucher path
                    ' with database deletes.
                    If Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)) = 0 Then
                        If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm row delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor
                            With flx
                                .Redraw = False
                                ' Forcing the cursor row into the selection makes sure it is
                                ' removed even if the user never selected it.
                                .Rows(.Row).Selected = True
                                For Each row In .Rows.Selected
                                    ' Both helpers get 0 as the bill id and the main row's rowid,
                                    ' while the bills-grid branch passes a real Billid.
                                    RemoveBillTableRows(0, Val(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)), False)
                                    RemoveRecTableRows(0, Val(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)), False)
                                    ' The detail grids are cut back to their header row each time
                                    ' a main row goes.
                                    flx_bills_entries.Rows.Count = 1
                                    flx_rec_entry.Rows.Count = 1
                                    flx_old_recipts.Rows.Count = 1
                                    .Rows.Remove(row.Index)
                                Next
                                .Redraw = True
                            End With
                            SetAcBalance()
                        End If
                    Else
                        ' A fixed voucher makes the method exit silently, with no message and no
                        ' prompt.
                        If _ComnFnc.IsFixedVoucher(Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)), _mnuType, _coid, conn) = True Then
                            Exit Sub
                        End If
                        ' Delete rights are checked for this user and menu type, and the Using
                        ' block disposes the privilege object even on the early exit.
                        Using PVR As New GARRETRA.Users.Privileges
                            If PVR.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.DeleteMode, conn) = False Then
                                MessageBox.Show("You don't have any permission to delete the receipt voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End Using
                        ' Button2 is the default, so pressing Enter on this prompt answers No.
                        If MessageBox.Show("This voucher already saved. Your saved voucher data will be lost." & vbCrLf & vbCrLf & "Are you sure you want to remove?", My.Application.Info.Title & " - Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor
                            With flx
                                .Redraw = False
                                .Rows(.Row).Selected = True
                                For Each row In .Rows.Selected
                                    ' One log entry is written for each row before that row's
                                    ' database deletes begin.
                                    _ComnFnc.WriteActionLog(Me.MdiParent, _coid, _UserID, Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)), _mnuType, GARRETRA.Common.Enumerations.LogActions.Delete, conn, "")
                                    ' The deletes run in order: recdtrn by TrnasID, then
                                    ' recdtrn_trans by SlipID using the same trid, then
                                    ' RemoveFromGARRETRA by voucher number. Each runs only if the
                                    ' previous call returned True, but the grid row below is
                                    ' removed whatever the outcome.
                                    If Services.ExecuteQuery("DELETE FROM recdtrn WHERE TrnasID=" & Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) & ";", True, conn) Then
                                        If Services.ExecuteQuery("DELETE FROM recdtrn_trans WHERE SlipID=" & Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) & ";", True, conn) Then
                                            If Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.ReceiptEntry, Val(flx_main.GetDataDisplay(row.Index, fcolMain.voucher)), _mnuType, _coid, 0, 0, conn) Then
                                                ' This guard skips the add/less delete when trid is
                                                ' negative, since on this path trid is only known to
                                                ' be non-zero.
                                                If Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) > 0 Then
                                                    Services.ExecuteQuery("delete from bill_add_less_trans WHERE recpay_id=" & Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) & ";", True, conn)
                                                End If
                                                ' These calls run while the row still exists, so
                                                ' they can read its cells by index before
                                                ' Rows.Remove drops it.
                                                UpdateNETAMOUNT(row.Index)
                                                UpdateBill_ExtraData(row.Index)
                                                ' Unlike the unsaved path, RemoveBillTableRows gets
                                                ' a fourth argument of True here.
                                                RemoveBillTableRows(0, Val(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)), True, False)
                                                RemoveRecTableRows(0, Val(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)), False)
                                                ' The voucher number is read from the row before the
                                                ' row is removed, so the message shows the right
                                                ' number.
                                                MessageBox.Show("Receipt Voucher " & flx_main.GetDataDisplay(row.Index, fcolMain.voucher) & " has bee removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            End If
                                        End If
                                    End If
                                    flx_bills_entries.Rows.Count = 1
                                    flx_rec_entry.Rows.Count = 1
                                    flx_old_recipts.Rows.Count = 1
                                    .Rows.Remove(row.Index)
                                Next
                                .Redraw = True
                            End With
                            ' SetAcBalance runs once after all selected rows are processed, the
                            ' same as in the unsaved path.
                            SetAcBalance()
                        End If
                    End If
                Case flx_bills_entries.Name.ToUpper
                    ' The voucher id is taken once from the current main row, so every selected
                    ' bill row is treated as part of that one voucher.
                    Dim mtrid As Int32 = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid))
                    If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm row delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        With flx
                            .Rows(flx_bills_entries.Row).Selected = True
                            .Redraw = False
                            For Each row In .Rows.Selected
                                ' For a saved voucher, each pass deletes every bill_add_less_trans
                                ' row for the voucher, not just the rows for the current bill, and
                                ' the SQL adds its own commit.
                                If mtrid <> 0 Then
                                    strsql = "delete from bill_add_less_trans where (recpay_id=" & Val(mtrid) & ");commit;"
                                    Services.ExecuteQuery(strsql, True, conn)
                                    UpdateNETAMOUNT(row.Index)
                                    RemoveBillTableRows(Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.Billid)), Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.rowid)), False, True)
                                    RemoveRecTableRows(Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.Billid)), Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.rowid)), True)
                                    .Rows.Remove(row.Index)
                                Else
                                    RemoveBillTableRows(Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.Billid)), Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.rowid)), False, True)
                                    RemoveRecTableRows(Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.Billid)), Val(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.rowid)), True)
                                    .Rows.Remove(row.Index)
                                End If
                            Next
                            .Redraw = True
                        End With
                        ' Serial numbers are renumbered after the removals, then the receipt-entry
                        ' and old-receipt grids are cleared to their header row.
                        SetBillGrdSrNos()
                        flx_rec_entry.Rows.Count = 1
                        flx_old_recipts.Rows.Count = 1
                    End If
                Case flx_rec_entry.Name.ToUpper
                    If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm row delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        With flx
                            .Redraw = False
                            ' Unlike the other branches, this one does not add the cursor row to
                            ' the selection before looping.
                            For Each row In .Rows.Selected
                                RemoveRecTableRows(Val(flx_rec_entry.GetDataDisplay(row.Index, fcolentry.Billid)), Val(flx_rec_entry.GetDataDisplay(row.Index, fcolentry.rowid)), True)
                                .Rows.Remove(row.Index)
                            Next
                            .Redraw = True
                        End With
                    End If
            End Select
        Catch ex As Exception
            ' Errors go to Exceptions with the method name, and Finally resets the cursor on every
            ' path, including each Exit Sub inside the Try.
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the remark for main row mrow. A saved row (trid &gt; 0) returns its stored remarks
    ''' unchanged. Otherwise a non-blank user_remk wins, then adjbill = 1 builds text from the bills
    ''' grid, and anything else returns the stored remarks trimmed.
    ''' </summary>
    Private Function GetRemarks(ByVal mrow As Int32) As String
        Dim strval As String = ""
        Dim stradd As String = ""
        Dim intlastrow As Int32 = 0
        Try
            With flx_main
                If Val(.GetDataDisplay(mrow, fcolMain.trid)) > 0 Then
                    strval = .GetDataDisplay(mrow, fcolMain.remarks)
                    Return strval
                End If

                If .GetDataDisplay(mrow, fcolMain.user_remk).Trim.Length > 0 Then
                    strval = .GetDataDisplay(mrow, fcolMain.user_remk)
                ElseIf Val(.GetDataDisplay(mrow, fcolMain.adjbill)) = 1 Then
                    ' The bill numbers of every bills-grid row are joined with commas: for example
                    ' 101, 102, 103 gives "101,102,103,", and Mid then drops the trailing comma.
                    ' intlastrow ends as the last row index.
                    For n As Int32 = 1 To flx_bills_entries.Rows.Count - 1
                        strval = strval & flx_bills_entries.GetDataDisplay(n, fcolbills.bno).Trim & ","
                        intlastrow = n
                    Next
                    strval = Mid(strval, 1, strval.Length - 1)
                    If MessageBox.Show("Do you have any additional remark?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' The InputBox starts with the generated list filled in, and whatever
                        ' comes back replaces it; a cancelled box returns an empty string.
                        stradd = InputBox("Remark (Max. 80 Characters) : ", "Additional Remark", strval)
                        strval = stradd
                    End If
                    ' For text over 100 characters with more than two bill rows, the user may
                    ' shorten it to first and last, so "101,102,…,140" becomes "101 to 140".
                    ' Declining keeps the full text, and with two or fewer rows it is cut to 100
                    ' characters.
                    If strval.Length > 100 Then
                        If intlastrow > 2 Then
                            If MessageBox.Show("Maximum Remark Length is 100. Current Remark Length is " & strval.Length.ToString & "." & vbCrLf & "In saving, excess characters will be lost." & vbCrLf & "Do you want to convert to 'From - To' style?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                Dim strb() As String
                                strb = strval.Split(",")
                                If strb.Length > 0 Then
                                    strval = strb(0) & " to " & strb(strb.Length - 1)
                                End If
                            End If
                        Else
                            strval = Mid(strval, 1, 100)
                        End If
                    End If
                Else
                    strval = .GetDataDisplay(mrow, fcolMain.remarks).Trim
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetRemarks")
        End Try
        Return strval
    End Function

    ''' <summary>
    ''' Compares pbno, trimmed and upper-cased, with the bill number of every bills-grid row except
    ''' mRow, so a row being edited never matches itself. It returns True on the first match.
    ''' </summary>
    Private Function CheckDuplicateBill(ByVal pbno As String, ByVal mRow As Int32) As Boolean
        Dim blnchk As Boolean = False
        Dim found As Int32 = 0
        Try
            With flx_bills_entries
                For n As Int32 = 1 To .Rows.Count - 1
                    If n <> mRow Then
                        If .GetDataDisplay(n, fcolbills.bno).Trim.ToUpper = pbno.Trim.ToUpper Then
                            blnchk = True
                            Exit For
                        End If
                    End If
                Next
                'return if found
                If blnchk = True Then Return blnchk
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateBill")
        End Try
        Return blnchk
    End Function

    ''' <summary>
    ''' Pairs with ChangeBtnColorOnLeave: red marks the focused button, and black restores it when
    ''' focus leaves.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally

        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' One handler covers seven buttons. Passing the Object sender to a Button parameter depends on
    ''' late binding with Option Strict Off.
    ''' </summary>
    Private Sub btn_Save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Enter, btn_Save.Enter, btn_Close.Enter, btn_ok.Enter, btn_cancel.Enter, btn_next.Enter, btn_prev.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_Save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Leave, btn_Save.Leave, btn_Close.Leave, btn_ok.Leave, btn_cancel.Leave, btn_next.Leave, btn_prev.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub

    ''' <summary>
    ''' SelectAll is called late-bound on sender, so both masked boxes select all their text on
    ''' focus.
    ''' </summary>
    Private Sub msk_sdt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles msk_dt.GotFocus, DateMaskedBox.GotFocus
        sender.SelectAll()
    End Sub

    Private Sub txt_vno_GotFocus(sender As Object, e As EventArgs) Handles txt_vno.GotFocus
        vnoEnter()
    End Sub

    Private Sub txt_vno_LostFocus(sender As Object, e As EventArgs) Handles txt_vno.LostFocus
        vnoLeave()
    End Sub

    ''' <summary>
    ''' Turning Enter into Tab moves focus to the next control, which in turn raises LostFocus and
    ''' Validating on this box.
    ''' </summary>
    Private Sub txt_vno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_vno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Only numeric, non-empty text is checked. e.Cancel is never set, so focus always moves on,
    ''' whether the voucher loads or the not-found message appears.
    ''' </summary>
    Private Sub txt_vno_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_vno.Validating
        If IsNumeric(txt_vno.Text) Then
            If txt_vno.Text.Trim.Length > 0 Then

                ' A count above zero means a voucher with this number already exists for the
                ' current company and menu type.
                If Services.EntryExist("recdtrn", "VoucherNo=" & txt_vno.Text.Trim & " AND CompanyID=" & _coid & " AND mnuType=" & _mnuType, Nothing, False) > 0 Then
                    Dim dresult As DialogResult = MessageBox.Show("Voucher number already exist. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    ' The empty first branch means only a Yes answer loads the voucher; any other
                    ' answer leaves the form as it is.
                    If dresult <> Windows.Forms.DialogResult.Yes Then
                    Else
                        LoadVoucher(CInt(txt_vno.Text.Trim))
                    End If
                Else
                    MessageBox.Show("Voucher No. " & txt_vno.Text & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    txt_Slip.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The left join gives 'ACCOUNT NOT FOUND' when no account matches, but only MENU_NAME is read.
    ''' With several rows the last one wins, and with none _mnuName keeps its earlier value.
    ''' </summary>
    Private Sub SetMenuDetails(ByVal pmenutype As Integer)
        Dim dtbl As New DataTable
        Dim strsql As String = "SELECT IFNULL(`accountmaster`.AcName,'ACCOUNT NOT FOUND') AS ACCOUNT, `menumaster`.MenuDesc AS MENU_NAME,`menumaster`.AcTrnasID AS AC_ID FROM `menumaster`  LEFT OUTER JOIN `accountmaster` ON (`menumaster`.AcTrnasID = `accountmaster`.TrnasID) WHERE `menumaster`.MenuType =" & pmenutype & ";"
        Try
            Using da As New MySqlDataAdapter(strsql, conn)
                da.Fill(dtbl)
                For Each dr As DataRow In dtbl.Rows
                    _mnuName = dr("MENU_NAME").ToString
                Next
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SetMenuDetails")
        Finally
            ' The table is disposed in Finally, so it is released even when Fill throws.
            dtbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point. It sets the edit and ledger flags and clears the menu fields, then
    ''' SetMenuDetails fills _mnuName before the rest of the setup. Grids and the data table are
    ''' initialised before LoadVoucher fills them, and the form is shown only at the end.
    ''' </summary>
    Public Sub LoadVoucherFromLedger(ByVal mnuType As Int32, ByVal pvoucherno As Integer)
        EditMode = True
        LOADED_FROM_LEDGER = True

        _mnuType = mnuType
        _mnuAcTransID = 0
        _mnuName = ""
        _mnuAcName = ""

        SetMenuDetails(_mnuType)
        ' The integer is converted to text implicitly, for example 45 becomes "45", and CInt reads
        ' it back when LoadVoucher is called.
        txt_vno.Text = pvoucherno
        SetBankAcNo()
        SetAcBalance()
        vnoLeave()

        txt_Slip.Text = GenerateSlipNo()
        ' The date box is reset to today's date in day/month/year form, for example "07/03/2024".
        DateMaskedBox.Text = Format(Now.Date, "dd/MM/yyyy")
        ShowPartyChangeWind(False)
        ShowAccountInf(False, 0)
        AlignCtrls()
        RefreshAddLess()
        InitializeGrd()
        SetDataTable()
        LoadAddLessDesc(False)

        LoadVoucher(CInt(txt_vno.Text.Trim))
        ' The previous/next buttons are adjusted only after the voucher is loaded, and focus then
        ' goes to the slip box with its text selected.
        ManagePreNextButns()
        Me.Show()
        txt_Slip.Focus()
        txt_Slip.SelectAll()
    End Sub

End Class
