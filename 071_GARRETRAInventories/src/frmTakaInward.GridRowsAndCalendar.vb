' Handles row editing for two grids, flx_Entry and flx_AddLess: keyboard shortcuts, context-menu
' item enabling, appending, inserting, pasting, clearing and removing rows. Each grid change is
' followed by SetGrdSrNos, and entry-grid changes also re-run row formulas, totals and the net
' amount. CopyRow and PasteRow share the CopiedString field: a paste reuses the last copy until
' another row is copied. The MCalendar handlers share _SelectedDate: DateChanged records the date,
' and DateSelected or Enter writes it into txtmsk_Date and hides the calendar. Errors in each
' routine go to Exceptions with a short tag naming the routine.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

#Region "    Context Menu Custom/Row Handling Events"
    ''' <summary>
    ''' Key shortcuts for the entry grid. Escape in an empty desc1 cell moves on, the Apps key
    ''' prepares the context menu, and F9 opens the taka entry for the current row.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If flx_Entry.Col = flx_Entry.Cols("desc1").Index Then
                        ' On a blank description cell, a Tab keystroke is sent so the cursor
                        ' leaves the cell.
                        If flx_Entry(flx_Entry.Row, "desc1") = "" Then SendKeys.Send("{TAB}")
                    End If
                Case Keys.Apps
                    ' SetContextMenu(True) only sets which entry-grid menu items are enabled and
                    ' focuses the grid; it does not open the menu.
                    SetContextMenu(True)
                Case Keys.Insert And Not e.Shift
                    InsertNewRowAtLast(flx_Entry)
                Case Keys.Insert And e.Shift
                    InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
                Case Keys.Delete And e.Shift
                    RemoveSelectedRows(flx_Entry)
                Case Keys.F And e.Control
                    ' A fresh engine object is made for each Ctrl+F press, used once for the
                    ' current column, and disposed straight after.
                    Dim EPTEngnObj As New EPTEngineEv.EPTEngneEvx
                    EPTEngnObj.ShowColumnFormula(flx_Entry, flx_Entry.Col)
                    EPTEngnObj.Dispose()

                Case Keys.F9

                    ' GetDataDisplay passes the formatted text shown in the TAKA and lotno cells,
                    ' not the raw cell values.
                    ShowTakaEntry(True, 0, flx_Entry.GetDataDisplay(flx_Entry.Row, "TAKA"), flx_Entry.GetDataDisplay(flx_Entry.Row, "lotno"))

            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # KDn")
        Finally
        End Try
    End Sub
    Private Sub CreateNewItem(ByVal mRow As Integer)
    End Sub

    ''' <summary>
    ''' Only the cursor row (flx_Entry.Row) is copied, whatever other rows are selected. The text
    ''' stays in CopiedString for any number of later pastes.
    ''' </summary>
    Private Sub CopyRow()
        Try
            Me.Cursor = Cursors.WaitCursor
            CopiedString = ""
            ' The row is stored as the text of columns 1 onward, each followed by a null character,
            ' and column 0 is skipped. PasteRow splits it back into one part per column and an
            ' empty tail.
            For num As Integer = 1 To flx_Entry.Cols.Count - 1
                CopiedString = CopiedString & flx_Entry(flx_Entry.Row, num) & ControlChars.NullChar
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CopyRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Both branches fill the new row the same way. With data rows present, the copy is inserted at
    ''' the cursor row and pushes that row down; with only the fixed row 0 left, it is appended. For
    ''' example, with three columns, "a\0b\0" splits into {"a","b",""}, so column 1 gets "a" and
    ''' column 2 gets "b".
    ''' </summary>
    Private Sub PasteRow()
        Try
            If CopiedString = "" Then
                MessageBox.Show("Copy any row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' A Rows.Count of 1 means only the header row exists, so there is no cursor row to
                ' insert at.
                If Me.flx_Entry.Rows.Count > 1 Then
                    Me.Cursor = Cursors.WaitCursor

                    Dim CopyArray() As String
                    CopyArray = CopiedString.Split(ControlChars.NullChar)

                    Dim mRow As C1.Win.C1FlexGrid.Row
                    mRow = flx_Entry.Rows.Insert(flx_Entry.Row)
                    For num As Integer = 1 To flx_Entry.Cols.Count - 1
                        ' Column num takes part num - 1 because column 0 was skipped when copying.
                        ' If the grid has more columns than when the row was copied, the index
                        ' runs past the array and the error handler reports it.
                        flx_Entry(mRow.Index, num) = CopyArray(num - 1)
                    Next
                    flx_Entry.Row = mRow.Index
                    flx_Entry.Col = 1

                    ' Serial numbers are renumbered first, then the pasted row's formulas and
                    ' totals are evaluated, and then the net amount is recalculated.
                    Call SetGrdSrNos(flx_Entry)
                    Call EvaluatateFormulaAndTotals(mRow.Index, flx_Entry)
                    Call CalculateNETAmount(True)
                Else
                    Me.Cursor = Cursors.WaitCursor

                    Dim CopyArray() As String
                    CopyArray = CopiedString.Split(ControlChars.NullChar)

                    Dim mRow As C1.Win.C1FlexGrid.Row
                    mRow = flx_Entry.Rows.Add()
                    For num As Integer = 1 To flx_Entry.Cols.Count - 1
                        flx_Entry(mRow.Index, num) = CopyArray(num - 1)
                    Next
                    flx_Entry.Row = mRow.Index
                    flx_Entry.Col = 1

                    Call SetGrdSrNos(flx_Entry)
                    Call EvaluatateFormulaAndTotals(mRow.Index, flx_Entry)
                    Call CalculateNETAmount(True)

                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "PasteRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Blanks one cell of either grid, chosen by the grid's name without regard to case. Nothing
    ''' happens when only the header row exists or when the column's display back colour equals
    ''' _bckColor. String columns get "" and other columns get 0.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    If Me.flx_Entry.Rows.Count <= 1 Then Exit Sub
                    If Me.flx_Entry.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub

                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 And mCol > 0 Then
                        If Me.flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the description also blanks ItemCode in the same row so the
                            ' two are cleared together. This name check is case-sensitive, unlike
                            ' the grid-name check above.
                            If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                flx_Entry.Cols(mCol)(mRow) = ""
                                flx_Entry.Cols("ItemCode")(mRow) = ""
                            Else
                                flx_Entry(mRow, mCol) = ""
                            End If
                        Else
                            flx_Entry(mRow, mCol) = 0
                        End If
                    Else
                        ' Reached for row 0 or column 0, which are not data cells.
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If


                Case "flx_AddLess".ToUpper
                    If Me.flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If Me.flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub

                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 And mCol > 0 Then
                        If Me.flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the add/less description also zeroes TransID and ACTransID
                            ' in that row.
                            If mCol = flxALCols.Description Then
                                flx_AddLess(mRow, mCol) = ""
                                flx_AddLess(mRow, flxALCols.TransID) = 0
                                flx_AddLess(mRow, flxALCols.ACTransID) = 0
                            Else
                                flx_AddLess(mRow, mCol) = ""
                            End If
                        Else
                            flx_AddLess(mRow, mCol) = 0
                        End If
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If


            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "ClearCellData")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' EntryPad True sets up the entry-grid menu; False sets up the add/less menu. Insert at last
    ''' is always enabled. Insert here and recalculate need at least one data row. Remove needs at
    ''' least one selected row: the loop stops at the first selected row, so it only tests whether
    ''' any exist.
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
                        For Each lRow As Row In .Rows.Selected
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
                        For Each lRow As Row In .Rows.Selected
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
    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAthereToolStripMenuItem.Click
        Call InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
    End Sub

    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAtLastToolStripMenuItem.Click
        Call InsertNewRowAtLast(flx_Entry)
    End Sub

    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveCurrentRowToolStripMenuItem.Click
        Call RemoveSelectedRows(flx_Entry)
    End Sub

    ''' <summary>
    ''' The calendar is pushed back and hidden whenever it loses focus, without writing a date.
    ''' </summary>
    Private Sub MCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MCalendar.LostFocus
        MCalendar.SendToBack()
        MCalendar.Visible = False
    End Sub

    ''' <summary>
    ''' When data rows exist, the current row must pass ValidateRow before a new row is appended; an
    ''' empty grid skips validation. The Finally block renumbers rows even after an Exit Sub. New
    ''' add/less rows start with recpay_id 0.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try

            Select Case flx.Name.Trim.ToUpper

                Case "flx_AddLess".ToUpper
                    If flx.Rows.Count > 1 Then
                        If Not ValidateRow(flx) Then Exit Sub
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    End If
                Case Else

                    If flx.Rows.Count > 1 Then
                        If Not ValidateRow(flx) Then Exit Sub
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        If FindColumn("TAKA") >= 0 Then
                            ' The new entry row's TAKA is the previous TAKA plus one, so 7 gives
                            ' 8. Val turns blank or non-numeric text into 0, so a blank previous
                            ' TAKA gives 1.
                            If flx.Name.ToUpper = "flx_Entry".ToUpper Then flx.Item(flx.Row, "TAKA") = Val(flx.Item(flx.Row - 1, "TAKA")) + 1
                        End If

                        flx.Col = 1
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        If FindColumn("TAKA") >= 0 Then
                            ' In an empty grid, the first added row has index 1, so its TAKA
                            ' becomes 1.
                            If flx.Name.ToUpper = "flx_Entry".ToUpper Then flx.Item(flx.Row, "TAKA") = flx.Row
                        End If
                        flx.Col = 1

                    End If

            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            Call SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Only the add/less grid supports inserting in place. The new row goes in at mRow, pushing the
    ''' existing row down, and mRow must be a data row (1 or more). Other grids only show a message.
    ''' </summary>
    Private Sub InsertNewRowAtHere(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer)
        Try

            Select Case flx.Name.Trim.ToUpper
                Case "flx_AddLess".ToUpper
                    If mRow >= 1 Then
                        If Not ValidateRow(flx) Then Exit Sub
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Insert(mRow).Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    Else
                        MessageBox.Show("Insert a row by using Insert Key or Right Click here and click on 'Insert Row at Last' option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Case Else
                    If TAKAWISE_ENTRY = True Then
                        MessageBox.Show("This option is not available in Sale Challan.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("This option is not available in Sale Challan.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            Call SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation first, with No as the default button. The entry grid also drops the
    ''' matching taka entries through RemoveTakaEntries. Redraw is off while rows are removed so the
    ''' grid repaints once.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            ' An Exit Sub here still runs the Finally block, so totals are refreshed even when
            ' nothing is removed.
            If flx.Rows.Count <= 1 Then Exit Sub

            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If MsgBox("Are you sure you want to remove the selected Row(s)?", _
                MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, _
                My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        With flx
                            .Redraw = False
                            For Each lRow As Row In .Rows.Selected
                                ' The TAKA text is read and passed on before the row is removed,
                                ' while lRow.Index still points at it.
                                Call RemoveTakaEntries(.GetDataDisplay(lRow.Index, "TAKA"))
                                .Rows.Remove(lRow.Index)
                            Next
                            .Redraw = True
                        End With
                    End If
                Case Else
                    If MsgBox("Are you sure you want to remove the selected Row(s)?", _
            MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, _
            My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        With flx
                            .Redraw = False
                            For Each lRow As Row In .Rows.Selected
                                .Rows.Remove(lRow.Index)
                            Next
                            .Redraw = True
                        End With
                    End If


            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            Call SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
            ' This uses flx_Entry whichever grid was passed in. While data rows remain, every
            ' row's formulas and totals are evaluated again. With no data rows left, the totals
            ' grids, the net amounts and the label are reset instead.
            If flx_Entry.Rows.Count > 1 Then
                For i As Integer = 1 To flx_Entry.Rows.Count - 1
                    Call EvaluatateFormulaAndTotals(i, flx_Entry)
                    Call CalculateNETAmount(True)

                Next
            Else
                For i As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals(0, i) = ""
                Next
                ' Both cells get the same single-space text; with free merging on row 0, adjacent
                ' cells with equal content can merge into one blank span.
                flx_AlTotal(0, flxALCols.OutPut) = " "
                flx_AlTotal(0, flxALCols.Remarks) = " "

                flx_AlTotal.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True

                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                lbl_NetAmount.Text = "Amount : 0.00"
                ' Left is recomputed after the text changes so the label's right edge lines up
                ' with the width of gpBx_Head_1.
                lbl_NetAmount.Left = gpBx_Head_1.Width - lbl_NetAmount.Width


            End If
        End Try
    End Sub
#End Region
#Region "    Standard Methods & Functions"
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Gives the focused button red text; ChangeBtnColorOnLeave sets it back to black.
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
#End Region

    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateChanged
        ' e.End is the last date of the selected range.
        _SelectedDate = e.End.Date
    End Sub

    ''' <summary>
    ''' Picking a date hides the calendar, stores the last date of the range, and writes it into
    ''' txtmsk_Date. The Date becomes text using the current culture's date format, and focus
    ''' returns to the box.
    ''' </summary>
    Private Sub MCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateSelected
        MCalendar.SendToBack()
        MCalendar.Visible = False
        _SelectedDate = e.End.Date
        txtmsk_Date.Text = _SelectedDate
        txtmsk_Date.Focus()
        Exit Sub
    End Sub

    Private Sub MCalendar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MCalendar.KeyPress
        ' 27 is the ASCII code for Escape: the calendar closes and the box keeps its old text. 13
        ' is Enter: it writes _SelectedDate, which DateChanged last set, so the date under the
        ' cursor is accepted.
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
    ''' <summary>
    ''' One handler serves every button listed, colouring whichever button gains focus;
    ''' btn_Close_Leave undoes it for the same buttons.
    ''' </summary>
    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Enter, btn_Save.Enter, btn_Close.Enter, btn_Refresh.Enter, btn_Previous.Enter, btn_Next.Enter, btn_o_ok.Enter, btn_o_close.Enter
        Call ChangeBtnColorOnEnter(sender)
        Exit Sub
    End Sub
    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Leave, btn_Save.Leave, btn_Close.Leave, btn_Refresh.Leave, btn_Previous.Leave, btn_Next.Leave, btn_o_ok.Leave, btn_o_close.Leave
        Call ChangeBtnColorOnLeave(sender)
        Exit Sub
    End Sub
    ''' <summary>
    ''' The whole text of the box that gains focus is selected, so typing replaces it rather than
    ''' adding to it.
    ''' </summary>
    Private Sub txt_Account_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VucherNo.Enter, txt_Bill.Enter, txt_Account.Enter, txt_MainAc.Enter
        sender.SelectAll()
    End Sub
End Class
