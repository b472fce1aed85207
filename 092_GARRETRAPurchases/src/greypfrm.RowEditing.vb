' Handles row editing in the purchase entry grid flx_Entry and the add/less grid flx_AddLess:
' keyboard shortcuts, the context menu, copying and pasting a whole row, clearing one cell, adding
' and removing rows, and the pop-up calendar for the date box. CopyRow fills the form-level
' CopiedString, PasteRow reads it back, and SetContextMenu enables Paste once it holds text.
' Adding, pasting and removing rows all renumber serial numbers with SetGrdSrNos, and pasting and
' removing also re-run EvaluatateFormulaAndTotals and CalculateNETAmount so totals and the net
' amount follow the grid. Entry rows whose description is not drawn in black cannot be cleared or
' removed. When TAKAWISE_PURCHASE_ENABLED is set, copy and paste are refused and F9 opens the taka
' entry for the current row.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports C1.Win.C1FlexGrid

Imports GARRETRA.Purchases.GREYPRCL
Imports GARRETRA.Printing
Imports GARRETRA.Users.Manager
Imports System.ComponentModel
Imports GARRETRA.Purchases.GARRETRAObjects.EntryObj
Imports GARRETRA.Purchases.greyp
Imports GARRETRA.Common.DateTimeFormatEx.msk
Imports GARRETRA.Common.RecordeSetEx
Imports GARRETRA.Common.FlexGridEx
Imports GARRETRA.Common.FileHandlingEx

