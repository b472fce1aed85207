' Handles row-level editing on the sales form's two grids, flx_Entry and flx_AddLess. Keyboard
' shortcuts and context menu items both route into the same helpers for inserting, clearing,
' copying and pasting rows. Those helpers pick their branch by comparing the grid's Name in upper
' case. The code never writes row 0 or column 0, and it treats Rows.Count > 1 as meaning data rows
' exist. CopyRow and PasteRow share the form field CopiedString, so a paste needs an earlier copy;
' after row changes SetGrdSrNos is rerun, and a paste also recomputes formulas and the net amount.
Imports DevExpress.XtraBars.Docking2010.Customization
Imports C1.Win.C1FlexGrid
Imports C1.Framework
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors.Repository
Imports GARRETRA.Core.EncDecModule
Imports GARRETRA.Core.Recursion
Imports GARRETRA.MillStock.StockEngine
Imports GARRETRA.Validator
Imports GARRETRA.Design
Imports C1.Win.C1FlexGrid.Util
Imports GARRETRA.Core
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Product
Imports GARRETRA.Masters.Items
Imports GARRETRA.Users.Manager
Imports GARRETRA.User.MAnager
Imports GARRETRA.License.LicenseValidator
Imports GARRETRA.Printing
Imports GARRETRA.ProductRegister
Imports GARRETRA.Listers.Item
Imports GARRETRA.Listers.Rcpt
Imports GARRETRA.Reports.CListers
Imports GARRETRA.Reports.Printouts

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown
        Try
            With flx_Entry
                Select Case e.KeyCode
                    Case System.Windows.Forms.Keys.Escape
                        If BARCODE_ENTRY = False Then
                            If .Col = .Cols("desc1").Index Then
                                If .Item(.Row, "desc1") = "" Then
                                End If
                            End If
                        Else
                            If .Col = .Cols("itcode").Index Then
                                If .Item(.Row, "itcode") = "" Then
                                End If
                            End If
                        End If


                    ' The Apps key sets which entry-grid context menu items are enabled, based on
                    ' the current rows and selection.
                    Case System.Windows.Forms.Keys.Apps
                        SetContextMenu(True)

                    ' Each Case value is a Keys value And'ed with a Boolean, which converts to -1
                    ' when true and 0 when false. With Shift up, Insert And Not e.Shift is Insert
                    ' And -1, which equals Insert, while Insert And e.Shift is 0, so only this
                    ' branch can match. The same trick gates the T, V, F3 and F cases on
                    ' e.Control.
                    Case System.Windows.Forms.Keys.Insert And Not e.Shift

                        InsertNewRowAtLast(flx_Entry)
                    Case System.Windows.Forms.Keys.Insert And e.Shift


                        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)

                    Case System.Windows.Forms.Keys.Delete And Not e.Shift
                        ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
                    Case System.Windows.Forms.Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_Entry, 0)
                    Case Keys.T And e.Control
                        CopyRow()
                    Case Keys.V And e.Control
                        PasteRow()
                    Case Keys.F3 And e.Control  ' For Itembrowse
                        LoadItemBrowser()
                    Case Keys.F And e.Control
                        ' Ctrl+F passes the grid and the current column to ShowColumnFormula on a
                        ' fresh EPTEngneEvx instance, which is disposed once the call returns; if
                        ' the call throws, Dispose is skipped and the Catch below reports the
                        ' message.
                        Dim xFRM = New EPTEngineEv.EPTEngneEvx
                        xFRM.ShowColumnFormula(flx_Entry, flx_Entry.Col)
                        xFRM.Dispose()

                    Case System.Windows.Forms.Keys.F10
                        ShowTakaEntry(True, "", 0, 0, "")

                End Select
            End With


        Catch ex As Exception
            ' A failure in any shortcut is reported through Exceptions with the tag "fEntry #
            ' KDn".
            Exceptions(ex.Message, "fEntry # KDn")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the item browser for the current entry row and can copy the chosen item's fields into
    ''' that row. Nothing is browsed unless the grid has rows and the current row is past row 0; in
    ''' that case dta keeps its empty starting table.
    ''' </summary>
    Private Sub LoadItemBrowser()
        Dim dta As New DataTable
        Dim xCOL As Integer = flx_Entry.Col

        Try
            With Me.flx_Entry
                If .Rows.Count > 0 Then
                    If .Row > 0 Then
                        Using Ent As New itembrowse
                            ' Val returns 0 for a blank or non-numeric ItemCode, so the browser
                            ' opens with 0 and no preselected item; a code of 12 opens it with 12.
                            If Val(.GetDataDisplay(.Row, "ItemCode")) > 0 Then
                                dta = Ent.ShowMeNow(Me.MdiParent, DTBLE_ITEMS, CType(.GetDataDisplay(.Row, "ItemCode"), Integer), conn)
                            Else
                                dta = Ent.ShowMeNow(Me.MdiParent, DTBLE_ITEMS, 0, conn)
                            End If
                        End Using
                    End If
                End If
            End With


            ' dta is still empty when no row was browsed or the browser returned no rows, and then
            ' only the column move below runs.
            If dta.Rows.Count > 0 Then
                ' LISTERTYPE is upper-cased before comparing, so any casing of "Item and Design"
                ' triggers RefreshItemList; other lister types skip it.
                Select Case LISTERTYPE.ToUpper
                    Case "ITEM AND DESIGN"
                        RefreshItemList()
                    Case Else
                End Select

                If MessageBox.Show("Do you want to update the Item/Quality entry data row?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    With Me.flx_Entry
                        ' Values come from the first returned row only, and only for columns whose
                        ' names SearchColumns finds in the grid; other columns in the table are
                        ' ignored.
                        For Each dcol As DataColumn In dta.Columns
                            If SearchColumns(dcol.ColumnName) = True Then
                                .Item(.Row, dcol.ColumnName) = dta.Rows(0)(dcol)
                            End If
                        Next
                    End With
                End If
            End If
            ' The cursor moves one column right of where it was when the method started, whether
            ' or not anything was copied.
            flx_Entry.Col = xCOL + 1
        Catch ex As Exception
            Exceptions(ex.Message, "LoadItemBrowser")
        Finally
            dta.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current entry-grid row in the form field CopiedString, not on the clipboard, so
    ''' only PasteRow on this form can read it. When BLOCK_ENTRY_GRD is set, the previous copy is
    ''' left unchanged.
    ''' </summary>
    Private Sub CopyRow()
        Try
            If BLOCK_ENTRY_GRD Then
                MessageBox.Show("This option not available with this EPT type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Me.Cursor = Cursors.WaitCursor
                CopiedString = ""

                For i As Integer = 1 To flx_Entry.Cols.Count - 1
                    ' Column 0 is skipped, and each value is followed by a null character. A cell holding
                    ' Nothing adds an empty field, so every column keeps its position.
                    CopiedString = CopiedString & flx_Entry.Item(flx_Entry.Row, i) & ControlChars.NullChar
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CopyRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a row from CopiedString by position, so str(i - 1) fills column i. When data rows
    ''' exist, the row is inserted at the current index; otherwise it is appended.
    ''' </summary>
    Private Sub PasteRow()
        Try
            If BLOCK_ENTRY_GRD Then
                MessageBox.Show("This option not available with this EPT type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf CopiedString = "" Then
                MessageBox.Show("Copy any row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If flx_Entry.Rows.Count > 1 Then
                    Me.Cursor = Cursors.WaitCursor
                    Dim MYROW As Row
                    ' The copied string ends with a null character, so Split gives Cols.Count
                    ' items. For example, with 4 columns "a", "b", "c" split into 4 items, and
                    ' only str(0) to str(2) are read for columns 1 to 3.
                    Dim str() As String = CopiedString.Split(ControlChars.NullChar)

                    ' Inserting at the current index puts the copy above the row that had focus.
                    ' For example, with focus on row 3, the copy becomes row 3 and the old row 3
                    ' moves to row 4.
                    MYROW = flx_Entry.Rows.Insert(flx_Entry.Row)
                    For i As Integer = 1 To flx_Entry.Cols.Count - 1
                        ' If the grid now has more columns than when the row was copied, str(i -
                        ' 1) runs past the array. The Catch then reports "PasteRow", after the new
                        ' row was already inserted.
                        flx_Entry.Item(MYROW.Index, i) = str(i - 1)
                    Next
                    flx_Entry.Row = MYROW.Index
                    flx_Entry.Col = 1
                    ' SetGrdSrNos runs after the insert has shifted the later rows. Then
                    ' EvaluatateFormulaAndTotals and CalculateNETAmount recompute that row and the
                    ' net amount, so the pasted numbers take effect.
                    SetGrdSrNos(flx_Entry)
                    EvaluatateFormulaAndTotals(MYROW.Index)
                    CalculateNETAmount(True)
                Else
                    Me.Cursor = Cursors.WaitCursor
                    Dim MYROW As Row
                    Dim str() As String = CopiedString.Split(ControlChars.NullChar)
                    MYROW = flx_Entry.Rows.Add

                    For i As Integer = 1 To flx_Entry.Cols.Count - 1
                        flx_Entry.Item(MYROW.Index, i) = str(i - 1)
                    Next
                    flx_Entry.Row = MYROW.Index
                    flx_Entry.Col = 1
                    SetGrdSrNos(flx_Entry)
                    EvaluatateFormulaAndTotals(MYROW.Index)
                    CalculateNETAmount(True)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PasteRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Blanks one cell in either grid, chosen by the grid's Name: string columns get "" and all
    ''' other types get 0. It returns early when the grid has no data rows or the column's display
    ''' back colour equals _bckColor, so columns painted that colour cannot be cleared here. A grid
    ''' with any other name is left unchanged.
    ''' </summary>
    Private Sub ClearCellData(flx As C1.Win.C1FlexGrid.C1FlexGrid, mRow As Integer, mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the Desc1 cell also empties ItemCode in the same row, so
                            ' the item code goes with its description.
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
                        ' Row 0 or column 0 is never cleared; the user gets this message instead.
                        MsgBox("There is no Cell referred, which to be cleared.", vbInformation + vbOKOnly, My.Application.Info.Title)
                    End If
                Case "flx_AddLess".ToUpper
                    If flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the Description also zeroes TransID and ACTransID in the
                            ' same row.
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
                        MsgBox("There is no Cell referred, which to be cleared.", vbInformation + vbOKOnly, My.Application.Info.Title)
                    End If
            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "ClearCellData")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Sets which context menu items can be used: True targets the entry grid's items and False the
    ''' add/less grid's. Each branch first disables everything except insert-at-last, then enables
    ''' the row-level items when data rows exist. Copy and paste items stay disabled on this path;
    ''' Ctrl+T and Ctrl+V still reach CopyRow and PasteRow.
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
                        ' The loop exits on its first pass, so it enables remove only when at
                        ' least one row is selected.
                        For Each selRow As Row In .Rows.Selected
                            RemoveCurrentRowToolStripMenuItem.Enabled = True
                            Exit For
                        Next
                    End If
                    ' Focus goes back to the grid so editing resumes there.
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
                        For Each selRow As Row In .Rows.Selected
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

    ''' <summary>
    ''' The menu handlers call the same helpers as the keyboard shortcuts, so both routes behave
    ''' alike.
    ''' </summary>
    Private Sub CopyRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyRowToolStripMenuItem.Click
        CopyRow()
    End Sub

    Private Sub PasteRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteRowToolStripMenuItem.Click
        PasteRow()
    End Sub

    Private Sub InsertRowAthereToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertRowAthereToolStripMenuItem.Click
        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
    End Sub

    Private Sub InsertRowAtLastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertRowAtLastToolStripMenuItem.Click
        InsertNewRowAtLast(flx_Entry)

    End Sub

    Private Sub RemoveCurrentRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveCurrentRowToolStripMenuItem.Click
        RemoveSelectedRows(flx_Entry, 0)
    End Sub

    Private Sub ClearCurrentCellDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearCurrentCellDataToolStripMenuItem.Click
        ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
    End Sub

    ''' <summary>
    ''' For the entry grid with data rows, ValidateRow must pass first. On the last row a new row is
    ''' appended; on any other row the cursor just moves down one existing row. An empty grid skips
    ''' validation. Any other grid gets an appended row with recpay_id set to 0 and column 1
    ''' selected.
    ''' </summary>
    Private Sub InsertNewRowAtLast(flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) Then
                            Me.Cursor = Cursors.WaitCursor
                            If flx.Row = (flx.Rows.Count - 1) Then
                                flx.Row = flx.Rows.Add.Index
                                ' TAKA counts on from the row above: 4 gives 5, and a blank TAKA
                                ' gives Val 0 + 1 = 1. UID is copied unchanged, so the new line
                                ' shares it with the previous one.
                                flx.Item(flx.Row, "TAKA") = Val(flx.Item(flx.Row - 1, "TAKA")) + 1
                                flx.Item(flx.Row, "UID") = flx.Item(flx.Row - 1, "UID")
                                ' FocusToColumn and the queued FinishEditing run only when
                                ' RepeatItemRow returns 0 for the new row.
                                If RepeatItemRow(flx.Row) = 0 Then
                                    FocusToColumn()
                                    ' The Escape that closes an editor the move may have opened
                                    ' is queued to run after this method returns; as a call, for
                                    ' SendKeys' {ESC} reaches the grid under Mono as stray keys
                                    ' that start the new line's item cell with "~".
                                    BeginInvoke(New MethodInvoker(Sub() flx.FinishEditing(True)))
                                End If
                                ' In the DesignSubList style, MILLCHNO is carried down from the
                                ' row above, but only when FindColumn finds that column.
                                Select Case Me.EPT_STYLE_ENUM
                                    Case EnumEPTStyle.DesignSubList
                                        'New entry should be same for EPT
                                        If FindColumn("MILLCHNO") >= 0 Then flx.Item(flx.Row, "MILLCHNO") = flx.Item(flx.Row - 1, "MILLCHNO")

                                    Case Else

                                End Select
                            Else
                                ' No row is added here. Focus moves to the next existing row, and
                                ' that row's FOLD, if the grid has the column, is overwritten with
                                ' 100.
                                flx.Row = flx.Row + 1
                                If SearchColumns("FOLD") Then
                                    flx.Item(flx.Row, "FOLD") = 100
                                End If
                                FocusToColumn()
                                BeginInvoke(New MethodInvoker(Sub() flx.FinishEditing(True)))
                            End If

                        End If
                    Else
                        ' An empty grid gets its first row without ValidateRow, with FOLD set to
                        ' 100 when present. Unlike the append branch above, TAKA and UID are not
                        ' set and no FinishEditing is queued.
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        If SearchColumns("FOLD") Then
                            flx.Item(flx.Row, "FOLD") = 100
                        End If
                        If RepeatItemRow(flx.Row) = 0 Then
                            FocusToColumn()
                        End If


                    End If
                ' Any grid not named flx_Entry lands here, so a renamed entry grid would get the
                ' add/less handling.
                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) Then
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
        Catch ex As Exception

        Finally

            ' The Catch above reports nothing, so a failure ends without a message. These steps
            ' still rebuild with SetGrdSrNos and restore the cursor, even when validation failed
            ' and no row was added.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Inserts a blank row at mRow, pushing that row and the ones below it down, and selects it. An
    ''' mRow of 0 or less shows a hint to insert at the end instead. The entry grid checks
    ''' BLOCK_ENTRY_GRD first and then places the cursor on itcode in barcode mode or on desc1
    ''' otherwise. Other grids get recpay_id set to 0 and column 1.
    ''' </summary>
    Private Sub InsertNewRowAtHere(flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer)
        Try
            If mRow > 0 Then
                Select Case flx.Name.Trim.ToUpper
                    Case "flx_Entry".ToUpper
                        If BLOCK_ENTRY_GRD Then
                            MessageBox.Show("This option not available with this EPT type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Exit Sub inside Try still runs the Finally block, so SetGrdSrNos is
                            ' called even when the insert is refused.
                            Exit Sub
                        Else
                            If flx.Rows.Count > 1 Then
                                ' When ValidateRow fails, nothing is inserted and the current row
                                ' and column stay as they were.
                                If ValidateRow(flx) Then
                                    Me.Cursor = Cursors.WaitCursor
                                    flx.Row = flx.Rows.Insert(mRow).Index
                                    If BARCODE_ENTRY Then
                                        flx.Col = FindColumn("itcode")
                                    Else
                                        flx.Col = FindColumn("desc1")
                                    End If

                                End If

                            Else
                                Me.Cursor = Cursors.WaitCursor
                                flx.Row = flx.Rows.Insert(mRow).Index

                                If BARCODE_ENTRY Then
                                    flx.Col = FindColumn("itcode")
                                Else
                                    flx.Col = FindColumn("Desc1")
                                End If

                            End If
                        End If

                    Case Else
                        If flx.Rows.Count > 1 Then
                            If ValidateRow(flx) Then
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


            Else
                MsgBox("Insert a row by using Insert Key or Right Click here and click on 'Insert Row at Last' option.", vbInformation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            ' Rebuilding runs on every path, including the hint message and refused inserts.
            SetGrdSrNos(flx)

            Me.Cursor = Cursors.Default
        End Try


    End Sub

End Class
