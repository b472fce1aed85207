' Drives row-by-row entry in the order grid flx_Entry: BeforeEdit decides which cells may be
' edited, AfterEdit reacts to the column just edited (sub-item dialog, design lookup, product
' lister, stock check) and then moves the cursor, and RemoveSelectedRows deletes rows. Whether a
' cell is editable depends on its back colour compared with _BCKCOLOR and on whether the row
' already has an item code; MoveToNextCol uses the same colour test when choosing where to go
' next. BARCODE_ENTRY switches navigation between the ValidateRow/MergeRows path and
' MoveToNextCol. Each AfterEdit and each removal ends by recomputing row formulas and totals.
Option Explicit On
Imports GARRETRA.Orders.clsMain
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Listers

Partial Public Class sorderform
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Find Column"
    ''' <summary>
    ''' Case-insensitive linear search of flx_Entry's column names; returns the first matching
    ''' index, or -1 when nothing matches or the search throws. Callers test the result with &gt; 0,
    ''' so a match at column 0 reads to them as absent.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        FindColumn = -1
        Try
            With flx_Entry
                Dim c As Integer
                For c = 0 To .Cols.Count - 1
                    If .Cols(c).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = c
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
    End Function

#End Region

#Region "Validate data"
    ''' <summary>
    ''' Only a grid named flx_Entry is checked; for any other grid the result stays False. Each data
    ''' row with non-blank desc1 must have a non-zero Val of itemcode. The result is True only if at
    ''' least one described row was seen and none failed, and a grid with no described rows gives
    ''' False. Example: rows (desc "A", code 12) then (desc "B", code "") set True and then False.
    ''' The first failing row shows a warning, puts the cursor in column 1 and ends the scan.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        ValidateRow = False
        Try
            Select Case flx.Name.ToUpper
                Case ("flx_Entry".ToUpper)
                    With flx
                        Dim s As Integer
                        ' Row 0 is the header, so the scan starts at 1.
                        For s = 1 To .Rows.Count - 1
                            If .GetDataDisplay(s, "desc1").Trim.Length > 0 Then
                                If Val(.GetDataDisplay(s, "itemcode")) = 0 Then
                                    ValidateRow = False
                                    MessageBox.Show("Invalid data row", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .Col = 1
                                    Exit For
                                Else
                                    ValidateRow = True
                                End If
                            End If
                        Next
                    End With
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateRow")
        End Try
    End Function
#End Region

#Region "Load Images - AFTER ROW CHANGE"
    ''' <summary>
    ''' Reloads the design image only when the selection moves to a different data row; moves within
    ''' the same row and selections on the header are ignored, and any error is swallowed.
    ''' </summary>
    Private Sub flx_Entry_AfterRowColChange(ByVal sender As Object, ByVal e As RangeEventArgs) Handles flx_Entry.AfterRowColChange
        Try
            If e.NewRange.r1 >= 1 Then
                If Not e.NewRange.r1 = e.OldRange.r1 Then
                    LoadImages(flx_Entry.GetDataDisplay(e.NewRange.r1, "design_img"))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Before Edit"
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            If e.Row = 0 Then
                Exit Sub
            End If
            With flx_Entry
                ' The row's Rate value goes into the shared RATECOLEDITVALUE before any cancel
                ' decision, so it is set even for edits that end up cancelled.
                RATECOLEDITVALUE = .Item(e.Row, "Rate")

                ' All four branches follow one rule: the key column (itcode or Desc1) stays
                ' editable, while any other column is blocked when its back colour equals
                ' _BCKCOLOR or the row lacks a key value or a non-zero ItemCode. Barcode mode and
                ' a visible itcode column use itcode as the key; otherwise the key is Desc1 and
                ' itcode itself is locked.
                If BARCODE_ENTRY = False Then
                    ' FindColumn gives -1 when itcode is absent, which falls through to the outer
                    ' Else and the same Desc1 rule used when itcode is hidden.
                    If FindColumn("itcode") > 0 Then
                        If .Cols("itcode").Visible = True Then
                            If .Cols(e.Col).Name.Trim.ToUpper <> "itcode".ToUpper Then
                                If .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                                    e.Cancel = True
                                ElseIf (.Cols("itcode").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0) Then
                                    e.Cancel = True
                                Else
                                    e.Cancel = False
                                End If
                            ElseIf .Item(e.Row, e.Col) = "" Then
                                Exit Sub
                            End If
                        Else
                            If .Cols(e.Col).Name.Trim.ToUpper <> "Desc1".ToUpper Then
                                If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                                    e.Cancel = True
                                ElseIf .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                                    e.Cancel = True
                                ElseIf (.Cols("Desc1").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0) Then
                                    e.Cancel = True
                                Else
                                    e.Cancel = False
                                End If
                            ElseIf .Item(e.Row, e.Col) = "" Then
                                Exit Sub
                            End If
                        End If
                    Else
                        If .Cols(e.Col).Name.Trim.ToUpper <> "Desc1".ToUpper Then
                            If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                                e.Cancel = True
                            ElseIf .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                                e.Cancel = True
                            ElseIf (.Cols("Desc1").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0) Then
                                e.Cancel = True
                            Else
                                e.Cancel = False
                            End If
                        ElseIf .Item(e.Row, e.Col) = "" Then
                            Exit Sub
                        End If
                    End If
                Else
                    If .Cols(e.Col).Name.Trim.ToUpper <> "itcode".ToUpper Then
                        If .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                            e.Cancel = True

                        ElseIf (.Cols("itcode").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0) Then
                            e.Cancel = True
                        Else
                            e.Cancel = False

                        End If
                    ElseIf .Item(e.Row, e.Col) = "" Then
                        Exit Sub
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # BE")
        Finally
        End Try
    End Sub
#End Region

#Region "After Edit"
    ''' <summary>
    ''' Handles the edited column first, then the design-wise stock check, then cursor movement. The
    ''' Finally block recalculates the row and the net amount even when a branch leaves early with
    ''' Exit Sub.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.AfterEdit
        ' mRow keeps the edited row index for MergeRows and for the recalculation in Finally.
        Dim mRow As Integer = e.Row
        Dim InsFlag As Integer
        Try
            With flx_Entry
                Select Case .Cols(e.Col).Name.ToUpper
                    Case "DESC1"
                        LoadImages(flx_Entry.GetDataDisplay(e.Row, "design_img"))
                        ' When a sub-entry column exists, the sub-item dialog is opened with the
                        ' row's item code and current sub-entry text. Its return value becomes
                        ' pcs, mStr is written back to isub_entry, and the cursor moves to the
                        ' column after isub_entry. Exit Sub skips the normal navigation below.
                        If FindColumn("isub_entry") > 0 Then
                            Dim mStr As String = .GetDataDisplay(e.Row, "isub_entry")
                            Dim mPcs As Integer = 0
                            Dim S As Common.XtraSubItems = New Common.XtraSubItems(Services.GetConnectedDatabaseName())
                            mPcs = S.XShowMe(Me.MdiParent, .GetDataDisplay(e.Row, "itemcode"), mStr)
                            .Item(e.Row, "isub_entry") = mStr
                            .Item(e.Row, "pcs") = mPcs
                            .Col = .Cols("isub_entry").Index + 1
                            Exit Sub
                        End If
                    Case "ITEM_DSGNNO"
                        ' A design number is looked up only for a row with a non-zero item code.
                        ' Each matching designmaster row overwrites pack and ITEM_DSGNNO_ID, so
                        ' with several matches the last one wins. When nothing matches, the cells
                        ' keep their values and navigation is skipped.
                        If Val(.GetDataDisplay(e.Row, "itemcode")) > 0 Then
                            Dim dtDsgn As New DataTable
                            Try
                                dtDsgn = GetDesignData(.GetDataDisplay(e.Row, "itemcode"), .GetDataDisplay(e.Row, "ITEM_DSGNNO"))
                                If dtDsgn.Rows.Count > 0 Then
                                    For Each dRow As DataRow In dtDsgn.Rows
                                        If FindColumn("PACK") > 0 Then .Item(e.Row, "pack") = dRow.Item("PACK")
                                        .Item(e.Row, "ITEM_DSGNNO_ID") = dRow.Item("TRNASID")
                                    Next
                                Else
                                    MessageBox.Show("Specified Design does not exist with this Item.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If
                            Catch ex As Exception
                                Exceptions(ex.Message, "GetDesign")
                            Finally
                                ' The table is disposed whether the lookup succeeded or threw.
                                dtDsgn.Dispose()
                            End Try
                        Else
                            MessageBox.Show("Item should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            .Col = .Cols("desc1").Index
                            Exit Sub
                        End If
                    Case "ITCODE"
                        ' The product lister runs only when rates are not item-wise. On success
                        ' the image is taken from DESIGN_IMG of the grid's current Row rather than
                        ' e.Row, and the editor then advances past itcode.
                        If RATE_LEVEL_TYPE <> "ITEMWISE" Then
                            Dim PCODE As String = ""
                            Dim clsS As New manageProductLister
                            If clsS.GetItemCodeData(Me.MdiParent, flx_Entry, flx_Entry.GetDataDisplay(e.Row, e.Col), COMPANY_ID, 0, 0, 0, CONN, ProductManageMode.NORMAL, cmb_ratelvl.Text, CInt(Val(txt_bill.Tag) <> 0), False, 0, False) Then
                                PCODE = flx_Entry.GetDataDisplay(flx_Entry.Row, "DESIGN_IMG")
                                LoadImages(PCODE)
                                _COMFNC.MoveEntryEditorNextColumn(flx_Entry, "itcode", True)
                            End If
                        End If
                    Case "PCS"
                        ' The stock result is not used in this branch.
                        GetStock(e.Row)
                End Select
                ' In design-wise mode, stock "0" for the edited code asks whether to continue;
                ' answering No deletes the row and skips navigation. The "#" and "@" results pass
                ' without a prompt.
                If _DesignWise Then
                    If e.Col = .Cols("itcode").Index Then
                        Dim mStock As String = GetStock(.GetDataDisplay(e.Row, e.Col))
                        Select Case mStock
                            Case "0"
                                If DevExpress.XtraEditors.XtraMessageBox.Show("There is no stock of code [" & .GetDataDisplay(e.Row, e.Col) & "]" & vbCrLf & "Do you want to continue without stock?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                    .Rows.Remove(e.Row)
                                    Exit Sub
                                End If
                            Case "#"
                            Case "@"
                            Case Else
                                If _STKLIMIT > 0 Then
                                    If _STKLIMIT > Val(mStock) Then

                                    End If
                                End If
                        End Select
                    End If
                End If

                ' Barcode mode merges the row only after ValidateRow passes for the whole grid,
                ' and does not advance the editor when the edit was in itcode.
                If BARCODE_ENTRY Then
                    If ValidateRow(flx_Entry) = True Then
                        MergeRows(e.Row, mRow)
                        If .Cols(e.Col).Name.Trim.ToUpper = "ITCODE".ToUpper Then Exit Sub
                        _COMFNC.MoveEntryEditorNextColumn(flx_Entry, "itcode", True)
                    End If
                Else
                    ' MoveToNextCol returns -2 to wrap to desc1 of the next row and -1 on the last
                    ' row so a new row is appended; any other value is the column to move to.
                    InsFlag = MoveToNextCol(e.Row, e.Col)
                    Select Case InsFlag
                        Case -2
                            .Row = e.Row + 1
                            .Col = .Cols("desc1").Index
                        Case -1
                            InsertNewRowAtLast()
                        Case Else
                            .Col = InsFlag
                    End Select
                End If


            End With
        Catch ex As Exception
            Exceptions(ex.Message, "AE")
        Finally
            ' Runs on every path, including early exits and exceptions, so row formulas and the
            ' net total reflect the edit.
            EvaluatateFormulaAndTotals(mRow)
            CalculateNETAmount()
        End Try
    End Sub
#End Region

#Region "Remove Selected Rows"
    ''' <summary>
    ''' An mrRow of 0 removes the user's selected rows after a Yes/No confirmation; any other value
    ''' removes that row without asking. A grid holding only the header row is left unchanged.
    ''' </summary>
    Private Sub RemoveSelectedRows(Optional ByVal mrRow As Integer = 0)
        Dim x As Row
        Try
            With flx_Entry
                If .Rows.Count <= 1 Then
                    Exit Sub
                End If
                ' Painting is suspended here and resumed by EndUpdate in the Finally block.
                .BeginUpdate()
                If mrRow = 0 Then
                    If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Cursor = Cursors.WaitCursor
                        With flx_Entry
                            .Redraw = False
                            For Each x In .Rows.Selected
                                .Rows.Remove(x.Index)
                            Next
                            .Redraw = True
                        End With
                    End If
                Else
                    .Rows.Remove(mrRow)
                End If
                flx_Entry.Select()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' Whatever happened above, the remaining rows are renumbered and each data row's
            ' formulas are re-evaluated before drawing resumes and the cursor is reset.
            SetGrdSrNos()
            If flx_Entry.Rows.Count > 1 Then
                For r As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(r)
                Next
            End If
            flx_Entry.EndUpdate()
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Move To Next Column"
    ''' <summary>
    ''' Returns the first column after mccol that is visible and whose cell back colour differs from
    ''' _BCKCOLOR, but never the grid's last column. Reaching the last column instead gives -1 when
    ''' mcrow is the last row and -2 otherwise. Example: with 6 columns, mccol 1, column 2 hidden,
    ''' column 3 coloured and column 4 plain, the result is 4. If column 4 were also coloured, the
    ''' scan would reach column 5 and give -1 or -2. An exception, or mccol already at the last
    ''' column, gives 0.
    ''' </summary>
    Private Function MoveToNextCol(ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        MoveToNextCol = 0
        Try
            With flx_Entry
                Dim S As Integer
                For S = mccol + 1 To .Cols.Count - 1
                    If S = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            MoveToNextCol = -1
                        Else
                            MoveToNextCol = -2
                        End If
                    Else
                        If Not .Cols(S).Visible Then
                            MoveToNextCol = MoveToNextCol(mcrow, S)
                        Else
                            Dim cr As CellRange = .GetCellRange(mcrow, S)
                            If Not cr.StyleDisplay.BackColor = _BCKCOLOR Then
                                MoveToNextCol = S
                                Exit Function
                            Else
                                MoveToNextCol = MoveToNextCol(mcrow, S)
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
        End Try
    End Function
#End Region

#Region "Get Design Data"
    ''' <summary>
    ''' Fetches designmaster rows matching the item id and design text. The design text is escaped
    ''' with MySqlHelper.EscapeString before it goes into the quoted literal. On any error the empty
    ''' table created first is returned, so callers see zero rows. The caller passes item code text,
    ''' which is converted to Integer at the call.
    ''' </summary>
    Private Function GetDesignData(ByVal itemid As Integer, ByVal desgno As String) As DataTable
        GetDesignData = New DataTable
        Dim mStr As String = ""
        Try
            mStr = "select * from designmaster where (QUALITYID=" & itemid.ToString & ") AND " & _
                    "(DESIGN='" & MySqlHelper.EscapeString(desgno) & "');"
            GetDesignData = Services.ExecuteQuery(mStr, CONN).Tables(0)
        Catch ex As Exception
            Exceptions(ex.Message, "GetDesignData")
        End Try
    End Function
#End Region

End Class
