' This part of the form handles row editing for two grids, the item entry grid flx_Entry and the
' add/less grid flx_AddLess, plus a pop-up date calendar and focus styling for buttons and text
' boxes. Each grid routine tells the grids apart by comparing the upper-cased control name, so the
' same code serves both. Inserts first run ValidateRow on the current row, then seed default
' values and pick a starting column. Every insert and remove ends in a Finally block that calls
' SetGrdSrNos, and removal also recomputes or resets the totals. The calendar keeps _SelectedDate
' current and writes it into txtmsk_Date when a date is chosen or Enter is pressed.
Imports C1.Win.c1FlexGrid
Imports GARRETRA.Common.CommonUtilities

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empties one cell, with string columns set to "" and all other columns set to 0. Row 0 and
    ''' column 0 are never cleared, and neither is a column whose display back colour equals
    ''' _bckColor. Clearing a name column also resets the fields that link that row to a record.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        ' Clear the selected cell or current cell data:
        Try
            ' Both sides are upper-cased, so the grid name is matched without regard to case.
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    If Not flx_Entry.Rows.Count > 1 Then Exit Sub
                    ' Columns painted with _bckColor count as not clearable, and the method
                    ' returns before the cursor changes.
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    ' Row 0 is taken as the header, so only rows from 1 upward and columns past 0
                    ' can be cleared.
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the Desc1 description also blanks ItemCode in the same row,
                            ' so the row keeps no code for an item it no longer names.
                            If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                flx_Entry.Cols(mCol).Item(mRow) = ""
                                flx_Entry.Cols("ItemCode").Item(mRow) = ""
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
                    If Not flx_AddLess.Rows.Count > 1 Then Exit Sub
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing Description also zeroes TransID and ACTransID, which
                            ' detaches the add/less row from whatever those ids pointed at.
                            If mCol <> flxALCols.Description Then
                                flx_AddLess.Item(mRow, mCol) = ""
                            Else
                                flx_AddLess.Item(mRow, mCol) = ""
                                flx_AddLess.Item(mRow, flxALCols.TransID) = 0
                                flx_AddLess.Item(mRow, flxALCols.ACTransID) = 0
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
            ' Finally also runs after the early Exit Sub lines, so the cursor is always put back.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Turns on context-menu items according to grid state: EntryPad True uses the entry grid's
    ''' items, False uses the mitm_ items for flx_AddLess. Every item starts disabled except
    ''' insert-at-last. Insert-here (and clear for the entry grid) is enabled once a data row
    ''' exists, and remove is enabled only when at least one row is selected. Copy and paste are
    ''' always left disabled here.
    ''' </summary>
    Private Sub SetContextMenu(ByVal EntryPad As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor
            If EntryPad Then
                InsertRowAtLastToolStripMenuItem.Enabled = True
                InsertRowAthereToolStripMenuItem.Enabled = False
                RemoveCurrentRowToolStripMenuItem.Enabled = False
                ClearCurrentCellDataToolStripMenuItem.Enabled = False
                CopyRowToolStripMenuItem.Enabled = False
                PasteRowToolStripMenuItem.Enabled = False
                With flx_Entry
                    If .Rows.Count > 1 Then
                        InsertRowAthereToolStripMenuItem.Enabled = True
                        ClearCurrentCellDataToolStripMenuItem.Enabled = True
                        ' The loop exits on its first pass, so it only tests whether Rows.Selected
                        ' holds any row at all.
                        For Each R As C1.Win.C1FlexGrid.Row In .Rows.Selected
                            RemoveCurrentRowToolStripMenuItem.Enabled = True
                            Exit For
                        Next
                    End If
                    .Focus()
                End With
            Else
                mitm_InsertLast.Enabled = True
                mitm_Inserthere.Enabled = False
                mitm_Removerow.Enabled = False
                With flx_AddLess
                    If .Rows.Count > 1 Then
                        mitm_Inserthere.Enabled = True
                        For Each R As Row In .Rows.Selected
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
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub CopyRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyRowToolStripMenuItem.Click
        CopyRow()
    End Sub

    Private Sub PasteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteRowToolStripMenuItem.Click
        PasteRow()
    End Sub

    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAthereToolStripMenuItem.Click
        ' Inserts above the entry grid's current row; InsertNewRowAtHere rejects a current row
        ' below 1.
        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
    End Sub

    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAtLastToolStripMenuItem.Click
        InsertNewRowAtLast(flx_Entry)
    End Sub

    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveCurrentRowToolStripMenuItem.Click
        ' Passing 0 as mrRow selects the path that asks for confirmation and removes every
        ' selected row.
        RemoveSelectedRows(flx_Entry, 0)
    End Sub

    Private Sub ClearCurrentCellDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearCurrentCellDataToolStripMenuItem.Click
        ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
    End Sub

    ''' <summary>
    ''' The calendar hides as soon as it loses focus, so it cannot stay open over the form.
    ''' </summary>
    Private Sub MCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MCalendar.LostFocus
        MCalendar.SendToBack()
        MCalendar.Visible = False
    End Sub
    ''' <summary>
    ''' Appends a row and seeds it. When data rows already exist, the current row must pass
    ''' ValidateRow, or nothing is added. In the entry grid TAKA acts as a running number: if the
    ''' previous TAKA is 5 the new row gets 6, and an empty previous TAKA gives Val("")+1 = 1. Any
    ''' other grid gets recpay_id 0 and starts at column 1.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1FlexGrid)
        Try
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        ' A row that fails validation blocks the insert, but Finally still runs
                        ' SetGrdSrNos.
                        If ValidateRow(flx) = False Then Exit Sub
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        flx.Item(flx.Row, "TAKA") = Val(flx.Item(flx.Row - 1, "TAKA")) + 1
                        'Set tje next row focus to Description or any other.
                        If BARCODE_ENTRY Then
                            ' Barcode entry starts typing in the item-code column. Otherwise a
                            ' CARTON_NO column is preferred, then Desc1.
                            flx.Col = FindColumn("itcode")
                        Else
                            If FindColumn("CARTON_NO") >= 0 Then
                                flx.Col = flx_Entry.Cols("CARTON_NO").Index
                            Else
                                flx.Col = FindColumn("Desc1")
                            End If
                        End If
                        'Default Values to all the Columns but account code and amount
                        If SearchColumns("FOLD") Then flx.Item(flx.Row, "FOLD") = 100
                        ' Later rows inherit UNITS from the row above, while the first row gets
                        ' "SQFT".
                        If SearchColumns("UNITS") Then flx.Item(flx.Row, "UNITS") = flx.Item(flx.Row - 1, "UNITS")
                        If SearchColumns("AMOUNT") Then flx.Item(flx.Row, "AMOUNT") = 0
                        If SearchColumns("QTY") Then flx.Item(flx.Row, "QTY") = 0
                        If SearchColumns("PCS") Then flx.Item(flx.Row, "PCS") = 0
                        'KEEP ROW
                        If RepeatItemRow(flx.Row) = 0 Then FocusToColumn()
                    Else
                        'Starting of data Entry
                        Me.Cursor = Cursors.WaitCursor
                        ' With only the header row present, the new row's index is 1, so the first
                        ' TAKA becomes 1.
                        flx.Row = flx.Rows.Add.Index
                        flx.Item(flx.Row, "TAKA") = flx.Row 'Sr. No for First Row
                        If BARCODE_ENTRY Then
                            flx.Col = FindColumn("itcode")
                        Else
                            If FindColumn("CARTON_NO") >= 0 Then
                                flx.Col = flx_Entry.Cols("CARTON_NO").Index
                            ElseIf FindColumn("CARTNO") >= 0 Then
                                flx.Col = flx_Entry.Cols("CARTNO").Index
                            Else
                                flx.Col = FindColumn("Desc1")
                            End If
                        End If
                        'Default Values to all the Columns but account code and amount
                        If SearchColumns("FOLD") Then flx.Item(flx.Row, "FOLD") = 100
                        If SearchColumns("UNITS") Then flx.Item(flx.Row, "UNITS") = "SQFT"
                        If SearchColumns("AMOUNT") Then flx.Item(flx.Row, "AMOUNT") = 0
                        If SearchColumns("QTY") Then flx.Item(flx.Row, "QTY") = 0
                        If SearchColumns("PCS") Then flx.Item(flx.Row, "PCS") = 0
                    End If
                ' Any grid other than flx_Entry, in practice flx_AddLess, lands here.
                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) = False Then Exit Sub
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    Else
                        'Starting of data Entry
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Serial numbers are redone even when the insert was stopped or failed.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a blank row at mRow and pushes the existing rows down. Unlike the append path, it
    ''' seeds no TAKA or defaults for the entry grid and relies on SetGrdSrNos in Finally for
    ''' numbering. mRow below 1 shows a hint to use the insert-at-last option instead.
    ''' </summary>
    Private Sub InsertNewRowAtHere(ByVal flx As C1FlexGrid, ByVal mRow As Integer)
        Try
            If mRow >= 1 Then
                Select Case flx.Name.Trim.ToUpper
                    Case "flx_Entry".ToUpper
                        If flx.Rows.Count > 1 Then
                            If ValidateRow(flx) = False Then Exit Sub
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            If BARCODE_ENTRY Then
                                flx.Col = FindColumn("itcode")
                            Else
                                flx.Col = FindColumn("Desc1")
                            End If
                        Else
                            'Starting of data Entry
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            If BARCODE_ENTRY Then
                                flx.Col = FindColumn("itcode")
                            Else
                                flx.Col = FindColumn("Desc1")
                            End If
                        End If
                    Case Else
                        If flx.Rows.Count > 1 Then
                            If ValidateRow(flx) = False Then Exit Sub
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Item(flx.Row, flxALCols.recpay_id) = 0
                            flx.Col = 1
                        Else
                            'Starting of data Entry
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Item(flx.Row, flxALCols.recpay_id) = 0
                            flx.Col = 1
                        End If
                End Select
            Else
                MessageBox.Show("Insert a row by using Insert Key or Right Click here and click on 'Insert Row at Last' option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' When _REPEAT_ITM_ROW is 1 and NewRow is past the first data row, it fills NewRow from the
    ''' row above. RATE, ACITEMRATE, PCS, QTY and AMOUNT are zeroed, CARTNO is incremented, and
    ''' every other column, including any set just before the call, takes the previous row's
    ''' displayed text. It returns the index just after desc1 and moves focus there. It returns 0
    ''' when nothing was repeated.
    ''' </summary>
    Private Function RepeatItemRow(ByVal NewRow As Integer) As Integer
        RepeatItemRow = 0
        Try
            ' Row 1 has no previous data row to copy from.
            If NewRow = 1 Then Exit Function 'To restrict when grid is freshly started to Entry data
            If _REPEAT_ITM_ROW = 1 Then
                With flx_Entry
                    For i As Integer = 0 To .Cols.Count - 1
                        Select Case .Cols(i).Name.ToUpper
                            Case "RATE", "ACITEMRATE", "PCS", "QTY", "AMOUNT"
                                .Item(NewRow, i) = 0
                            Case "CARTNO"
                                Call IncrementYarnConton(NewRow)
                            Case Else
                                ' GetDataDisplay copies the shown text, not the raw cell value,
                                ' into the new row.
                                .Item(NewRow, i) = .GetDataDisplay(NewRow - 1, i) 'Repeat privious row next row
                        End Select
                    Next i
                    RepeatItemRow = .Cols("desc1").Index + 1
                    .Row = NewRow
                    .Col = RepeatItemRow
                    .Focus()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RepeatItemRow")
        End Try
    End Function
    ''' <summary>
    ''' Builds the next carton number from the previous row's cartno text. Before the first symbol
    ''' (/ - _ @), digits go to the number part and other characters to the letter part. From the
    ''' first symbol on, every character goes to the suffix. The number is then incremented and the
    ''' parts are rejoined as number, letters, suffix. For example, "12A/3" gives "13A/3", and
    ''' "A5-B" gives "6A-B", so leading letters end up after the number.
    ''' </summary>
    Private Sub IncrementYarnConton(ByVal newRow As Integer)
        Dim SVal As String = ""
        Dim NVal As String = ""
        Dim tmpVal As String = ""
        Dim preRow As Integer = newRow - 1
        Dim vch_alphaval As String = ""
        Dim vch_symbol As String = ""
        Try
            If newRow > 1 Then
                SVal = flx_Entry.GetDataDisplay(preRow, "cartno")
                ' An empty previous carton number leaves the new row's cartno untouched.
                If SVal.Trim.Length > 0 Then
                    For i As Integer = 0 To SVal.Trim.Length - 1
                        tmpVal = SVal.Substring(i, 1).ToUpper
                        Select Case tmpVal
                            Case "/", "-", "_", "@", "/"
                                vch_symbol = vch_symbol & tmpVal
                            Case Else
                                ' Once a symbol has been seen, digits are no longer counted, so
                                ' "10/20" increments only the 10 and gives "11/20".
                                If vch_symbol.Trim.Length = 0 Then
                                    If IsNumeric(tmpVal) Then
                                        NVal = NVal & tmpVal
                                    Else
                                        vch_alphaval = vch_alphaval & tmpVal
                                    End If
                                Else
                                    vch_symbol = vch_symbol & tmpVal
                                End If

                        End Select
                    Next
                    ' A text with no digits before its first symbol gives Val("") = 0, so the
                    ' number part becomes "1".
                    NVal = CStr(Val(NVal) + 1)
                    flx_Entry.Item(newRow, "cartno") = NVal & vch_alphaval & vch_symbol
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "IncrementYarnConton")
        End Try
    End Sub
    ''' <summary>
    ''' With mrRow 0 it asks for confirmation and removes the selected rows. Any other mrRow removes
    ''' that row with no prompt. Finally always renumbers and then works on flx_Entry whatever grid
    ''' was passed. If data rows remain, it recomputes formulas and the net amount row by row. If
    ''' none remain, it blanks the totals grids and zeroes the stored net amounts and the label.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            If Not flx.Rows.Count > 1 Then Exit Sub
            If mrRow = 0 Then
                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    With flx
                        ' Redraw is off while rows are removed, so the grid repaints once at the
                        ' end.
                        .Redraw = False
                        For Each R As Row In .Rows.Selected
                            .Rows.Remove(R.Index)
                        Next
                        .Redraw = True
                    End With
                End If
            Else
                flx.Rows.Remove(mrRow)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
            ' This runs even when the user answers No, so totals are recomputed after every call.
            If flx_Entry.Rows.Count > 1 Then
                For iRow As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(iRow)
                    ' CalculateNETAmount(True) runs once for each row, after that row's formulas
                    ' are evaluated.
                    CalculateNETAmount(True)
                Next
            Else
                For icol As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals.Item(0, icol) = ""
                Next
                ' With no entry rows left, the add/less total row is blanked and set to merge
                ' freely, so its empty cells show as one span.
                flx_AlTotal.Item(0, flxALCols.OutPut) = " "
                flx_AlTotal.Item(0, flxALCols.Remarks) = " "
                flx_AlTotal.AllowMerging = AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True
                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                lbl_NetAmount.Text = "Amount : 0.00"
            End If
        End Try
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Paired with ChangeBtnColorOnLeave through the shared Enter/Leave handlers, so the focused
    ''' button shows red text and goes back to black when focus moves on.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub
    Private Sub ChangeBtnColorOnLeave(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Keeps _SelectedDate equal to the end of the calendar's current range, so pressing Enter in
    ''' MCalendar_KeyPress can commit it even without a DateSelected event. The dd/MM/yyyy text is
    ''' read back by Date.Parse under the current culture.
    ''' </summary>
    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateChanged
        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))
    End Sub

    ''' <summary>
    ''' A chosen date hides the calendar, writes the date into txtmsk_Date and returns focus there.
    ''' </summary>
    Private Sub MCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateSelected
        MCalendar.SendToBack()
        MCalendar.Visible = False
        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))
        txtmsk_Date.Text = CStr(_SelectedDate)
        txtmsk_Date.Focus()
    End Sub

    Private Sub MCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MCalendar.KeyPress
        ' Escape (27) closes the calendar and leaves the date box unchanged. Enter (13) closes it
        ' and writes the last tracked _SelectedDate.
        If Asc(e.KeyChar) = 27 Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Focus()
        ElseIf Asc(e.KeyChar) = 13 Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Text = CStr(_SelectedDate)
            txtmsk_Date.Focus()
        End If
    End Sub
    ''' <summary>
    ''' One handler serves eight buttons, and the cast assumes every sender is a Button.
    ''' </summary>
    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Enter, btn_Save.Enter, btn_Close.Enter, btn_Refresh.Enter, btn_Previous.Enter, btn_Next.Enter, btn_o_ok.Enter, btn_o_close.Enter
        Call ChangeBtnColorOnEnter(CType(sender, System.Windows.Forms.Button))
    End Sub

    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Leave, btn_Save.Leave, btn_Close.Leave, btn_Refresh.Leave, btn_Previous.Leave, btn_Next.Leave, btn_o_ok.Leave, btn_o_close.Leave
        Call ChangeBtnColorOnLeave(CType(sender, System.Windows.Forms.Button))
    End Sub

    ''' <summary>
    ''' SelectAll is called late-bound on Object. Selecting the existing text on entry lets typing
    ''' replace it.
    ''' </summary>
    Private Sub txt_Account_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VucherNo.Enter, txt_Bill.Enter, txt_Account.Enter, txt_MainAc.Enter
        sender.SelectAll()
    End Sub
End Class
