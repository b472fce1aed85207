' Handles row editing on the purchase form's item-entry grid (flx_Entry) and its add/less grid
' (flx_AddLess). Key presses, right clicks and context-menu items all lead to the same helpers for
' copying, pasting, inserting, clearing and removing rows. Each helper that changes rows then
' calls SetGrdSrNos, and pasting or removing rows also re-runs the formula, total and net-amount
' routines. Copy and paste share the form-level CopiedString, so CopyRow must run before PasteRow
' has anything to use. In both grids row 0 is never edited, so a row count above 1 is the test for
' whether any data rows exist. The file also runs the pop-up calendar behind the date box, places
' the item lister panel and colours or selects controls as they gain focus.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports GARRETRA.Enumerations.ColumnsEnumerations
Imports GARRETRA.Validator.Interface.IUserInputValidation
Imports GARRETRA.Enumerations
Imports GARRETRA.Options
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Enumerations.ColumnsEnumerations.PURCHASE_COLS
Imports System.ComponentModel
Imports System.Drawing.Text


Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Routes entry-grid keystrokes to the row helpers. Each Case value is an enum And a Boolean,
    ''' and the Boolean becomes -1 or 0. For Insert without Shift, "Keys.Insert And Not e.Shift" is
    ''' Keys.Insert And -1, which is Keys.Insert, while "Keys.Insert And e.Shift" is 0 and cannot
    ''' match. With Shift held the two results swap. Delete, Ctrl+T, Ctrl+V and Ctrl+F follow the
    ''' same pattern.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown
        Try
            With flx_Entry
                Select Case e.KeyCode
                    Case Keys.Escape
                        If .Col = .Cols("desc1").Index Then
                            If .Item(.Row, "desc1") = "" Then
                            End If
                        End If
                    ' The Applications (menu) key sets up the entry menu the same way a right
                    ' click does.
                    Case Keys.Apps
                        SetContextMenu(True)
                    Case Keys.Insert And Not e.Shift
                        InsertNewRowAtLast(flx_Entry)
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_Entry, .Row)
                    Case Keys.Delete And Not e.Shift
                        ClearCellData(flx_Entry, .Row, .Col)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_Entry)
                    Case Keys.T And e.Control
                        CopyRow()
                    Case Keys.V And e.Control
                        PasteRow()
                    Case Keys.F And e.Control
                        ' The formula viewer is created for a single call and disposed straight
                        ' after it shows the current column's formula.
                        Dim frml As New EPTEngineEv.EPTEngneEvx
                        frml.ShowColumnFormula(flx_Entry, .Col)
                        frml.Dispose()

                End Select
            End With
        Catch ex As Exception
            ' Any failure in the handler is passed to the form's shared Exceptions reporter with a
            ' short location tag, not left to propagate.
            Exceptions(ex.Message, "fEntry # KDn")
        Finally

        End Try
    End Sub

