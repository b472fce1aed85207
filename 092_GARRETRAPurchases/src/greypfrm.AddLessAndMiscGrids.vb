' Handles keyboard, mouse and editing events for the purchase form's date box, calendar popup,
' entry grid, Add/Less grid and miscellaneous grid, and reloads the form's lookup lists. Edits to
' the Add/Less grid are checked column by column, followed by CalculateNETAmount, then moved on by
' FindNextEditableCol, and the grid's serial numbers are renumbered afterwards. The miscellaneous
' grid follows a fixed column order (1, 3, 5, 7) and leads to the Save button. The handlers share
' the form's _bckColor marker colour, the AUTO_ADD_LESS and EditMode flags, and the bill date
' typed in txtmsk_Date.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers.Product
Imports GARRETRA.Common.Constants

Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

#Region "Form Events"
    ''' <summary>
    ''' Keys.Escape and Keys.Enter have the same values as the ASCII codes 27 and 13, so they can be
    ''' compared with Asc of the typed character. Escape hides the calendar without changing the
    ''' date, while Enter copies _SelectedDate into the date box first.
    ''' </summary>
    Private Sub MCalendar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MCalendar.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Focus()
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Text = _SelectedDate
            txtmsk_Date.Focus()
        End If
    End Sub
    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_o_close.Enter, btn_Save.Enter, btn_Refresh.Enter, btn_Print.Enter, btn_o_ok.Enter, btn_Previous.Enter, btn_Next.Enter, btn_Close.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub
    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_o_close.Leave, btn_Save.Leave, btn_Refresh.Leave, btn_Print.Leave, btn_o_ok.Leave, btn_Previous.Leave, btn_Next.Leave, btn_Close.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub
    ''' <summary>
    ''' sender is late bound, so SelectAll runs on whichever of these text boxes took focus and
    ''' highlights its whole text for overtyping.
    ''' </summary>
    Private Sub txt_Account_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.Enter, txt_Challan.Enter, txt_MainAc.Enter, txt_VucherNo.Enter, txt_Bill.Enter
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' Shows the item lister panel just under the active entry-grid cell, or hides it when mShow is
    ''' False.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                ' Height is half the grid's height, rounded when stored, so a grid 301 pixels high
                ' gives a 150-pixel panel.
                pnl_ItemList.Height = (flx_Entry.Height / 2)
                With flx_Entry
                    ' Grid cell rectangles are relative to the grid, so the grid and group box
                    ' offsets are added to get form coordinates. For example, a cell top of 40 and
                    ' height of 20, with grid top 10 and group box top 100, gives 170, which is
                    ' just below the cell.
                    pnl_ItemList.Top = .GetCellRect(flx_Entry.Row, flx_Entry.Col).Top + flx_Entry.Top + gpBx_Entry.Top + .GetCellRect(flx_Entry.Row, flx_Entry.Col).Height
                    pnl_ItemList.Left = .Cols("desc1").Left + flx_Entry.Left + gpBx_Entry.Left
                    pnl_ItemList.Visible = mShow
                    pnl_ItemList.BringToFront()
                End With
            Else
                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub
    Private Sub txtmsk_Date_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmsk_Date.KeyDown
        ' Ctrl+Enter is tested first, so it toggles the calendar. Plain Enter only reaches the Tab
        ' branch below.
        If e.KeyCode = Keys.Enter And e.Control Then
            If MCalendar.Visible Then
                MCalendar.SendToBack()
                MCalendar.Visible = False
                sender.Focus()
            Else
                MCalendar.BringToFront()
                MCalendar.Visible = True
                MCalendar.Focus()
            End If
        ElseIf e.KeyCode = Keys.Up Then
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
#End Region

#Region "Entry Form"
    ''' <summary>
    ''' Row 0 is the header, so the cursor is put on the Desc1 column only when at least one data
    ''' row exists.
    ''' </summary>
    Private Sub flx_Entry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_Entry.Enter
        Try
            With flx_Entry
                If .Rows.Count > 1 Then
                    .Col = .Cols("Desc1").Index
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fE # GFO")
        End Try
    End Sub
    Private Sub flx_Entry_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_Entry.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call SetContextMenu(True)
        End If
    End Sub
#End Region

