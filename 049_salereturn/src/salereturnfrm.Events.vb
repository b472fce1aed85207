Imports C1.Win.C1FlexGrid

' The form's event handlers that no piece of it declared: the form's own Load, Enter and KeyDown,
' the keys and focus of the head boxes, the misc grid (broker, haste, dhara, pay days, delivery
' to, remarks) and the add/less grid's context menu, written as the sibling entry forms
' (greypfrm and purchasefrm of 092) handle the same controls.
Partial Public Class salereturnfrm

    Private Sub salereturnfrm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        RefreshExistedBills()
    End Sub

    ''' <summary>Coming back to the form refreshes its lists (accounts, items, add/less).</summary>
    Private Sub salereturnfrm_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        If LOADING Then Exit Sub
        RefreshAllData(EumRefresh.All)
    End Sub

    ''' <summary>F9 closes the form; Ctrl+S saves as the Save button does.</summary>
    Private Sub salereturnfrm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then
            Me.Close()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S AndAlso btn_Save.Enabled Then
            e.SuppressKeyPress = True
            btn_Save.PerformClick()
        End If
    End Sub

    ''' <summary>The reservations held under the form's Tag (a viewed bill's, a new voucher's) are given back on closing, as the sales pad does.</summary>
    Private Sub salereturnfrm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If conn Is Nothing OrElse conn.State <> ConnectionState.Open Then Exit Sub
        Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
        Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
    End Sub

    ''' <summary>Entering a masked date puts the caret at its start.</summary>
    Private Sub txtmsk_Date_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtmsk_Date.GotFocus, TXT_REFDT.GotFocus, txtmsk_LRdt.Enter
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub txt_Account_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Account.GotFocus, txt_MainAc.GotFocus
        CType(sender, TextBox).SelectAll()
    End Sub

    ''' <summary>A chosen account's broker and misc details are filled when leaving its box.</summary>
    Private Sub txt_Account_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Account.LostFocus
        If Val(txt_Account.Tag) > 0 AndAlso Not EditMode Then SetAccountMiscInfo(CInt(Val(txt_Account.Tag)))
    End Sub

    Private Sub txt_MainAc_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_MainAc.LostFocus
        If Val(txt_MainAc.Tag) = 0 Then txt_MainAc.Tag = _mnuMasterAcID
    End Sub

    ''' <summary>Enter moves on to the next box, as in the other head boxes.</summary>
    Private Sub txt_Account_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Account.KeyPress, txt_MainAc.KeyPress, txt_sbill.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>Typing another sale bill number drops the ids of the bills chosen before.</summary>
    Private Sub txt_sbill_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_sbill.TextChanged
        If LOADING Then Exit Sub
        If txt_sbill.Text.Trim.Length = 0 Then txt_sbill.Tag = ""
    End Sub

    ''' <summary>
    ''' Enter on a line of the entry grid steps to its next editable column, adding a line after
    ''' the last one.
    ''' </summary>
    Private Sub flx_Entry_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles flx_Entry.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        With flx_Entry
            If .Row < .Rows.Fixed Then Exit Sub
            Dim icol As Integer = FindNextEditableCol(flx_Entry, .Row, .Col)
            If icol >= 0 Then
                .Col = icol
            ElseIf .Row < .Rows.Count - 1 Then
                .Row += 1
                FocusToColumn()
            Else
                InsertNewRowAtLast(flx_Entry)
            End If
        End With
    End Sub

    ''' <summary>The haste row offers the haste list; the other rows are typed.</summary>
    Private Sub flx_Misc_Defalt_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc_Defalt.BeforeEdit
        If e.Col <> 1 Then
            e.Cancel = True
        ElseIf e.Row = 1 AndAlso ("" & flx_Misc_Defalt.GetCellRange(1, 1).StyleNew.ComboList).Length = 0 Then
            LoadHasteToGrd()
        End If
    End Sub

    ''' <summary>
    ''' After the broker row (0) and the delivery row (4) the party lister (brokers only for row 0)
    ''' picks the account, whose id is kept in the row's UserData; after the last row (remarks)
    ''' focus goes to Save; otherwise to the next row.
    ''' </summary>
    Private Sub flx_Misc_Defalt_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc_Defalt.AfterEdit
        With flx_Misc_Defalt
            Try
                If e.Row = 0 OrElse e.Row = 4 Then
                    Dim dt As DataTable = ShowPartyLister(.GetDataDisplay(e.Row, e.Col), e.Row = 0)
                    If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                        .Item(e.Row, e.Col) = dt.Rows(0).Item("Account")
                        .Rows(e.Row).UserData = Val(dt.Rows(0).Item("TrnasID"))
                    End If
                End If
                If e.Row >= .Rows.Count - 1 Then
                    btn_Save.Focus()
                Else
                    .Row = e.Row + 1
                End If
            Catch ex As Exception
                Exceptions(ex.Message, "flx_Misc_Defalt_AfterEdit")
            End Try
        End With
    End Sub

    ''' <summary>Delete clears a misc value (and the account kept with it); Escape goes to Save.</summary>
    Private Sub flx_Misc_Defalt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_Misc_Defalt.KeyDown
        With flx_Misc_Defalt
            If e.KeyCode = Keys.Delete AndAlso .Col = 1 AndAlso .Row >= 0 Then
                .Item(.Row, 1) = If(.Row = 2 OrElse .Row = 3, CObj(0), "")
                .Rows(.Row).UserData = Nothing
            ElseIf e.KeyCode = Keys.Escape Then
                btn_Save.Focus()
            End If
        End With
    End Sub

    Private Sub mitm_InsertLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_InsertLast.Click
        InsertNewRowAtLast(flx_AddLess)
    End Sub

    Private Sub mitm_Inserthere_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Inserthere.Click
        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
    End Sub

    Private Sub mitm_Removerow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Removerow.Click
        RemoveSelectedRows(flx_AddLess)
        CalculateNETAmount(True)
    End Sub

End Class
