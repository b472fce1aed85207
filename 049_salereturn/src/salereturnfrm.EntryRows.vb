' Handles keyboard and context-menu editing of the sale return entry grid flx_Entry and the
' add/less grid flx_AddLess: inserting, clearing, removing, copying and pasting rows. Row edits go
' through a few shared helpers that renumber rows with SetGrdSrNos; for the entry grid they also
' re-run EvaluatateFormulaAndTotals and CalculateNETAmount so totals and the net amount follow
' each change. CopyRow and PasteRow share the form-level CopiedString buffer, so a paste needs an
' earlier copy. A month calendar popup passes the picked date to txtmsk_Date through the
' form-level _SelectedDate, and small handlers recolour buttons, select field text and place the
' item lister panel under the current cell.
Imports GARRETRA.Common
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.Interface
Imports GARRETRA.Users.Manager
Imports GARRETRA.Masters.Items
Imports GARRETRA.Printing


Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

#Region " Grids KeyDown Events with Grid Events "

    ''' <summary>
    ''' Key dispatcher for the entry grid: each key is routed to one of the row helpers in this
    ''' file. An error from any branch is reported through Exceptions with the tag "fEntry # KDn"
    ''' and is not passed on to the grid.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles flx_Entry.KeyDown
        Try
            With flx_Entry
                Select Case e.KeyCode
                    Case Keys.Escape
                        If .Col = .Cols("desc1").Index Then
                            If .Item(.Row, "desc1") = "" Then
                                Exit Sub
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(True)
                    Case Keys.Insert And Not e.Shift
                        InsertNewRowAtLast(flx_Entry)
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_Entry, .Row)
                    Case Keys.Delete And Not e.Shift '46
                        ClearCellData(flx_Entry, .Row, .Col)
                    Case Keys.Delete And e.Shift '46
                        RemoveSelectedRows(flx_Entry)
                    Case Keys.T And e.Control '84
                        CopyRow()
                    Case Keys.V And e.Control '86
                        PasteRow()
                    Case Keys.F And e.Control '70
                        ' The EPTEngneEvx object lives only long enough to show the formula of the
                        ' current column and is disposed straight after.
                        Dim objEj As New EPTEngineEv.EPTEngneEvx()
                        objEj.ShowColumnFormula(flx_Entry, flx_Entry.Col)
                        objEj.Dispose()
                End Select
            End With
        Catch ex As Exception : Exceptions(ex.Message, "fEntry # KDn")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each cell from column 1 on is followed by a null character, so cells "A", 5, 2 split into
    ''' four parts, the last one empty.
    ''' PasteRow relies on this layout.
    ''' </summary>
    Private Sub CopyRow()
        Dim r, c As Integer
        Try
            Me.Cursor = Cursors.WaitCursor
            r = flx_Entry.Row
            CopiedString = ""
            ' Column 0 is left out of the copy. The paste loop also starts at column 1, so the
            ' value of column c sits at index c - 1 of the split array.
            For c = 1 To flx_Entry.Cols.Count - 1
                CopiedString = CopiedString & flx_Entry.Item(r, c) & ControlChars.NullChar
            Next
        Catch ex As Exception : Exceptions(ex.Message, "CopyRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the copied values as a new row above the current row when data rows exist, or
    ''' appends one when only the header row is present. It then moves the cursor to the new row and
    ''' recalculates. Example: with the header plus 3 data rows and current row 2, Rows.Insert(2)
    ''' pushes the old row 2 down to 3, and the pasted values fill row 2.
    ''' </summary>
    Private Sub PasteRow()
        Dim rowdes As C1.Win.C1FlexGrid.Row
        Dim arr() As String
        Dim c As Integer
        Try
            If CopiedString = "" Then
                MessageBox.Show("Copy any row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' A count above 1 means at least one data row exists besides header row 0;
                ' otherwise there is no current data row to insert above.
                If flx_Entry.Rows.Count > 1 Then
                    Me.Cursor = Cursors.WaitCursor
                    ' The trailing null character gives one more element than there are copied
                    ' cells. If the grid has gained columns since the copy, arr(c - 1) runs past
                    ' the array, and the exception is reported under "PasteRow".
                    arr = CopiedString.Split(ControlChars.NullChar)
                    rowdes = flx_Entry.Rows.Insert(flx_Entry.Row)
                    For c = 1 To flx_Entry.Cols.Count - 1
                        flx_Entry(rowdes.Index, c) = arr(c - 1)
                    Next
                    flx_Entry.Row = rowdes.Index
                    flx_Entry.Col = 1
                    ' Renumbering comes before the recalculation, and CalculateNETAmount runs last
                    ' so the net amount includes the new row's evaluated totals.
                    SetGrdSrNos(flx_Entry)
                    EvaluatateFormulaAndTotals(rowdes.Index)
                    CalculateNETAmount(True)
                Else
                    Me.Cursor = Cursors.WaitCursor
                    arr = CopiedString.Split(ControlChars.NullChar)
                    rowdes = flx_Entry.Rows.Add
                    For c = 1 To flx_Entry.Cols.Count - 1
                        flx_Entry(rowdes.Index, c) = arr(c - 1)
                    Next
                    flx_Entry.Row = rowdes.Index
                    flx_Entry.Col = 1
                    SetGrdSrNos(flx_Entry)
                    EvaluatateFormulaAndTotals(rowdes.Index)
                    CalculateNETAmount(True)
                End If
            End If
        Catch ex As Exception : Exceptions(ex.Message, "PasteRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Resets one cell: an empty string for String columns, 0 for any other type. Grids other than
    ''' flx_Entry and flx_AddLess fall through the Select and are left unchanged. Columns whose
    ''' display back colour equals _bckColor are skipped, and so is a grid that holds only its
    ''' header row.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            ' Both sides are upper-cased, so the grid name is matched without regard to case.
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub
                    If CType(flx_Entry.Cols(mCol), C1.Win.C1FlexGrid.Column).StyleDisplay.BackColor = _bckColor Then Exit Sub

                    Me.Cursor = Cursors.WaitCursor
                    ' The message shows only when mRow is below 1 and mCol is 0 or less. For
                    ' example, row 0 with column 3 still goes on to clear.
                    If mRow >= +1 Or mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the description also blanks ItemCode in the same row, so
                            ' the row keeps no item code without a description.
                            If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                flx_Entry.Cols(mCol)(mRow) = ""
                                flx_Entry.Cols("ItemCode")(mRow) = ""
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
                    If CType(flx_AddLess.Cols(mCol), C1.Win.C1FlexGrid.Column).StyleDisplay.BackColor = _bckColor Then Exit Sub

                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= +1 Or mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the description also zeroes TransID and ACTransID, so the
                            ' row no longer refers to the entry that was picked before.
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
        Catch ex As Exception : Exceptions(ex.Message, "ClearCellData")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' For the add/less grid, menu items are set to match the grid's state. Insert at last is
    ''' always enabled. Insert here and recalculate are enabled only when data rows exist. Remove is
    ''' enabled only when at least one row is selected. Both branches end by giving the grid focus.
    ''' </summary>
    Private Sub SetContextMenu(ByVal EntryPad As Boolean)
        Dim rData As C1.Win.C1FlexGrid.Row
        Try
            Me.Cursor = Cursors.WaitCursor

            If EntryPad = True Then
                With flx_Entry
                    If .Rows.Count > 1 Then
                        For Each rData In .Rows.Selected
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
                        ' The loop only tests whether Selected holds any row: the first row found
                        ' enables Remove, then the loop exits.
                        For Each rData In .Rows.Selected
                            mitm_Removerow.Enabled = True
                            Exit For
                        Next
                    End If
                    .Focus()
                End With
            End If
        Catch ex As Exception : Exceptions(ex.Message, "SetContextMenu")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The menu handlers below forward to the same helpers as the keyboard shortcuts, always acting
    ''' on flx_Entry and its current row and column.
    ''' </summary>
    Private Sub CopyRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CopyRow()
    End Sub
    Private Sub PasteRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PasteRow()
    End Sub
    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
    End Sub
    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InsertNewRowAtLast(flx_Entry)
    End Sub
    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemoveSelectedRows(flx_Entry)
    End Sub
    Private Sub ClearCurrentCellDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
    End Sub
#End Region

#Region " MonthCalendar "

    ''' <summary>
    ''' Hiding the calendar when it loses focus stops the popup from staying open over the form.
    ''' </summary>
    Private Sub MCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MCalendar.LostFocus
        MCalendar.SendToBack() : MCalendar.Visible = False
    End Sub