#Region "Maaltaxdetails Form"
    Private Sub txt_Challan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Challan.KeyDown
        ' Tag stays 1 after any key and returns to 0 only when Enter or Down moves the focus on.
        ' Up therefore leaves it at 1.
        txt_Challan.Tag = 1
        If e.KeyCode = Keys.Up Then
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
            txt_Challan.Tag = 0
        End If
    End Sub
#End Region

#Region "flx_AddLess Cell Events"
    ''' <summary>
    ''' Decides which Add/Less cells may be edited, based on the row's Behavior text, its TransID
    ''' and the cell's display colour.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.BeforeEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                ' A row with no Behavior value leaves the Try block without cancelling, so editing
                ' stays allowed.
                If IsNothing(flx_AddLess.Item(e.Row, flxALCols.Behavior)) Then Exit Try
                ' For any row whose Behavior contains "GST", an edit of PostInAC or RateAmount is
                ' refused and PostInAC is forced to checked.
                If flx_AddLess.Item(e.Row, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                    Select Case e.Col
                        Case flxALCols.PostInAC, flxALCols.RateAmount
                            flx_AddLess.SetCellCheck(e.Row, flxALCols.PostInAC, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            e.Cancel = True
                    End Select
                Else
                    Dim ActiveCellArea As C1.Win.C1FlexGrid.CellRange
                    ActiveCellArea = .GetCellRange(e.Row, e.Col)

                    If e.Col <> flxALCols.Description Then
                        ' The branch is empty on purpose. A cell already painted with _bckColor
                        ' keeps the default e.Cancel of False and stays editable. Without this
                        ' branch it would fall through to the TransID checks.
                        If ActiveCellArea.StyleDisplay.BackColor = _bckColor Then
                        ' Rows without a TransID, or with TransID 0, have nothing behind them, so
                        ' every column except Description is locked.
                        ElseIf .Cols(flxALCols.TransID)(e.Row) = Nothing Then
                            e.Cancel = True
                        ElseIf .Cols(flxALCols.TransID)(e.Row) = 0 Then
                            e.Cancel = True
                        ElseIf flx_AddLess.Item(e.Row, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                            If e.Col = flxALCols.PostInAC Then
                                e.Cancel = True
                            Else
                                e.Cancel = False
                            End If
                        Else
                            e.Cancel = False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fAddLess # BE")
        Finally
        End Try
    End Sub
    Private Sub flx_AddLess_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_AddLess.Enter
        Try
            If AUTO_ADD_LESS Then
                If EditMode = False Then
                    ' The automatic Add/Less fill runs only for new entries, never in EditMode.
                    ' The call receives the gross amount, the account from txt_Account.Tag and
                    ' lbl_TDS_msg.Tag. When it succeeds, that Tag is used as the label's
                    ' visibility and the net amount is recalculated.
                    If _ComnFunc.SetStaticALData(flx_AddLess, flx_Entry, _mnuType, Val(txt_Account.Tag), GetGrossAmt, _CompanyID, _AcYear, txt_MainAc.Text, , conn, lbl_TDS_msg.Tag) Then
                        lbl_TDS_msg.Visible = lbl_TDS_msg.Tag
                        Call CalculateNETAmount(True)
                    End If
                End If
            End If
            With flx_AddLess
                If .Rows.Count > 1 Then
                    .Col = flxALCols.Description
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fAL # GFO")
        End Try
    End Sub
    Private Sub flx_AddLess_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                ' A plain Q, with neither Ctrl nor Shift held, writes the clipboard text into the
                ' current cell instead of typing the letter.
                If e.Control = False _
                And e.Shift = False _
                And e.KeyCode = Keys.Q Then
                    flx_AddLess.Item(flx_AddLess.Row, flx_AddLess.Col) = Clipboard.GetText
                    Exit Sub
                End If
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Enter on RateAmount steps one column right.
                        If .Col = flxALCols.RateAmount Then
                            .Col += 1
                        End If
                    Case Keys.Escape
                        ' Escape on an empty Description leaves the grid and moves to the first
                        ' column of flx_Misc_Defalt.
                        If .Col = flxALCols.Description Then
                            If .Item(.Row, flxALCols.Description) = "" Then
                                flx_Misc_Defalt.Focus()
                                flx_Misc_Defalt.Col = 1
                            End If
                        End If
                    Case Keys.Apps
                        Call SetContextMenu(False)
                    Case 45 And e.Shift = True
                        Call InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
                    Case 46 And e.Shift = True
                        Call RemoveSelectedRows(flx_AddLess)
                End Select
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fAddLess # KD")
        Finally

        End Try
    End Sub
    Private Sub flx_AddLess_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_AddLess.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call SetContextMenu(False)
        End If
    End Sub

    ''' <summary>
    ''' Checks the edited cell, recalculates the net amount and then moves the cursor. The Finally
    ''' block renumbers the rows even when one of the Exit Sub lines below is taken, because Exit
    ''' Sub inside Try still runs Finally.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                Dim nextColIndex As Integer
                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(False)
                ElseIf e.Col = flxALCols.Description Then
                    ' An empty Description is rejected. A non-empty one is resolved through
                    ' SearchAddLessDescription, and a failed recalculation returns the cursor to
                    ' Description.
                    If .Item(e.Row, e.Col) <> "" And IsNothing(.Item(e.Row, e.Col)) = False Then
                        Call SearchAddLessDescription(.Item(e.Row, flxALCols.Description), e.Row)
                        If CalculateNETAmount(False) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If

                    Else
                        MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                ElseIf e.Col = flxALCols.RateAmount Then
                    ' Zero or negative values are reported, but the value is left in the cell and
                    ' the cursor stays on it.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    End If
                    ' Percentage rows accept only values up to 100. For example, 120 is reset to 0
                    ' with a message, while 18 goes on to recalculation. Amount-kind rows have no
                    ' upper limit.
                    If .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                        If .Item(e.Row, e.Col) > 100 Then
                            .Item(e.Row, e.Col) = 0
                            MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                            .Col = e.Col
                            Exit Sub
                        Else
                            If CalculateNETAmount(False) = False Then
                                .Col = flxALCols.Description
                                Exit Sub
                            End If
                        End If
                    Else
                        If CalculateNETAmount(False) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    ' When CO_GST_AMT_EDIT is "1", the cursor steps right and the recalculation
                    ' result is ignored. The sub exits here, so FindNextEditableCol is skipped for
                    ' OnAmount.
                    If APP_OPTION.CO_GST_AMT_EDIT = "1" Then
                        .Col += 1
                        Call CalculateNETAmount(True)
                        Exit Sub
                    Else
                        If CalculateNETAmount(True) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    End If
                ElseIf e.Col = flxALCols.ALAmount Then
                    Call CalculateNETAmount(True)
                End If
                ' -2 means a new row is appended. -1 means the edited row is finished, so the
                ' cursor goes to the next row, or to a new row if this was the last one. Any other
                ' value is the column to move to.
                nextColIndex = FindNextEditableCol(flx_AddLess, e.Row, e.Col)
                If nextColIndex = -2 Then
                    Call InsertNewRowAtLast(flx_AddLess)
                    .Col = 1
                ElseIf nextColIndex = -1 Then
                    If e.Row = .Rows.Count - 1 Then
                        Call InsertNewRowAtLast(flx_AddLess)
                    Else
                        .Row = e.Row + 1
                    End If
                    .Col = 1
                Else
                    .Col = nextColIndex
                End If
                ' Resetting nextColIndex to 0 has no effect on the cursor.
                nextColIndex = 0
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fAddLess # AE")
        Finally
            Call SetGrdSrNos(flx_AddLess)
        End Try
    End Sub

#End Region

#Region "flx_Misc Cell Events"
    ''' <summary>
    ''' Moves the cursor through columns 1, 3, 5 and 7 in that order, and then on to the next row or
    ''' to the Save button.
    ''' </summary>
    Private Sub flx_Misc_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.AfterEdit
        Try
            With flx_Misc
                Select Case e.Col
                    Case 1
                        .Col = 3
                    Case 3
                        ' Row 0, column 3 holds the LR date. It must fall between the bill date in
                        ' txtmsk_Date and the calendar's MaxDate. For example, an LR date one day
                        ' before the bill date is replaced by the bill date. Text that cannot be
                        ' parsed throws an error, which goes to Exceptions.
                        If e.Row = 0 Then
                            If Date.Parse(.Item(e.Row, e.Col).ToString) < Date.Parse(txtmsk_Date.Text) _
                                  Or Date.Parse(.Item(e.Row, e.Col).ToString) > MCalendar.MaxDate Then
                                MsgBox("Invalid LR Date." & vbCrLf & "Check the Bill date or Ending date of this Accounting Period.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                .Item(e.Row, e.Col) = txtmsk_Date.Text
                                .Col = 5
                            Else
                                .Col = 5
                            End If
                        Else
                            .Col = 5
                        End If
                    Case 5
                        .Col = 7
                    Case 7
                        If e.Row < .Rows.Count - 1 Then
                            .Row = e.Row + 1
                            .Col = 1
                        Else
                            btn_Save.Focus()
                        End If
                End Select
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "f_MiscGrd # AE")
        End Try
    End Sub
    Private Sub flx_Misc_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.BeforeEdit
        Try
            With flx_Misc
                ' Here the rule is the reverse of the Add/Less grid: columns shown in _bckColor
                ' are read-only, and all other columns can be edited.
                If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then e.Cancel = True Else e.Cancel = False
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "f_MiscGrd # BE")
        End Try
    End Sub
    ''' <summary>
    ''' Puts the cursor on the first editable cell of the LR row.
    ''' </summary>
    Private Sub flx_Misc_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        flx_Misc.Row = 0
        flx_Misc.Col = 1
    End Sub
    Private Sub flx_Misc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Misc.KeyDown
        Try
            Me.Cursor = Cursors.WaitCursor
            If e.KeyCode = Keys.Delete Then
                With flx_Misc
                    ' Delete blanks the current cell, except the LR date, which must always keep a
                    ' value because the date check above depends on it.
                    If .Row = 0 And .Col = 3 Then
                        MessageBox.Show("LR Date can not be removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        .Item(.Row, .Col) = ""
                    End If
                End With
            ElseIf e.KeyCode = Keys.Escape Then
                btn_Save.Focus()
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "fMisc_KDn # F2 Force")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Enter on a column shown in _bckColor skips one column to the right. Escape jumps to Save.
    ''' </summary>
    Private Sub flx_Misc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            With flx_Misc
                If Asc(e.KeyChar) = Keys.Enter Then
                    If .Cols(.Col).StyleDisplay.BackColor = _bckColor Then .Col += 1
                ElseIf Asc(e.KeyChar) = Keys.Escape Then
                    btn_Save.Focus()
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "f_MiscGrd # KP")
        End Try
    End Sub


#End Region

#Region "Refresh"
    ''' <summary>
    ''' Returns True unless a loader throws. An EumRefresh value with no matching Case does nothing
    ''' and still returns True.
    ''' </summary>
    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        RefreshAllData = False
        Try
            Select Case Refreshing
                ' All reloads the six lists, one after another, in the order shown.
                Case EumRefresh.All
                    Call RefreshItemList()
                    Call LoadAddLessDescriptionsToGrd()
                    Call LoadHasteToGrd()
                    Call LoadTransporterToGrd()
                    Call LoadCheckers()
                    Call LoadGodowns()
                Case EumRefresh.Transporter
                    Call LoadTransporterToGrd()
                Case EumRefresh.Haste
                    Call LoadHasteToGrd()
                Case EumRefresh.ItemList
                    Call RefreshItemList()
                Case EumRefresh.EntryType
                    Call LoadAddLessDescriptionsToGrd()
                Case EumRefresh.Checker
                    Call LoadCheckers()
                Case EumRefresh.Godown
                    Call LoadGodowns()
            End Select
            RefreshAllData = True
        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshData")
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Loads the item master for the company as of the date in txtmsk_Date and binds it to the item
    ''' lister grid.
    ''' </summary>
    Private Sub RefreshItemList()

        Dim DtItmLst As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            Call ShowProcess(True, "Refreshing Item List")
            DtItmLst = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, , conn).Tables(0)
            pnl_ItemList.Width = 700
            With flx_ItemList
                .DataSource = DtItmLst
                For I As Integer = 0 To .Cols.Count - 1
                    ' Column names are compared in upper case. Code, ItemName, PurcRate,
                    ' Description and Stock get fixed widths, with three decimals for the rate and
                    ' the stock. Every other returned column is hidden.
                    Select Case .Cols(I).Name.ToUpper
                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 200
                        Case "PurcRate".ToUpper
                            .Cols("PurcRate").Width = 80
                            .Cols("PurcRate").Format = "0.000"
                        Case "Description".ToUpper
                            .Cols("Description").Width = 200
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 100
                            .Cols("Stock").Format = "0.000"
                        Case Else
                            .Cols(I).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshItemList")
        Finally
            ' Runs even when loading fails, so the progress display and the wait cursor are always
            ' cleared.
            Call ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
