' Handles row removal across the form's flex grids, builds voucher remarks, checks for duplicate
' bill numbers, and wires focus and validation behaviour for buttons, date boxes and the voucher
' number box. RemoveSelectedRows branches on the grid it is given. Main-grid rows cascade into the
' bill, entry and old-receipt grids through RemoveBillTableRows and RemoveRecTableRows, and saved
' vouchers are also deleted from the database before the grid row goes. Each grid is treated as
' having one fixed header row, so row 1 is the first data row and a count of 1 means empty. Button
' Enter and Leave events share one pair of helpers that toggle the fore colour.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Color
Imports System.Windows.Forms.MessageBoxButtons
Imports GARRETRA.Common
Imports GARRETRA.Listers.Util
Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the grid whose selected rows should go and returns early when only the header row
    ''' exists or the company is closed. Every branch asks for confirmation with No as the default
    ''' button, and the Finally block restores the cursor however the method ends.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim sSql As String = ""

        Try
            If flx.Rows.Count <= 1 Then Exit Sub
            If _ComnFnc.IsCompanyClosed(conn.Database, _coid, conn) = True Then
                Exit Sub
            End If

            ' Dispatch uses the grid's control name, compared case-insensitively, so any grid
            ' other than the main and bills grids falls into the pay-entry branch.
            Select Case flx.Name.ToUpper
                ' The trid of the main grid's current row decides the path. Zero, which is what
                ' Val gives for an empty or non-numeric cell, means the voucher exists only in the
                ' grids and only in-memory rows are cleared. A positive value means the database
                ' must be cleaned too.
                Case "flx_main".ToUpper ' main flex
                    ' Check for the voucher to be edit-able, only then delete
                    If Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)) = 0 Then ' not saved
                        If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", _
                               My.Application.Info.Title & " - Confirm row delete", YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor
                            With flx
                                .Redraw = False
                                ' The current row is forced into the selection so a delete always
                                ' covers at least the row under the cursor, even when nothing was
                                ' highlighted.
                                .Rows(.Row).Selected = True
                                For Each rowSelected As C1.Win.C1FlexGrid.Row In .Rows.Selected
                                    ' Linked rows are cleared through the helpers, keyed by this
                                    ' main row's rowid with bill id 0, while the row still exists
                                    ' and its rowid can still be read.
                                    RemoveBillTableRows(0, flx_main.GetDataDisplay(rowSelected.Index, fcolMain.rowid), False, False)
                                    RemoveRecTableRows(0, flx_main.GetDataDisplay(rowSelected.Index, fcolMain.rowid), False)
                                    ' The detail grids are cut back to their header row so no
                                    ' detail rows remain for a main row that is being removed.
                                    flx_bills_entries.Rows.Count = 1
                                    flx_pay_entry.Rows.Count = 1
                                    flx_old_recipts.Rows.Count = 1
                                    .Rows.Remove(rowSelected.Index)
                                Next
                                .Redraw = True
                            End With
                            ' The balance is recalculated once, after all removals, rather than
                            ' once per row.
                            SetAcBalance()
                        End If
                    Else
                        Dim rowID As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid))
                        ' A fixed voucher makes the method return silently, with no message to the
                        ' user.
                        If _ComnFnc.IsFixedVoucher(rowID, _mnuType, _coid, conn) = True Then Exit Sub
                        Using fprivilege As New GARRETRA.Users.Privileges
                            ' The user's rights for this menu type are checked in view-only mode,
                            ' and a False result blocks the delete with a message.
                            If fprivilege.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.ViewOnly, conn) = False Then
                                MessageBox.Show("You don't have any permission to delete the payment voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End Using
                        If MessageBox.Show("This voucher already saved. Your saved voucher data will be lost." & vbCrLf & _
                                                 vbCrLf & "Are you sure you want to remove?", _
                                           My.Application.Info.Title & " - Confirm delete", YesNo, MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                            Me.Cursor = Cursors.WaitCursor
                            With flx
                                .Redraw = False
                                .Rows(.Row).Selected = True
                                ' The database steps are nested, so each runs only when the
                                ' previous one reported success. The ledger removal follows both
                                ' recdtrn deletes, and the bill add/less cleanup and helper calls
                                ' follow the ledger removal.
                                For Each rowSelected As C1.Win.C1FlexGrid.Row In .Rows.Selected
                                    ''*************************************
                                    ''***  Payment Voucher Removal Area
                                    ''*************************************
                                    ''Removing Root Node
                                    If (Services.ExecuteQuery("DELETE FROM recdtrn WHERE TrnasID=" & Val(flx_main.GetDataDisplay(rowSelected.Index, fcolMain.trid)) & ";", True, conn)) Then
                                        ''Remove Transaction Node
                                        If Services.ExecuteQuery("DELETE FROM recdtrn_trans WHERE SlipID=" & Val(flx_main.GetDataDisplay(rowSelected.Index, fcolMain.trid)) & ";", True, conn) Then
                                            ''Remove Ledger Node
                                            If Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PaymentEntry, Val(flx_main.GetDataDisplay(rowSelected.Index, fcolMain.voucher)), _mnuType, _coid, 0, 0, conn) Then
                                                ' Rows in bill_add_less_trans whose recpay_id equals
                                                ' this row's trid are deleted, and the query text
                                                ' ends with an explicit commit.
                                                If Val(flx_main.GetDataDisplay(rowSelected.Index, fcolMain.trid)) > 0 Then
                                                    Services.ExecuteQuery("DELETE FROM bill_add_less_trans WHERE recpay_id=" & Val(flx_main.GetDataDisplay(rowSelected.Index, fcolMain.trid)) & "; commit;", True, conn)
                                                End If

                                                ' Net amounts and extra bill data are updated while
                                                ' the row's cells are still readable, before the
                                                ' helpers run and the row is removed.
                                                UpdateNETAMOUNT(rowSelected.Index)
                                                UpdateBill_ExtraData(rowSelected.Index)
                                                RemoveBillTableRows(0, flx_main.GetDataDisplay(rowSelected.Index, fcolMain.rowid), True, False)
                                                RemoveRecTableRows(0, flx_main.GetDataDisplay(rowSelected.Index, fcolMain.rowid), False)
                                                MessageBox.Show("Payment Voucher " & flx_main.GetDataDisplay(rowSelected.Index, fcolMain.voucher) & " has bee removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            End If
                                        End If
                                    End If
                                    ' These resets and the row removal sit outside the nested
                                    ' checks, so the grid row goes even if a database step
                                    ' returned False.
                                    flx_bills_entries.Rows.Count = 1
                                    flx_pay_entry.Rows.Count = 1
                                    flx_old_recipts.Rows.Count = 1
                                    .Rows.Remove(rowSelected.Index)
                                Next
                                .Redraw = True
                            End With
                            SetAcBalance()
                        End If
                    End If
                Case "flx_bills_entries".ToUpper ' bills added
                    If MessageBox.Show("Are you sure you want to remove the selected Row(s)?" & vbCrLf & _
                   "Bill Add/Less entries will be deleted from bill, if existed.", _
                          My.Application.Info.Title & " - Confirm row delete", YesNo, MessageBoxIcon.Question, _
                          MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                        Me.Cursor = Cursors.WaitCursor
                        Dim billid As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid))
                        With flx
                            ' The bills grid's current row is added to the selection before redraw
                            ' is suspended, so the row under the cursor is always included.
                            .Rows(flx_bills_entries.Row).Selected = True
                            .Redraw = False
                            For Each rowSelected As C1.Win.C1FlexGrid.Row In .Rows.Selected
                                ' Each bill row's Billid and rowid are handed to both helpers so
                                ' its matching rows elsewhere are removed with it.
                                RemoveBillTableRows(flx_bills_entries.GetDataDisplay(rowSelected.Index, fcolbills.Billid), flx_bills_entries.GetDataDisplay(rowSelected.Index, fcolbills.rowid), False, True)
                                RemoveRecTableRows(flx_bills_entries.GetDataDisplay(rowSelected.Index, fcolbills.Billid), flx_bills_entries.GetDataDisplay(rowSelected.Index, fcolbills.rowid), True)
                                .Rows.Remove(rowSelected.Index)
                            Next
                            .Redraw = True
                        End With

                        ' update the database
                        If Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)) > 0 Then
                            ' For a saved voucher, all bill_add_less_trans rows whose recpay_id
                            ' equals the current main row's trid are deleted, matching the warning
                            ' in the confirmation text.
                            Dim deleteSql As String = _
                                "delete from bill_add_less_trans where (recpay_id=" & Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)) & ");"
                            Services.ExecuteQuery(deleteSql, True, conn)
                        End If
                        ' Pay entries and old receipts are cut back to their header row after the
                        ' bill rows change.
                        flx_pay_entry.Rows.Count = 1
                        flx_old_recipts.Rows.Count = 1
                    End If
                Case Else ' pay entries
                    If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", _
                           My.Application.Info.Title & " - Confirm row delete", YesNo, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        With flx
                            .Redraw = False
                            ' Unlike the other branches, the current row is not added to the
                            ' selection here, so only rows the user highlighted are removed.
                            For Each rowSelected As C1.Win.C1FlexGrid.Row In .Rows.Selected
                                RemoveRecTableRows(flx_pay_entry.GetDataDisplay(rowSelected.Index, fcolentry.Billid), flx_pay_entry.GetDataDisplay(rowSelected.Index, fcolentry.rowid), True)
                                .Rows.Remove(rowSelected.Index)
                            Next
                            .Redraw = True
                        End With
                    End If
            End Select
        Catch ex As Exception
            ' Errors go to the shared Exceptions handler with the method name. Rows removed before
            ' the failure stay removed.
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns the remark for main-grid row mrow. When adjbill is 1 and there is no user remark, it
    ''' is built from the bills grid's bill numbers joined by commas, optionally extended by the
    ''' user, and shortened if longer than 100 characters. Otherwise the remarks cell is returned
    ''' trimmed. On an exception, whatever text was built so far is returned.
    ''' </summary>
    Private Function GetRemarks(ByVal mrow As Integer) As String
        Dim s As String = ""
        Dim reason As String = ""
        Dim x As Integer = 0
        Try
            With flx_main
                If Val(.GetDataDisplay(mrow, fcolMain.adjbill)) = 1 Then
                    If .GetDataDisplay(mrow, fcolMain.user_remk).Trim.Length > 0 Then
                        s = .GetDataDisplay(mrow, fcolMain.user_remk)
                    Else
                        ' After the loop, x holds the index of the last bill row, which is the
                        ' number of bills. It later decides how an over-long remark is shortened.
                        For i As Integer = 1 To flx_bills_entries.Rows.Count - 1
                            s &= flx_bills_entries.GetDataDisplay(i, fcolbills.bno).Trim & ","
                            x = i
                        Next
                        ' Drops the trailing comma, so for bills 101 and 102 the text '101,102,'
                        ' becomes '101,102'.
                        s = Mid(s, 1, s.Length - 1)
                        If MessageBox.Show("Do you have any additional remark?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            ' The input box opens prefilled with the current bill list, and
                            ' whatever it returns is appended after a space.
                            reason = InputBox("Remark (Max. 80 Characters) : ", "Additional Remark", s)
                            s = s & " " & reason
                        End If
                        If s.Length > 100 Then
                            ' With more than two bills the user may collapse the list to
                            ' first-to-last form, e.g. '101,102,...,140' becomes '101 to 140'.
                            ' Declining keeps the full text. With two or fewer bills the text is
                            ' simply cut to its first 100 characters.
                            If x > 2 Then
                                If MessageBox.Show("Maximum Remark Length is 100. Current Remark Length is " & s.Length.ToString & "." & vbCrLf & "In saving balance characters will be lost." & vbCrLf & "Do you want to convert to 'From - To' style?", _
                                      My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                                    Dim starr() As String = s.Split(","c)
                                    If starr.Length > 0 Then
                                        s = starr(0) & " to " & starr(starr.Length - 1)
                                    End If
                                End If
                            Else
                                s = Mid(s, 1, 100)
                            End If
                        End If
                    End If
                Else
                    s = .GetDataDisplay(mrow, fcolMain.remarks).Trim
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetRemarks")
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Looks for pbno among the bills grid's bill numbers, ignoring case and surrounding spaces.
    ''' Row mRow is skipped so a row does not match itself. Returns True at the first hit, or False
    ''' when none is found or an exception occurs.
    ''' </summary>
    Private Function CheckDuplicateBill(ByVal pbno As String, ByVal mRow As Integer) As Boolean
        Dim ret As Boolean = False
        Dim showMsg As Integer = 0
        Try
            With flx_bills_entries
                For i As Integer = 1 To .Rows.Count - 1
                    If i <> mRow Then
                        If .GetDataDisplay(i, fcolbills.bno).Trim.ToUpper = pbno.Trim.ToUpper Then
                            ret = True
                            Exit For
                        End If
                    End If
                Next
                If ret = True Then

                Else

                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateBill")
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Shared by every button Enter handler below, while ChangeBtnColorOnLeave restores black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally

        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the Save, Print, Close, cancel and ok buttons, and sender is passed on as
    ''' the button that gained focus.
    ''' </summary>
    Private Sub btn_Save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Enter, _
                                                                     btn_Print.Enter, btn_Close.Enter, btn_cancel.Enter, btn_ok.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_Save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Leave, _
                                                                     btn_Print.Leave, btn_Close.Leave, btn_cancel.Leave, btn_ok.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub

    Private Sub msk_sdt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateMaskedTextBox.GotFocus, DateMaskedTextBox2.GotFocus
        ' sender is late bound, so SelectAll is resolved at run time on whichever date box got
        ' focus, letting typed input replace the whole date.
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Focus entry is forwarded to vnoEnter, and leaving is forwarded to vnoLeave below.
    ''' </summary>
    Private Sub txt_vno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_vno.GotFocus
        vnoEnter()
    End Sub
    Private Sub txt_vno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_vno.LostFocus
        vnoLeave()
    End Sub

    ''' <summary>
    ''' Only numeric text is checked, so an empty or non-numeric box passes without any lookup. The
    ''' lookup matches VoucherNo within this company and menu type. Declining the load leaves the
    ''' text as it is, and an unknown number shows a message and moves focus to txt_Slip. e.Cancel
    ''' is never set, so focus is never held in the box.
    ''' </summary>
    Private Sub txt_vno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_vno.Validating
        If IsNumeric(txt_vno.Text) Then
            If txt_vno.Text.Trim.Length > 0 Then
                If Services.EntryExist("recdtrn", "VoucherNo=" & txt_vno.Text.Trim & " AND CompanyID=" & _coid & " AND mnuType=" & _mnuType, Nothing, False) > 0 Then
                    Dim dres As DialogResult = MessageBox.Show("Voucher number already exist. Do you want to load it?", My.Application.Info.Title, _
                          CType(MessageBoxButtons.YesNo, MessageBoxButtons), MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If dres <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
                    LoadVoucher(txt_vno.Text.Trim)
                Else
                    MessageBox.Show("Voucher No. " & txt_vno.Text & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    txt_Slip.Focus()
                End If
            End If
        End If
    End Sub
End Class