Imports GARRETRA.Common.GeneralEx
Imports GARRETRA.Common.SQLServerEx
Imports ExpressionEvaluatorEx
Imports ColumnAttributeCheckerEx
Imports EPTEngineEv.EPTEngneEvx
Imports GARRETRA.Common.SystemOptionsAccessorEx
Imports GARRETRA.Listers.Interface
Imports System.Data.Common
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Routes shortcut keys for the entry grid: Escape, the Apps key, Insert, Delete, Ctrl+F and
    ''' F9. Any exception is passed to Exceptions with the tag "fEntry # KDn".
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown
        Try


            With flx_Entry
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' Escape on an empty desc1 cell sends TAB so the cursor leaves the blank
                        ' description.
                        If .Col = .Cols("desc1").Index Then
                            If .Item(.Row, "desc1") = "" Then
                                SendKeys.Send("{TAB}")
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(True)

                    ' The Case values use the bitwise And of a key code with a Boolean, where True
                    ' is -1 and False is 0. Without Shift, "45 And Not e.Shift" is 45 and "45 And
                    ' e.Shift" is 0, so Insert (45) adds a row at the end. With Shift the values
                    ' swap, so Shift+Insert inserts at the current row. Delete (46) and Ctrl+F use
                    ' the same pattern.
                    Case 45 And Not e.Shift
                        InsertNewRowAtLast(flx_Entry)
                    Case 45 And e.Shift
                        Call InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
                    Case 46 And Not e.Shift
                        ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
                    Case 46 And e.Shift
                        Call RemoveSelectedRows(flx_Entry)
                    Case Keys.F And e.Control
                        ' Shows the formula of the current column, then disposes the helper at
                        ' once.
                        Dim ObjFrmShower As New EPTEngineEv.EPTEngneEvx
                        With ObjFrmShower
                            .ShowColumnFormula(flx_Entry, flx_Entry.Col)
                            .Dispose()
                        End With
                    Case Keys.F9
                        If TAKAWISE_PURCHASE_ENABLED Then
                            ' The taka entry opens only when the row has a description. CInt fails
                            ' on a non-numeric taka or ITEMCODE, and that error ends up in the
                            ' Catch below.
                            If .GetDataDisplay(flx_Entry.Row, "desc1").Trim.Length > 0 Then
                                ShowTakaEntry(True,
                            flx_Entry.GetDataDisplay(flx_Entry.Row, "desc1"),
                            CInt(flx_Entry.GetDataDisplay(flx_Entry.Row, "taka")),
                            CInt(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")))
                            End If
                        Else
                            MessageBox.Show("Taka-wise Purchase entry not enabled in this Menu." & vbNewLine & _
                            "There is no effect can give of key F9." & vbNewLine & vbNewLine & _
                            "To see settings of this Menu, go Menu Point in Masters Menu.", _
                             My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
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
    ''' Stores the current entry row as one string in CopiedString so PasteRow can rebuild it later.
    ''' It is refused in taka-wise mode.
    ''' </summary>
    Private Sub CopyRow()
        Try
            If Not TAKAWISE_PURCHASE_ENABLED Then
                Me.Cursor = Cursors.WaitCursor

                ' Clearing first means a copy never mixes with an earlier one.
                CopiedString = ""
                ' Column 0 is skipped, and every value is followed by a null character. PasteRow
                ' writes element J - 1 back into column J, so it relies on the same column order.
                For J As Integer = 1 To flx_Entry.Cols.Count - 1
                    ' Every value gets a trailing separator. With 5 columns, columns 1 to 4 give
                    ' four values, and Split later returns five elements, the last one empty and
                    ' unused.
                    CopiedString = CopiedString & flx_Entry(flx_Entry.Row, J) & ControlChars.NullChar
                Next
            Else
                MessageBox.Show("This option not available in Takawise Purchases.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "CopyRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds a row from CopiedString, then renumbers rows and recalculates that row's formulas
    ''' and the net amount. It needs CopyRow to have run on a grid with the same column layout.
    ''' </summary>
    Private Sub PasteRow()
        Try
            If Not TAKAWISE_PURCHASE_ENABLED Then
                If CopiedString = "" Then
                    MessageBox.Show("Copy a row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    ' Rows.Count of 1 means only the header row exists, so the row is appended
                    ' instead of inserted.
                    If flx_Entry.Rows.Count > 1 Then
                        Me.Cursor = Cursors.WaitCursor
                        Dim mRow As Row
                        Dim StrArr() As String = CopiedString.Split(ControlChars.NullChar)

                        ' Rows.Insert at the current index puts the new row above the current row
                        ' and pushes that row down by one.
                        mRow = flx_Entry.Rows.Insert(flx_Entry.Row)
                        For J As Integer = 1 To flx_Entry.Cols.Count - 1
                            ' Element J - 1 belongs to column J because CopyRow starts at column
                            ' 1.
                            flx_Entry(mRow.Index, J) = StrArr(J - 1)
                        Next
                        flx_Entry.Row = mRow.Index
                        flx_Entry.Col = 1

                        Call SetGrdSrNos(flx_Entry)
                        Call EvaluatateFormulaAndTotals(mRow.Index, flx_Entry)
                        Call CalculateNETAmount(True)
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        Dim mRow As Row
                        Dim StrArr() As String = CopiedString.Split(ControlChars.NullChar)

                        mRow = flx_Entry.Rows.Add()
                        For J As Integer = 1 To flx_Entry.Cols.Count - 1
                            flx_Entry(mRow.Index, J) = StrArr(J - 1)
                        Next
                        flx_Entry.Row = mRow.Index
                        flx_Entry.Col = 1
                        Call SetGrdSrNos(flx_Entry)
                        Call EvaluatateFormulaAndTotals(mRow.Index, flx_Entry)
                        Call CalculateNETAmount(True)
                    End If
                End If
            Else
                MessageBox.Show("This option not available in Takawise Purchases.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PasteRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub
    ''' <summary>
    ''' Empties one cell of either grid. Text columns get an empty string and other columns get 0.
    ''' Each guard leaves through Exit Sub, and the Finally still restores the cursor.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    ' With only the header row there is no data cell to clear.
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub
                    ' Columns whose display back colour equals _bckColor are left unchanged.
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    ' A desc1 not drawn in black marks a row that RemoveSelectedRows also refuses
                    ' to remove, so its cells stay as they are.
                    If flx_Entry.GetCellRange(mRow, flx.Cols("desc1").Index).StyleDisplay.ForeColor <> Color.Black Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    ' The message is shown when the row or the column is 0 or less.
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the description also blanks ItemCode, so a cleared
                            ' description never keeps an old item code. The name check here is
                            ' "Desc1" and is case-sensitive.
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
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If

                Case "flx_AddLess".ToUpper
                    If flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing an add/less description also zeroes its TransID and
                            ' ACTransID.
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
    ''' Enables menu items to match the grid state. EntryPad True uses the entry grid's menu and
    ''' False uses the add/less grid's menu. Every item that needs rows starts disabled and is
    ''' enabled only when data rows exist.
    ''' </summary>
    Private Sub SetContextMenu(ByVal EntryPad As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor
            If EntryPad Then
                InsertRowAtLastToolStripMenuItem.Enabled = True
                InsertRowAthereToolStripMenuItem.Enabled = False
                RemoveCurrentRowToolStripMenuItem.Enabled = False

                Dim flx As C1FlexGrid = flx_Entry
                If flx.Rows.Count > 1 Then
                    InsertRowAthereToolStripMenuItem.Enabled = True
                    ' The loop ends after one pass, so it only tests whether at least one row is
                    ' selected.
                    For Each MRow As Row In flx.Rows.Selected
                        RemoveCurrentRowToolStripMenuItem.Enabled = True
                        Exit For
                    Next
                End If
                ' Paste is enabled only after CopyRow has filled CopiedString.
                If CopiedString.Length > 0 Then PasteCurrentRowToolStripMenuItem.Enabled = True
                flx.Focus()
                flx = Nothing
            Else
                mitm_InsertLast.Enabled = True
                mitm_Inserthere.Enabled = False
                mitm_Removerow.Enabled = False
                RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = False


                Dim flx As C1FlexGrid = flx_AddLess
                If flx.Rows.Count > 1 Then
                    mitm_Inserthere.Enabled = True
                    ' Recalculating with default values is offered only when the add/less grid has
                    ' data rows.
                    RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = True
                    For Each MRow As Row In flx.Rows.Selected
                        mitm_Removerow.Enabled = True
                        Exit For
                    Next
                End If
                flx.Focus()
                flx = Nothing
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetContextMenu")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAthereToolStripMenuItem.Click
        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
    End Sub
    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowAtLastToolStripMenuItem.Click
        InsertNewRowAtLast(flx_Entry)
    End Sub
    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveCurrentRowToolStripMenuItem.Click
        Call RemoveSelectedRows(flx_Entry)
    End Sub
    Private Sub ClearCurrentCellDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
    End Sub
    ''' <summary>
    ''' Hides the pop-up calendar when it loses focus, as MCalendar_DateSelected does after a pick.
    ''' </summary>
    Private Sub MCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MCalendar.LostFocus
        MCalendar.SendToBack()
        MCalendar.Visible = False
    End Sub
    ''' <summary>
    ''' Returns the index of the flx_Entry column whose name matches sColName, ignoring case, or -1
    ''' if none does. It always searches flx_Entry, whatever grid the caller is handling.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        Dim mCol As Integer = -1

        Try
            With flx_Entry
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Name.ToUpper = sColName.ToUpper Then
                        mCol = i : Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "FindColumn")
        End Try
        Return mCol
    End Function
    ''' <summary>
    ''' Appends a row and moves the cursor to column 1. For flx_Entry the new row also gets a taka
    ''' number when a TAKA column exists.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1FlexGrid)
        Try
            Me.Cursor = Cursors.WaitCursor
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        ' A row is added to a grid with data only after ValidateRow accepts it. An
                        ' empty grid gets its first row without that check.
                        If ValidateRow(flx) Then
                            flx.Row = flx.Rows.Add().Index
                            If FindColumn("TAKA") >= 0 Then
                                If flx.Name.ToUpper = "flx_Entry".ToUpper Then
                                    ' The taka number continues from the row above: a previous
                                    ' TAKA of "7" gives 8, and an empty one gives Val 0, so 1.
                                    flx.Item(flx.Row, "TAKA") = Val(flx.Item(flx.Row - 1, "TAKA")) + 1
                                End If
                            End If
                            flx.Col = 1
                        End If
                    Else
                        flx.Row = flx.Rows.Add().Index
                        If FindColumn("TAKA") >= 0 Then
                            If flx.Name.ToUpper = "flx_Entry".ToUpper Then
                                ' The first data row is index 1 because row 0 is the header, so
                                ' its TAKA becomes 1.
                                flx.Item(flx.Row, "TAKA") = flx.Row
                            End If
                        End If
                        flx.Col = 1
                    End If
                Case Else
                    If ValidateRow(flx) Then
                        flx.Row = flx.Rows.Add().Index
                        ' Other grids start the new row with a recpay_id of 0.
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    End If
            End Select

        Catch ex As Exception
            Call Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Serial numbers are renumbered even when validation blocked the new row or an error
            ' occurred.
            Call SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub InsertNewRowAtHere(ByVal flx As C1FlexGrid, ByVal mRow As Integer)
        Dim sRemarks As String
        Dim bln_formulaLeft, bln_formulaRight, bln_Amount As Boolean

        Try
            Exit Sub
        Catch ex As Exception
            Call Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            Call SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected rows after a confirmation, then recalculates the entry grid's formulas
    ''' and net amount whatever grid was changed.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1FlexGrid)
        Dim MRow As Row
        Try
            If flx.Rows.Count <= 1 Then Exit Sub
            ' Button2 makes No the default answer, so pressing Enter by accident removes nothing.
            If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", _
                      My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Me.Cursor = Cursors.WaitCursor
                Select Case flx.Name.Trim.ToUpper
                    Case "flx_Entry".ToUpper
                        With flx
                            .Redraw = False
                            For Each MRow In .Rows.Selected
                                ' Only rows whose desc1 is drawn in black are removed. Each other
                                ' row gets a message saying it is linked to an Outward/Inward
                                ' entry.
                                If flx.GetCellRange(MRow.Index, .Cols("desc1").Index).StyleDisplay.ForeColor = Color.Black Then
                                    ' Taka entries for the row's TAKA number are removed before
                                    ' the row itself.
                                    If IsNumeric(.GetDataDisplay(MRow.Index, "TAKA")) Then Call RemoveTakaEntries(CInt(.GetDataDisplay(MRow.Index, "TAKA")))
                                    flx.Rows.Remove(MRow.Index)
                                Else
                                    MessageBox.Show("Row No. " & MRow.Index.ToString & " could not be removed." & vbNewLine & _
                                    "An Outward/Inward entry is being connected with this Row data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                            Next

                            .Redraw = True
                        End With
                    Case "flx_taka_Entry".ToUpper
                        flx.Redraw = False
                        For Each MRow In flx.Rows.Selected
                            ' In the taka grid the PCS column colour decides whether a row can be
                            ' removed.
                            If flx.GetCellRange(MRow.Index, flx.Cols("PCS").Index).StyleDisplay.ForeColor = Color.Black Then

                                flx.Rows.Remove(MRow.Index)

                            Else
                                MessageBox.Show("Row No. " & MRow.Index.ToString & " could not be removed." & vbNewLine & _
                                             "An Outward/Inward entry is being connected with this Row data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Next
                        flx.Redraw = True
                    ' Any other grid, such as flx_AddLess, removes every selected row without a
                    ' colour check.
                    Case Else
                        flx.Redraw = False
                        For Each MRow In flx.Rows.Selected
                            flx.Rows.Remove(MRow.Index)
                        Next
                        flx.Redraw = True
                End Select
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' Redraw is turned back on here as well, so an error inside the loops cannot leave the
            ' grid frozen.
            flx.Redraw = True
            Call SetGrdSrNos(flx)
            MRow = Nothing
            Me.Cursor = Cursors.Default
            If flx_Entry.Rows.Count > 1 Then
                ' Recalculates each remaining entry row, and the net amount after each one.
                For J As Integer = 1 To flx_Entry.Rows.Count - 1
                    Call EvaluatateFormulaAndTotals(J, flx_Entry)
                    Call CalculateNETAmount(True)
                Next
            Else
                ' With no entry rows left, the totals rows are blanked, merging is turned on for
                ' the add/less total row, and both net amounts and their label are reset to zero.
                For J As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals(0, J) = ""
                Next
                flx_AlTotal(0, flxALCols.OutPut) = " "
                flx_AlTotal(0, flxALCols.Remarks) = " "
                flx_AlTotal.AllowMerging = AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True

                NET_AMOUNT = 0.0
                ACTUAL_NET_AMOUNT = 0.0
                lbl_NetAmount.Text = "Amount : 0.00"
            End If
        End Try
    End Sub
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Colours a button's text red when focus enters it. ChangeBtnColorOnLeave turns it back to
    ''' black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = System.Drawing.Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = System.Drawing.Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub
    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateChanged
        ' Keeps the end of the chosen range with no time part. DateTime.Parse reads the dd/MM/yyyy
        ' text using the current culture, so that culture must accept day-first dates.
        _SelectedDate = DateTime.Parse(Format(e.End.Date, "dd/MM/yyyy"))
    End Sub

    ''' <summary>
    ''' A picked date hides the calendar, goes into _SelectedDate and the masked date box, and
    ''' returns focus to that box.
    ''' </summary>
    Private Sub MCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateSelected
        MCalendar.SendToBack()
        MCalendar.Visible = False

        _SelectedDate = DateTime.Parse(Format(e.End.Date, "dd/MM/yyyy"))
        txtmsk_Date.Text = _SelectedDate

        txtmsk_Date.Focus()
    End Sub

End Class
