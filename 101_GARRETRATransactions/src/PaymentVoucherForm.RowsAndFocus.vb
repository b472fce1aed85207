' Removes rows from the payment voucher form's grids, builds voucher remarks, checks for repeated
' bill numbers and handles focus and validation for the form's buttons and text boxes. In
' flx_main, a row whose trid is 0 is removed only from the grid. A row with a saved trid is
' deleted from recdtrn, recdtrn_trans and bill_add_less_trans after a privilege check, and is also
' passed to RemoveFromGARRETRA. Both paths call RemoveBillTableRows and RemoveRecTableRows with
' the row's rowid, reset the three detail grids to their header row, and then call SetAcBalance.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a path by comparing the upper-cased grid name with flx_main and flx_bills_entries. Any
    ''' other grid has its columns read through flx_pay_entry with fcolentry. Exceptions go to
    ''' Exceptions, and Finally restores the default cursor on every exit.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim remrk As String = ""

        Try
            ' Row 0 is the header, so a count of 1 or less means there are no data rows to remove.
            If flx.Rows.Count <= 1 Then Exit Sub
            ' Nothing is removed when _ComnFnc.IsCompanyClosed returns True for this database and
            ' company.
            If _ComnFnc.IsCompanyClosed(conn.Database, _coid, conn) Then Exit Sub
            Select Case flx.Name.ToUpper
                Case flx_main.Name.ToUpper
                    ' Val returns 0 for blank or non-numeric text, so a trid of 0 means the
                    ' voucher has not been saved and no database statement runs on this path.
                    If Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)) = 0 Then
                        If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm row delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
                        Me.Cursor = Windows.Forms.Cursors.WaitCursor
                        With flx
                            .Redraw = False
                            ' Selecting the cursor row makes sure the current row is removed even
                            ' when the user made no explicit selection.
                            .Rows(.Row).Selected = True
                            For Each row As C1.Win.C1FlexGrid.Row In .Rows.Selected
                                ' Passes 0 as the first argument with the main row's rowid, so the
                                ' calls work from the main row's rowid rather than from a
                                ' particular bill.
                                RemoveBillTableRows(0, CInt(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)))
                                RemoveRecTableRows(0, CInt(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)))
                                ' The detail grids show data for the current main row, so each one
                                ' is cut back to its header row once that row goes.
                                flx_bills_entries.Rows.Count = 1
                                flx_pay_entry.Rows.Count = 1
                                flx_old_recipts.Rows.Count = 1
                                .Rows.Remove(row.Index)
                            Next
                            .Redraw = True
                        End With
                        SetAcBalance()
                    Else
                        Dim tid As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid))
                        ' When IsFixedVoucher returns True, the method returns without any
                        ' message.
                        If _ComnFnc.IsFixedVoucher(tid, _mnuType, _coid, conn) Then Exit Sub
                        Using Privs As New GARRETRA.Users.Privileges
                            ' Deleting a saved voucher requires the delete privilege for this user
                            ' and _mnuType.
                            If Privs.GetMenuPrivilege(_UserID, _mnuType, GARRETRA.Users.Privileges.ModeEnum.delete, conn) = False Then
                                Windows.Forms.MessageBox.Show("You don't have any permission to delete the payment voucher.", _
                                             My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End Using
                        If MessageBox.Show("This voucher already saved. Your saved voucher data will be lost." + vbNewLine + vbNewLine + _
                            "Are you sure you want to remove?", My.Application.Info.Title & " - Confirm delete", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
                        Me.Cursor = Windows.Forms.Cursors.WaitCursor
                        With flx
                            .Redraw = False
                            .Rows(.Row).Selected = True
                            For Each row As C1.Win.C1FlexGrid.Row In .Rows.Selected
                                ' The action log is written before any delete statement runs.
                                _ComnFnc.WriteActionLog(Me.MdiParent, _coid, _UserID, CInt(Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid))), _mnuType, Common.Enumerations.LogActions.delete, conn)
                                ' Each step runs only if the previous one returned True: recdtrn,
                                ' then recdtrn_trans, then RemoveFromGARRETRA. RemoveFromGARRETRA
                                ' is keyed by the voucher column, not by trid.
                                If Services.ExecuteQuery("DELETE FROM recdtrn WHERE TrnasID=" & Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) & ";", True, conn) = True Then
                                    If Services.ExecuteQuery("DELETE FROM recdtrn_trans WHERE SlipID=" & Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) & ";", True, conn) = True Then
                                        If Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PaymentEntry, Val(flx_main.GetDataDisplay(row.Index, fcolMain.voucher)), _mnuType, _coid, 0, 0, conn) Then
                                            If Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) > 0 Then
                                                ' For example, trid 57 produces "DELETE FROM
                                                ' bill_add_less_trans WHERE recpay_id=57; commit;".
                                                Services.ExecuteQuery("DELETE FROM bill_add_less_trans WHERE recpay_id=" & Val(flx_main.GetDataDisplay(row.Index, fcolMain.trid)) _
                                                                      & "; commit;", True, conn)
                                            End If
                                            ' This runs while the main row is still in the grid,
                                            ' because it is given row.Index.
                                            UpdateNETAMOUNT(row.Index)
                                            ' Like UpdateNETAMOUNT, this is given row.Index, so it
                                            ' runs before the row leaves the grid.
                                            UpdateBill_ExtraData(row.Index)
                                            ' The extra True argument appears only on the
                                            ' saved-voucher path; the unsaved path omits it.
                                            RemoveBillTableRows(0, CInt(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)), True)
                                            RemoveRecTableRows(0, CInt(flx_main.GetDataDisplay(row.Index, fcolMain.rowid)))
                                            ' This message appears only when all three chained
                                            ' steps returned True. The grid row below is removed
                                            ' whichever way they turned out.
                                            MessageBox.Show("Payment Voucher " & flx_main.GetDataDisplay(row.Index, fcolMain.voucher) & " has bee removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                    End If
                                End If
                                flx_bills_entries.Rows.Count = 1
                                flx_pay_entry.Rows.Count = 1
                                flx_old_recipts.Rows.Count = 1
                                .Rows.Remove(row.Index)
                            Next
                            .Redraw = True
                        End With
                        SetAcBalance()
                    End If

                Case flx_bills_entries.Name.ToUpper
                    ' The rows are deleted only when the user answers Yes.
                    If MessageBox.Show("Are you sure you want to remove the selected Row(s)?" & vbCrLf & "Bill Add/Less entries will be deleted from bill, if existed.", My.Application.Info.Title & " - Confirm row delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Me.Cursor = Windows.Forms.Cursors.WaitCursor
                        Dim tid As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid))
                        With flx
                            ' Selecting the bill grid's cursor row makes sure the current bill row
                            ' is included in the removal.
                            .Rows(flx_bills_entries.Row).Selected = True
                            .Redraw = False
                            For Each row As C1.Win.C1FlexGrid.Row In .Rows.Selected

                                ' Each bill row passes its own Billid and rowid, so only the
                                ' entries tied to that bill and row are targeted.
                                RemoveBillTableRows(CInt(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.Billid)), CInt(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.rowid)), False, True)
                                RemoveRecTableRows(CInt(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.Billid)), CInt(flx_bills_entries.GetDataDisplay(row.Index, fcolbills.rowid)), True)
                                .Rows.Remove(row.Index)
                            Next
                            .Redraw = True
                            ' For a saved voucher, every bill_add_less_trans row with this
                            ' voucher's recpay_id is deleted, not only those of the removed bills.
                            ' For example, trid 57 gives "delete from bill_add_less_trans where
                            ' (recpay_id=57);".
                            If Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)) > 0 Then
                                Dim sqlstr As String = "delete from bill_add_less_trans where (recpay_id=" & Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid)) & ");"
                                Services.ExecuteQuery(sqlstr, True, conn)
                            End If
                            ' Both grids are reset to their header row after bill rows are
                            ' removed.
                            flx_pay_entry.Rows.Count = 1
                            flx_old_recipts.Rows.Count = 1
                        End With
                    End If
                Case Else
                    ' This path does not select the cursor row first, so only rows already in
                    ' Rows.Selected are removed.
                    If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm row delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Me.Cursor = Windows.Forms.Cursors.WaitCursor
                        With flx
                            .Redraw = False
                            For Each row As C1.Win.C1FlexGrid.Row In .Rows.Selected
                                RemoveRecTableRows(CInt(flx_pay_entry.GetDataDisplay(row.Index, fcolentry.Billid)), CInt(flx_pay_entry.GetDataDisplay(row.Index, fcolentry.rowid)), True)
                                .Rows.Remove(row.Index)
                            Next
                            .Redraw = True
                        End With
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Returns the remark for main row mrow. If adjbill is not 1, it returns the trimmed remarks
    ''' column. If adjbill is 1, a non-blank user_remk is used as is; otherwise the remark is built
    ''' from the bill numbers. If an exception occurs, the partly built text is returned.
    ''' </summary>
    Private Function GetRemarks(ByVal mrow As Integer) As String
        Dim msg As String = "", nwremrk As String = "", ccount As Integer = 0
        Try
            With flx_main
                If Val(.GetDataDisplay(mrow, fcolMain.adjbill)) = 1 Then
                    If .GetDataDisplay(mrow, fcolMain.user_remk).Trim.Length > 0 Then
                        msg = .GetDataDisplay(mrow, fcolMain.user_remk)
                    Else
                        ' Joins the bill numbers in the bill grid. For bills 101 and 102, msg
                        ' becomes "101,102," and ccount ends at 2, the index of the last bill row.
                        For I = 1 To flx_bills_entries.Rows.Count - 1
                            msg = msg & flx_bills_entries.GetDataDisplay(I, fcolbills.bno).Trim & ","
                            ccount = I
                        Next
                        ' Drops the trailing comma, turning "101,102," into "101,102".
                        msg = Mid(msg, 1, msg.Length - 1)
                        If MessageBox.Show("Do you have any additional remark?", My.Application.Info.Title, MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' The input box is prefilled with msg. Cancel returns an empty string,
                            ' which still leaves msg with a trailing space.
                            nwremrk = InputBox("Remark (Max. 80 Characters) : ", "Additional Remark", msg)
                            msg = msg & " " & nwremrk
                        End If
                        ' 100 characters is the limit applied here. With more than two bills, the
                        ' user may switch to the 'From - To' form.
                        If msg.Length > 100 Then
                            If ccount > 2 Then
                                If MessageBox.Show("Maximum Remark Length is 100. Current Remark Length is " & msg.Length.ToString & "." & vbCrLf & "In saving balance characters will be lost." _
                                                   & vbCrLf & "Do you want to convert to 'From - To' style?", My.Application.Info.Title, MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    Dim mselected() As String
                                    mselected = msg.Split(","c)
                                    If mselected.Length > 0 Then
                                        ' Keeps only the first and last comma-separated pieces.
                                        ' "101,...,130 note" becomes "101 to 130 note", because
                                        ' any added remark stays attached to the last bill.
                                        msg = mselected(0) & " to " & mselected(mselected.Length - 1)
                                    End If
                                End If
                            Else
                                ' With two bills or fewer, the text is cut to its first 100
                                ' characters.
                                msg = Mid(msg, 1, 100)
                            End If

                        End If
                    End If
                Else
                    msg = .GetDataDisplay(mrow, fcolMain.remarks).Trim
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetRemarks")
        End Try
        Return msg
    End Function

    ''' <summary>
    ''' Compares pbno with the trimmed, upper-cased bill number of every bill grid row except mRow,
    ''' so the row being edited never matches itself. It returns True on the first match; it returns
    ''' False when there is no match or an exception occurs.
    ''' </summary>
    Private Function CheckDuplicateBill(ByVal pbno As String, ByVal mRow As Integer) As Boolean
        Dim Duplicat As Boolean = False
        Dim fcode As Integer = 0
        Try
            With flx_bills_entries
                For i As Integer = 1 To .Rows.Count - 1
                    If i <> mRow Then
                        If .GetDataDisplay(i, fcolbills.bno).Trim.ToUpper = pbno.Trim.ToUpper Then
                            Duplicat = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateBill")
        End Try
        Return Duplicat
    End Function

    ''' <summary>
    ''' Marks the button that has focus by making its text red. ChangeBtnColorOnLeave sets it back
    ''' to black.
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
    ''' One shared handler serves five buttons. sender is passed to a Button parameter through
    ''' implicit conversion.
    ''' </summary>
    Private Sub btn_Save_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Enter, btn_Save.Enter, btn_Close.Enter, _
                btn_ok.Enter, btn_cancel.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub
    Private Sub btn_Save_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Leave, btn_Save.Leave, btn_Close.Leave, _
                btn_ok.Leave, btn_cancel.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub
    ''' <summary>
    ''' SelectAll is called late-bound on sender, so the date text is fully selected when either
    ''' masked box gets focus.
    ''' </summary>
    Private Sub msk_sdt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateMaskedTextBox.GotFocus, DateMaskedTextBox2.GotFocus
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Focus entry and exit on txt_vno are passed to vnoEnter and vnoLeave.
    ''' </summary>
    Private Sub txt_vno_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vno.GotFocus
        vnoEnter()
    End Sub
    Private Sub txt_vno_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_vno.LostFocus
        vnoLeave()
    End Sub
    ''' <summary>
    ''' e.Cancel is never set, so validation never keeps focus in txt_vno. Non-numeric text is
    ''' ignored. A voucher that exists for this company and _mnuType can be loaded with LoadVoucher.
    ''' If none exists, the user is warned and focus moves to txt_Slip.
    ''' </summary>
    Private Sub txt_vno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_vno.Validating
        If IsNumeric(txt_vno.Text) Then
            If txt_vno.Text.Trim.Length > 0 Then
                If Services.EntryExist("recdtrn", "VoucherNo=" & txt_vno.Text.Trim & " AND CompanyID=" & _coid & " AND mnuType=" & _mnuType, Nothing, False) > 0 Then
                    Dim msgr As DialogResult
                    msgr = MessageBox.Show("Voucher number already exist. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If msgr = Windows.Forms.DialogResult.Yes Then
                        ' LoadVoucher runs only when the user answers Yes. Answering No leaves the
                        ' form as it is.
                        LoadVoucher(CInt(txt_vno.Text.Trim))
                    Else
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("Voucher No. " & txt_vno.Text & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    txt_Slip.Focus()
                End If
            End If
        End If
    End Sub
End Class
