' Row editing for the pReturnTaka form: keyboard and context-menu commands insert, copy, paste,
' clear and remove rows in flx_Entry, flx_AddLess and flx_taka_Entry, and the date box gets a
' pop-up calendar. CopyRow and PasteRow share CopiedString, and the calendar handlers share
' _SelectedDate. After rows change, SetGrdSrNos renumbers the serial column. Paste and remove also
' call EvaluatateFormulaAndTotals per row and then CalculateNETAmount, so the totals grids and net
' amount match the rows. Row 0 of each grid is treated as the header, so a grid with one row has
' no data rows.
Imports System.Math
Imports GARRETRA.Masters
Imports GARRETRA.Transactions
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Transactions

Imports System.ComponentModel.ComponentResourceManager
Imports sysManage.Sysmanage
Imports C1.Win.C1FlexGrid
Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Case value is a key ANDed with a Boolean, and VB turns True into -1 (all bits set) and
    ''' False into 0. So Keys.Insert And Not e.Shift equals Keys.Insert only without Shift and 0
    ''' with it, and Shift+Insert falls through to the next Case. Delete with no Shift matches
    ''' nothing.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            With flx_Entry
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' In the first column, Escape on an empty cell moves focus out of the grid
                        ' with a Tab; in other columns or with text it does nothing.
                        If .Col = 1 Then
                            If .Item(.Row, .Col) = "" Then
                                SendKeys.Send("{TAB}")
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(True)
                    Case Keys.Insert And Not e.Shift
                        InsertNewRowAtLast(flx_Entry)
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_Entry)
                    Case Keys.F And e.Control
                        ' The formula viewer is made for each Ctrl+F press and disposed straight
                        ' after showing the current column's formula.
                        Dim mEptEngineEvx As New EPTEngineEv.EPTEngneEvx
                        mEptEngineEvx.ShowColumnFormula(flx_Entry, flx_Entry.Col)
                        mEptEngineEvx.Dispose()
                    Case Keys.F9

                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # KDn")
        Finally
        End Try
    End Sub
    Private Sub CreateNewItem(ByVal mRow As Integer)

    End Sub
    ''' <summary>
    ''' Keeps the current row of flx_Entry in CopiedString so PasteRow can rebuild it later, even
    ''' after other rows change.
    ''' </summary>
    Private Sub CopyRow()

        Try
            Me.Cursor = Cursors.WaitCursor
            CopiedString = ""
            For mCol As Integer = 1 To flx_Entry.Cols.Count - 1

                ' Column 0 is skipped because SetGrdSrNos fills it. Each value gets a trailing
                ' null character. Values "A", "5" and "2.5" split into four parts with the last
                ' one empty. Paste reads part mCol - 1 into column mCol.
                CopiedString = CopiedString & flx_Entry.Item(flx_Entry.Row, mCol) & ControlChars.NullChar


            Next

        Catch ex As Exception
            Exceptions(ex.Message, "CopyRow")
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try

    End Sub
    Private Sub PasteRow()
        Try
            ' An empty CopiedString means no row has been copied since the form opened.
            If CopiedString = "" Then
                MessageBox.Show("Copy any row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf flx_Entry.Rows.Count > 1 Then
                Me.Cursor = Cursors.WaitCursor
                Dim mStrArray() As String
                Dim mR As C1.Win.C1FlexGrid.Row
                mStrArray = CopiedString.Split(ControlChars.NullChar)
                mR = flx_Entry.Rows.Insert(flx_Entry.Row)
                For mCol As Integer = 1 To flx_Entry.Cols.Count - 1

                    ' Part mCol - 1 of the split string matches column mCol at copy time, so the
                    ' grid must have the same columns as when the row was copied.
                    flx_Entry.Item(mR.Index, mCol) = mStrArray(mCol - 1)


                Next
                flx_Entry.Row = mR.Index
                flx_Entry.Col = 1
                ' Renumbering must come before the totals are rebuilt, then the new row's
                ' formulas, then the form-wide net amount.
                SetGrdSrNos(flx_Entry)
                EvaluatateFormulaAndTotals(mR.Index, flx_Entry)
                CalculateNETAmount(True)
            Else
                Me.Cursor = Cursors.WaitCursor
                Dim mStrArray() As String
                Dim mR As C1.Win.C1FlexGrid.Row
                mStrArray = CopiedString.Split(ControlChars.NullChar)
                mR = flx_Entry.Rows.Add
                For mCol As Integer = 1 To flx_Entry.Cols.Count - 1

                    flx_Entry.Item(mR.Index, mCol) = mStrArray(mCol - 1)


                Next
                flx_Entry.Row = mR.Index
                flx_Entry.Col = 1
                SetGrdSrNos(flx_Entry)
                EvaluatateFormulaAndTotals(mR.Index, flx_Entry)
                CalculateNETAmount(True)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "PasteRow")
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Resets one cell to an empty value. Text columns get "" and all other columns get 0. Columns
    ''' whose display back colour equals _bckColor are left unchanged, and so is the header grid
    ''' with no data rows.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper

                Case "flx_Entry".ToUpper
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    ' Row 0 (header) and column 0 (serial number) are never cleared.
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the description also blanks ItemCode, so no item code is
                            ' left without its description.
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
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    End If
                Case "flx_AddLess".ToUpper
                    If flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the add/less description also zeroes TransID and ACTransID,
                            ' which are stored with the description in the same row.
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
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "ClearCellData")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' EntryPad picks which menu to prepare: true for flx_Entry's menu, false for flx_AddLess's.
    ''' Every option except "insert at last" starts disabled. Insert-here and recalculate are
    ''' enabled once a data row exists, and remove is enabled when at least one row is selected.
    ''' </summary>
    Private Sub SetContextMenu(ByVal EntryPad As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor
            If EntryPad Then
                InsertRowAtLastToolStripMenuItem.Enabled = True
                InsertRowAthereToolStripMenuItem.Enabled = False
                RemoveCurrentRowToolStripMenuItem.Enabled = False
                With flx_Entry
                    If .Rows.Count > 1 Then
                        InsertRowAthereToolStripMenuItem.Enabled = True
                        ' The loop only tests whether Rows.Selected has any member; Exit For stops
                        ' after the first.
                        For Each _Row As C1.Win.C1FlexGrid.Row In .Rows.Selected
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
                RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = False
                With flx_AddLess
                    If .Rows.Count > 1 Then
                        mitm_Inserthere.Enabled = True
                        RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = True
                        For Each _Row As C1.Win.C1FlexGrid.Row In .Rows.Selected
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

    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)

    End Sub

    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        InsertNewRowAtLast(flx_Entry)
    End Sub
    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        RemoveSelectedRows(flx_Entry)

    End Sub
    Private Sub MCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MCalendar.SendToBack()
        MCalendar.Visible = False
    End Sub
    ''' <summary>
    ''' Adds a row at the end. For flx_Entry it also numbers the TAKA column, and for other grids
    ''' the last row must pass ValidateRow first.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)

        Try
            Me.Cursor = Cursors.WaitCursor
            Select Case flx.Name.Trim.ToUpper

                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        ' Only the first row of flx_Entry skips ValidateRow, since there is no
                        ' earlier row to check.
                        If ValidateRow(flx) Then
                            flx.Row = flx.Rows.Add.Index

                            If FindColumn("TAKA") >= 0 Then

                                If flx.Name.ToUpper = "flx_Entry".ToUpper Then
                                    ' The new TAKA number is one above the row before it, e.g. 7
                                    ' gives 8. Val turns a blank or non-numeric value into 0,
                                    ' giving 1.
                                    flx.Item(flx.Row, "TAKA") = Val(flx.Item(flx.Row - 1, "TAKA")) + 1
                                End If
                            End If
                            flx.Col = 1
                        End If
                    Else
                        flx.Row = flx.Rows.Add.Index

                        If FindColumn("TAKA") >= 0 Then

                            If flx.Name.ToUpper = "flx_Entry".ToUpper Then
                                ' The first data row has index 1, so its TAKA is 1.
                                flx.Item(flx.Row, "TAKA") = flx.Row
                            End If
                        End If

                        flx.Col = 1
                    End If

                Case Else
                    If ValidateRow(flx) Then
                        flx.Row = flx.Rows.Add.Index
                        flx.Col = 1
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Runs in Finally, so serial numbers are rebuilt even when validation fails or an
            ' exception is caught.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub InsertNewRowAtHere(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer)

        Try
            Me.Cursor = Cursors.WaitCursor
            Select Case flx.Name.Trim.ToUpper
                ' Inserting in the middle is refused for flx_Entry, likely because it would break
                ' the running TAKA numbers set by InsertNewRowAtLast.
                Case "flx_Entry".ToUpper
                    MessageBox.Show("This option not available in Mill Outward.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    ' mRow 0 is the header, so no row can be inserted above it; the user is sent
                    ' to the insert-at-last command.
                    If mRow >= 1 Then
                        If ValidateRow(flx) Then
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Col = 1
                        End If
                    Else
                        MsgBox("Insert a row by using Insert Key or Right Click here and click on 'Insert Row at Last' option.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim mRow As C1.Win.C1FlexGrid.Row
        Try
            If flx.Rows.Count <= 1 Then
                Exit Sub
            End If
            ' Button2 makes No the default answer, so pressing Enter keeps the rows.
            If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                Select Case flx.Name.Trim.ToUpper
                    Case "flx_Entry".ToUpper
                        With flx
                            .Redraw = False
                            For Each mRow In .Rows.Selected
                                ' The row's displayed TAKA value goes to RemoveTakaEntries before
                                ' the row is removed, because it can no longer be read after
                                ' removal.
                                RemoveTakaEntries(.GetDataDisplay(mRow.Index, "TAKA"))
                                flx.Rows.Remove(mRow.Index)
                            Next
                            .Redraw = True
                        End With
                    Case "flx_taka_Entry".ToUpper
                        flx.Redraw = False
                        For Each mRow In flx.Rows.Selected
                            ' In flx_taka_Entry only rows whose PCS cell is shown in black are
                            ' removed; other rows stay and a warning names their row number.
                            If flx.GetCellRange(mRow.Index, flx.Cols("PCS").Index).StyleDisplay.ForeColor = Color.Black Then
                                flx.Rows.Remove(mRow.Index)
                            Else
                                MessageBox.Show("Row No. " & mRow.Index.ToString & " could not be removed." & vbCrLf & "An Outward/Inward entry is being connected with this Row data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If

                        Next
                        flx.Redraw = True
                    Case Else
                        flx.Redraw = False
                        For Each mRow In flx.Rows.Selected
                            flx.Rows.Remove(mRow.Index)
                        Next
                        flx.Redraw = True
                End Select
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' This Finally block runs on every exit, including the early Exit Sub, a No answer and
            ' a caught exception, so totals are always recomputed.
            SetGrdSrNos(flx)
            mRow = Nothing
            Me.Cursor = Cursors.Default
            If flx_Entry.Rows.Count > 1 Then
                ' Each remaining flx_Entry row is re-evaluated in order, and the net amount is
                ' recalculated after each one.
                For mRowIndex As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(mRowIndex, flx_Entry)
                    CalculateNETAmount(True)
                Next
            Else
                ' With no data rows left, the totals grids and both net amount fields are reset by
                ' hand, because the loop above has no row to work from.
                For mCol As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals.Item(0, mCol) = ""
                Next
                ' Both cells get the same single space and merging is turned on for row 0, so the
                ' flex grid can merge the two equal cells into one blank area.
                flx_AlTotal.Item(0, flxALCols.OutPut) = " "
                flx_AlTotal.Item(0, flxALCols.Remarks) = " "
                flx_AlTotal.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True
                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                lbl_NetAmount.Text = "Amount : 0.00"
            End If
        End Try
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Red marks the focused button and black restores it; btn_Close's Enter and Leave handlers
    ''' call these two helpers.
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
    ''' Tracks the date under the cursor while moving through the calendar, so the Enter key press
    ''' can copy it later.
    ''' </summary>
    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        ' The time part is dropped.
        _SelectedDate = e.End.Date

    End Sub

    ''' <summary>
    ''' A mouse or keyboard pick closes the calendar, writes the date into the masked date box and
    ''' returns focus there.
    ''' </summary>
    Private Sub MCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        MCalendar.SendToBack()
        MCalendar.Visible = False
        _SelectedDate = e.End.Date
        txtmsk_Date.Text = _SelectedDate
        txtmsk_Date.Focus()

    End Sub

    Private Sub MCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


        ' Escape (27) closes the calendar and leaves the date box unchanged; Enter (13) writes the
        ' last date tracked by DateChanged.
        If Asc(e.KeyChar) = 27 Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Focus()
        ElseIf Asc(e.KeyChar) = 13 Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Text = _SelectedDate
            txtmsk_Date.Focus()
        End If

    End Sub

    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ChangeBtnColorOnEnter(CType(sender, Button))
    End Sub

    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ChangeBtnColorOnLeave(CType(sender, Button))
    End Sub

    Private Sub txt_Account_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        ' sender is Object, so SelectAll is late bound and works for any control that has that
        ' method. Selecting all text lets typing replace the old value.
        sender.SelectAll()

    End Sub
    ''' <summary>
    ''' Shows or hides the item list panel. When shown, it is half as tall as flx_Entry and sits
    ''' just under the current cell, lined up with the desc1 column.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                pnl_ItemList.Height = CInt(flx_Entry.Height / 2)
                With flx_Entry
                    ' The cell's top plus the grid's and group box's offsets converts it to form
                    ' coordinates, and adding the cell height moves it below the cell. For
                    ' example, cell top 40, grid top 15, box top 100 and height 20 give 175.
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gpBx_Entry.Top + .GetCellRect(.Row, .Col).Height
                    pnl_ItemList.Left = .Cols("desc1").Left + .Left + (gpBx_Entry.Left)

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
    Private Sub txtmsk_Date_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Ctrl+Enter is tested first, so it toggles the calendar and never reaches the plain Enter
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
            ' Up arrow moves focus back to the previous control with Shift+Tab.
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Enter or Down moves straight to txt_sbill, not to the next control in tab order.
            txt_sbill.Focus()
        End If
    End Sub

End Class