#End Region
    ''' <summary>
    ''' For the entry grid, once data rows exist the current row must pass ValidateRow. A new row is
    ''' then appended only when the cursor is on the last row; otherwise the cursor just moves down
    ''' one row. Example: with header plus 4 rows, current row 4 gets a new row 5, while current row
    ''' 2 moves to row 3. Other grids always append, with recpay_id set to 0 and the cursor in
    ''' column 1.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) = True Then
                            Me.Cursor = Cursors.WaitCursor
                            If flx.Row = flx.Rows.Count - 1 Then
                                flx.Row = flx.Rows.Add.Index
                                FocusToColumn()
                            Else
                                flx.Row += 1
                                FocusToColumn()
                            End If
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        FocusToColumn()
                    End If
                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) = True Then
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Add.Index
                            flx.Item(flx.Row, flxALCols.recpay_id) = 0
                            flx.Col = 1
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    End If
            End Select
        Catch ex As Exception : Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Renumbering sits in Finally, so it runs even when validation fails or an exception
            ' was reported.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a blank row at mRow and pushes the existing row down. In barcode mode the cursor
    ''' goes to the itcode column, otherwise to Desc1. Rows of other grids get recpay_id 0 and the
    ''' cursor in column 1. mRow below 1 would mean the header row, so the user is pointed to Insert
    ''' at Last instead.
    ''' </summary>
    Private Sub InsertNewRowAtHere(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer)
        Try
            If mRow < 1 Then MsgBox("Insert a row by using Insert Key or Right Click here and click on 'Insert Row at Last' option.", MsgBoxStyle.Information, My.Application.Info.Title) : Exit Sub
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) = True Then
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            If BARCODE_ENTRY = True Then
                                flx.Col = FindColumn("itcode")
                            Else
                                flx.Col = FindColumn("Desc1")
                            End If
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Insert(mRow).Index
                        If BARCODE_ENTRY = True Then
                            flx.Col = FindColumn("itcode")
                        Else
                            flx.Col = FindColumn("Desc1")
                        End If
                    End If
                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) = True Then
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Item(flx.Row, flxALCols.recpay_id) = 0
                            flx.Col = 1
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Insert(mRow).Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    End If
            End Select
        Catch ex As Exception : Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' When mrRow is 0, the user is asked to confirm, with No as the default button, and every
    ''' selected row is then removed with redraw suspended. A nonzero mrRow removes only that row,
    ''' without asking. Whichever grid was passed, the Finally block recalculates flx_Entry.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Dim rowdes As C1.Win.C1FlexGrid.Row
        Try
            If flx.Rows.Count <= 1 Then Exit Sub
            If mrRow = 0 Then
                Dim mResult As MsgBoxResult
                mResult = MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If mResult = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    With flx
                        .Redraw = False
                        For Each rowdes In .Rows.Selected
                            .Rows.Remove(rowdes.Index)
                        Next
                        .Redraw = True
                    End With
                End If
            Else
                flx.Rows.Remove(mrRow)
            End If
        Catch ex As Exception : Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            SetGrdSrNos(flx) : Me.Cursor = Cursors.Default
            ' This runs after every call, even a declined one. Each remaining entry row is
            ' re-evaluated, and the net amount is recomputed after each row. When no data rows
            ' remain, the totals rows are blanked and both net amount fields and their labels are
            ' reset to zero.
            If flx_Entry.Rows.Count > 1 Then
                For Rw As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(Rw)
                    CalculateNETAmount(True)
                Next
            Else
                For i As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals(0, i) = ""
                Next
                flx_AlTotal(0, flxALCols.OutPut) = " "
                flx_AlTotal(0, flxALCols.Remarks) = " "

                ' Free merging on the add/less total row lets its blank cells merge into one span.
                flx_AlTotal.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True

                NET_AMOUNT = 0.0
                ACTUAL_NET_AMOUNT = 0.0
                lbl_NetAmount.Text = "Amount : 0.00"
                Me.LBL_TDSLESSAMT.Text = "After TDS: 0.00"
            End If
        End Try
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Red text marks the button that has keyboard focus; ChangeBtnColorOnLeave sets it back to
    ''' black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception : Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception : Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub

    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) _
    Handles MCalendar.DateChanged
        ' Tracking the date on every change lets the Enter key in MCalendar_KeyPress commit the
        ' highlighted date without a mouse selection.
        _SelectedDate = e.End.Date
    End Sub

    Private Sub MCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) _
    Handles MCalendar.DateSelected
        MCalendar.SendToBack() : MCalendar.Visible = False
        ' Taking the Date part keeps only the date and drops any time.
        _SelectedDate = e.End.Date
        ' CStr turns the date into text using the current culture's date format.
        txtmsk_Date.Text = CStr(_SelectedDate)
        txtmsk_Date.Focus()
    End Sub

    Private Sub MCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles MCalendar.KeyPress
        ' Key code 27 is Escape, which closes the calendar and leaves the date text as it was. Key
        ' code 13 is Enter, which writes _SelectedDate into the field first.
        If Asc(e.KeyChar) = 27 Then
            MCalendar.SendToBack() : MCalendar.Visible = False
            txtmsk_Date.Focus()
        ElseIf Asc(e.KeyChar) = 13 Then
            MCalendar.SendToBack() : MCalendar.Visible = False
            txtmsk_Date.Text = CStr(_SelectedDate)
            txtmsk_Date.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves six buttons; the button comes from sender.
    ''' </summary>
    Private Sub btn_Close_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btn_Print.Enter, btn_Save.Enter, btn_Close.Enter, btn_Refresh.Enter, btn_Previous.Enter, btn_Next.Enter
        ChangeBtnColorOnEnter(CType(sender, System.Windows.Forms.Button))
    End Sub

    Private Sub btn_Close_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btn_Print.Leave, btn_Save.Leave, btn_Close.Leave, btn_Refresh.Leave, btn_Previous.Leave, btn_Next.Leave
        ChangeBtnColorOnLeave(CType(sender, System.Windows.Forms.Button))
    End Sub

    Private Sub txt_Account_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txt_VucherNo.Enter, txt_Challan.Enter, txt_Bill.Enter, txt_Account.Enter, txt_MainAc.Enter
        ' sender is typed Object, so SelectAll is bound late at run time. Each hooked control must
        ' therefore expose SelectAll.
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Shows the item lister panel just under the current cell, half as tall as the grid, unless
    ''' CO_ITMGRP_LISTER is "1". Its top adds the cell's top and height to the grid and group box
    ''' offsets. Example: cell top 40, cell height 20, grid top 15 and group box top 100 give a
    ''' panel top of 175. The left edge follows the itcode column in barcode mode, or desc1
    ''' otherwise.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            If mShow = True Then
                pnl_ItemList.Height = CInt(flx_Entry.Height / 2)
                With flx_Entry
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gpBx_Entry.Top + .GetCellRect(.Row, .Col).Height
                    If BARCODE_ENTRY = False Then
                        pnl_ItemList.Left = .Cols("desc1").Left + .Left + gpBx_Entry.Left
                    Else
                        pnl_ItemList.Left = .Cols("itcode").Left + .Left + gpBx_Entry.Left
                    End If
                End With
                pnl_ItemList.Visible = mShow
                pnl_ItemList.BringToFront()
            Else
                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception : Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub
End Class