#Region "Cell Operations"
    Private Sub CreateNewItem(ByVal mRow As Integer)
        Try

        Catch ex As Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Copies the current row of flx_Entry into CopiedString, where PasteRow can later find it;
    ''' column 0 is not copied.
    ''' </summary>
    Private Sub CopyRow()
        Try
            Cursor = Cursors.WaitCursor
            ' Each cell from column 1 onward is written followed by a null character. Column i
            ' therefore sits at position i - 1 after the split, and the trailing separator yields
            ' one extra empty element.
            CopiedString = ""
            For i = 1 To flx_Entry.Cols.Count - 1
                CopiedString = CopiedString & flx_Entry(flx_Entry.Row, i) & ControlChars.NullChar
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CopyRow")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Pastes the row held in CopiedString, which CopyRow builds. An empty buffer only shows a
    ''' message. With data rows present, the pasted row is inserted at the current row index, so the
    ''' old row moves down: from row 3, the paste takes index 3 and the old row becomes 4. With no
    ''' data rows, the pasted row is appended.
    ''' </summary>
    Private Sub PasteRow()
        Try
            If CopiedString = "" Then
                MessageBox.Show("Copy any row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf flx_Entry.Rows.Count > 1 Then
                Cursor = Cursors.WaitCursor
                ' Splitting on the null separator gives one element per copied column plus an
                ' empty tail, so copiThis(i - 1) is column i's text.
                Dim copiThis As String() = CopiedString.Split(ControlChars.NullChar)
                Dim rw As Row = flx_Entry.Rows.Insert(flx_Entry.Row)
                For i = 1 To flx_Entry.Cols.Count - 1
                    flx_Entry.Item(rw.Index, i) = copiThis(i - 1)
                Next
                flx_Entry.Row = rw.Index
                flx_Entry.Col = 1
                ' After the values are written, SetGrdSrNos runs, then the new row's formulas and
                ' totals are evaluated, then the net amount is recalculated.
                SetGrdSrNos(flx_Entry)
                EvaluatateFormulaAndTotals(rw.Index)
                CalculateNETAmount(True)
            Else
                Cursor = Cursors.WaitCursor
                Dim copiThis As String() = CopiedString.Split(ControlChars.NullChar)
                Dim rw As Row = flx_Entry.Rows.Add()
                For i = 1 To flx_Entry.Cols.Count - 1
                    flx_Entry.Item(rw.Index, i) = copiThis(i - 1)
                Next
                flx_Entry.Row = rw.Index
                flx_Entry.Col = 1
                SetGrdSrNos(flx_Entry)
                EvaluatateFormulaAndTotals(rw.Index)
                CalculateNETAmount(True)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "PasteRow")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Clears one cell of either grid, picked by the grid's name in upper case. Nothing happens
    ''' when the grid has no data rows or when the column's display back colour equals _bckColor.
    ''' Row 0 and column 0 are never cleared and get an information message instead. String columns
    ''' become "" and all other columns become 0.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the description also resets ItemCode to 0, so the row no
                            ' longer points to the item it named.
                            If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                flx_Entry.Cols(mCol).Item(mRow) = ""
                                flx_Entry.Cols("ItemCode").Item(mRow) = 0
                            Else
                                flx_Entry.Item(mRow, mCol) = ""
                            End If
                        Else
                            flx_Entry.Item(mRow, mCol) = 0
                        End If
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                Case "flx_AddLess".ToUpper
                    If flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' In the add/less grid, clearing the Description cell also zeroes
                            ' TransID and ACTransID, the two links stored with that description.
                            If mCol = flxALCols.Description Then
                                flx_AddLess.Item(mRow, mCol) = ""
                                flx_AddLess.Item(mRow, flxALCols.TransID) = 0
                                flx_AddLess.Item(mRow, flxALCols.ACTransID) = 0
                            Else
                                flx_AddLess.Item(mRow, mCol) = ""
                            End If
                        Else
                            flx_AddLess.Item(mRow, mCol) = 0
                        End If
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If

            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "ClearCellData")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sets which context-menu items are enabled before the menu is used, then gives focus back to
    ''' the grid. EntryPad True sets up the entry-grid menu: Insert at last is always enabled,
    ''' Insert here and Clear only when data rows exist, and Copy and Paste are disabled. False sets
    ''' up the add/less menu.
    ''' </summary>
    Private Sub SetContextMenu(ByVal EntryPad As Boolean)
        Try
            Cursor = Cursors.WaitCursor
            If EntryPad = True Then
                InsertRowAtLastToolStripMenuItem.Enabled = True
                InsertRowAthereToolStripMenuItem.Enabled = False
                ClearCurrentCellDataToolStripMenuItem.Enabled = False
                CopyRowToolStripMenuItem.Enabled = False
                PasteRowToolStripMenuItem.Enabled = False
                With flx_Entry
                    If .Rows.Count > 1 Then
                        InsertRowAthereToolStripMenuItem.Enabled = True
                        ClearCurrentCellDataToolStripMenuItem.Enabled = True
                        For Each rw As Row In .Rows.Selected
                            Exit For
                        Next
                    End If
                    .Focus()
                End With
            Else
                mitm_InsertLast.Enabled = True
                mitm_Inserthere.Enabled = False
                mitm_Removerow.Enabled = False
                RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = False
                With flx_AddLess
                    If .Rows.Count > 1 Then
                        mitm_Inserthere.Enabled = True
                        RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = True
                        ' The loop ends after its first pass, so Remove row is enabled when at
                        ' least one row is selected, however many there are.
                        For Each rw As Row In .Rows.Selected
                            mitm_Removerow.Enabled = True
                            Exit For
                        Next
                    End If
                    .Focus()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetContextMenu")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub CopyRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyRowToolStripMenuItem.Click
        CopyRow()
    End Sub

    Private Sub PasteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteRowToolStripMenuItem.Click
        PasteRow()
    End Sub
    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAthereToolStripMenuItem.Click
        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
    End Sub

    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAtLastToolStripMenuItem.Click
        InsertNewRowAtLast(flx_Entry)
    End Sub

    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemoveSelectedRows(flx_Entry)
    End Sub

    Private Sub ClearCurrentCellDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCurrentCellDataToolStripMenuItem.Click
        ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
    End Sub

    ''' <summary>
    ''' The calendar hides itself as soon as it loses focus, so it never stays open over the form.
    ''' </summary>
    Private Sub MCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MCalendar.LostFocus
        MCalendar.SendToBack()
        MCalendar.Visible = False
    End Sub

    ''' <summary>
    ''' Appends a row to the given grid. For flx_Entry, when data rows already exist, ValidateRow
    ''' must accept the grid first. If it rejects, the grid moves to whatever row mRow holds after
    ''' that call and FocusToColumn runs. In barcode mode the new row starts in the itcode column.
    ''' Otherwise FocusToColumn runs only when RepeatItemRow returns 0.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim mRow As Integer = 0
        Try
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx, mRow) = True Then
                            Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Add.Index
                            If BARCODE_ENTRY Then
                                flx.Col = FindColumn("itcode")
                            Else
                                If RepeatItemRow(flx.Row) = 0 Then FocusToColumn()
                            End If
                        Else
                            flx.Row = mRow
                            FocusToColumn()
                        End If
                    Else
                        Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        If BARCODE_ENTRY Then
                            flx.Col = FindColumn("itcode")
                        Else
                            If RepeatItemRow(flx.Row) = 0 Then FocusToColumn()
                        End If
                    End If
                ' Every grid other than flx_Entry is treated as the add/less layout: the new row
                ' gets recpay_id 0 and the cursor goes to column 1.
                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx, mRow) = True Then
                            Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Add.Index
                            flx.Item(flx.Row, flxALCols.recpay_id) = 0 'set to empty
                            flx.Col = 1
                        End If
                    Else
                        Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0 'set to empty
                        flx.Col = 1
                    End If
            End Select
        Catch ex As Exception

        Finally
            ' The Finally block runs SetGrdSrNos after every attempt, including a rejected
            ' validation or an error.
            SetGrdSrNos(flx)
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub InsertNewRowAtHere(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer)
        Try
            Return
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            SetGrdSrNos(flx)
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Removes rows from a grid. With mrRow left at 0 every selected row is removed, and redraw is
    ''' off until the loop ends. A nonzero mrRow removes only that row. Nothing happens when the
    ''' grid has no data rows.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            If flx.Rows.Count <= 1 Then Exit Sub
            If mrRow = 0 Then
                Cursor = Cursors.WaitCursor
                Dim rw As Row
                With flx
                    .Redraw = False
                    For Each rw In .Rows.Selected
                        .Rows.Remove(rw.Index)
                    Next
                    .Redraw = True
                End With
            Else
                flx.Rows.Remove(mrRow)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            SetGrdSrNos(flx)
            Cursor = Cursors.Default

            ' Whichever grid lost rows, the entry totals are rebuilt here: each remaining entry
            ' row is re-evaluated and the net amount is recalculated after each one.
            If flx_Entry.Rows.Count > 1 Then

                For r = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(r)
                    CalculateNETAmount(True)
                Next
            Else
                ' With no entry rows left, the totals grid, the add/less totals' output and
                ' remarks cells and both net-amount variables are reset directly, without calling
                ' the calculation routines.
                For i = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals.Item(0, i) = ""
                Next
                flx_AlTotal.Item(0, flxALCols.OutPut) = " "
                flx_AlTotal.Item(0, flxALCols.Remarks) = " "
                flx_AlTotal.AllowMerging = AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True
                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                ' The zero amount's label prefix follows the company options. When the exchange
                ' option is "1", the dealing currency picks RS., DHRS or USD. Otherwise a plain
                ' Amount prefix is used. In every case the value is formatted with
                ' COMPANY_DESIMALS_FORMAT.
                If APP_OPTIONS.CO_ENBL_EXCNG_DLG = "1" Then
                    Select Case APP_OPTIONS.CO_CURRENCY_DEALING
                        Case "INDIAN RUPEE"
                            lbl_NetAmount.Text = "RS. : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                        Case "UAE DIRHAM"
                            lbl_NetAmount.Text = "DHRS: " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                        Case Else
                            lbl_NetAmount.Text = "USD : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                    End Select

                Else
                    lbl_NetAmount.Text = "Amount : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                End If
            End If

        End Try
    End Sub

#End Region


    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps _SelectedDate in step with the end of the calendar's selected range, formatted and
    ''' parsed back so only the date part is kept. The date box is updated only when a date is
    ''' confirmed.
    ''' </summary>
    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateChanged
        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))
    End Sub

    ''' <summary>
    ''' Confirming a date with the mouse hides the calendar, copies the date into the date box and
    ''' returns focus there.
    ''' </summary>
    Private Sub MCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateSelected
        MCalendar.SendToBack()
        MCalendar.Visible = False
        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))
        txtmsk_Date.Text = _SelectedDate
        txtmsk_Date.Focus()
    End Sub

    ''' <summary>
    ''' Asc of the typed character equals the key code here: Escape is 27 and Enter is 13. Escape
    ''' closes the calendar and leaves the date box as it was, while Enter also copies _SelectedDate
    ''' into the box.
    ''' </summary>
    Private Sub MCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MCalendar.KeyPress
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
    ''' <summary>
    ''' One handler for all the listed buttons shows the focused button in red, and the Leave
    ''' handler below sets it back to black.
    ''' </summary>
    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Enter, btn_Previous.Enter, btn_Print.Enter, btn_Save.Enter, btn_Refresh.Enter, btn_dhara_list.Enter, btn_Close.Enter, btn_dl_ok.Enter, btn_dl_close.Enter
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Leave, btn_Previous.Leave, btn_Print.Leave, btn_Save.Leave, btn_Refresh.Leave, btn_dhara_list.Leave, btn_Close.Leave, btn_dl_ok.Leave, btn_dl_close.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' Selects the whole text of the focused box through a late-bound call on sender, so typing
    ''' replaces the old value.
    ''' </summary>
    Private Sub txt_Account_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VucherNo.Enter, txt_MainAc.Enter, txt_Account.Enter, txt_Bill.Enter, txt_Challan.Enter
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' Shows or hides the item lister panel, unless CO_ITMGRP_LISTER is "1", in which case the
    ''' panel is left as it is. The panel is half the grid's height, so a 300-pixel grid gives 150.
    ''' Its top is the current cell's top plus the cell's height plus the grid and group-box
    ''' offsets, which places it just under the cell being edited.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub

            If mShow Then
                pnl_ItemList.Height = CInt((flx_Entry.Height / 2))
                With flx_Entry
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gpBx_Entry.Top + .GetCellRect(.Row, .Col).Height
                    ' The panel lines up with the description column for typed entry and with the
                    ' item-code column in barcode mode.
                    If Not BARCODE_ENTRY Then
                        pnl_ItemList.Left = .Cols("desc1").Left + .Left + gpBx_Entry.Left + .Left
                    Else
                        pnl_ItemList.Left = .Cols("itcode").Left + .Left + gpBx_Entry.Left + .Left
                    End If
                End With
                pnl_ItemList.Visible = mShow
                pnl_ItemList.BringToFront()
            Else
                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Enter opens the calendar, or closes it if it is already showing. Up sends Shift+Tab to
    ''' move focus back, and Enter or Down send Tab to move it forward, so the date box works like
    ''' the other fields.
    ''' </summary>
    Private Sub txtmsk_Date_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmsk_Date.KeyDown
        If e.KeyCode = Keys.Enter And e.Control Then
            If MCalendar.Visible = True Then
                MCalendar.SendToBack()
                MCalendar.Visible = False
                txtmsk_Date.Focus()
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

    ''' <summary>
    ''' On entering the entry grid, a first data row is added if none exists, then the starting
    ''' column is chosen: itcode in barcode mode, Desc1 otherwise.
    ''' </summary>
    Private Sub flx_Entry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_Entry.Enter
        Try
            With flx_Entry
                If .Rows.Count <= 1 Then .Rows.Add()
                If BARCODE_ENTRY Then
                    .Col = FindColumn("itcode")
                Else
                    .Col = FindColumn("Desc1")

                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fE # GFO")
        End Try
    End Sub
    ''' <summary>
    ''' A right click sets up the entry-grid context menu in the same way as the Applications key.
    ''' </summary>
    Private Sub flx_Entry_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_Entry.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(True)
        End If
    End Sub
End Class
