' Runs the sale order form's grids: the item entry grid, the Add/Less charges grid, the
' miscellaneous transport grid, and the item lister panel. Grid events handle editing, choose
' which column gets focus next, and validate input as it is entered. Edits to Add/Less rates or
' amounts go through CalculateNETAmount; if it returns False, focus returns to Description.
' RefreshAllData reloads the lookup lists, and RefreshItemList fills DTBLE_ITEMS, which
' flx_ItemList shows inside pnl_ItemList. Errors are caught in each handler and passed to
' Exceptions with a short tag, so a failing handler does not stop the form.
Imports System
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms.SendKeys
Imports System.Windows.Forms
Imports GARRETRA.Options
Imports System.Drawing
Imports GARRETRA.Core
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing.PrintDocument
Imports GARRETRA.Listers
Imports GARRETRA.Core.Usermgr
Imports GARRETRA.Printing.Print
Imports GARRETRA.Core.GARRETRAEnumerator

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region "GRID SETTING"


    ''' <summary>
    ''' Places the item lister panel just below the current entry cell. Its top is the cell's top
    ''' plus the grid and group box offsets plus one cell height. Its left edge lines up with the
    ''' itcode column during barcode entry and with desc1 otherwise. The panel is half as tall as
    ''' the entry grid.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                pnl_ItemList.Height = (flx_Entry.Height / 2)
                With flx_Entry
                    pnl_ItemList.Top = .GetCellRect(flx_Entry.Row, flx_Entry.Col).Top + flx_Entry.Top + gpBx_Entry.Top + .GetCellRect(flx_Entry.Row, flx_Entry.Col).Height
                    If Not BARCODE_ENTRY = True Then
                        pnl_ItemList.Left = .Cols("desc1").Left + flx_Entry.Left + gpBx_Entry.Left
                    Else
                        pnl_ItemList.Left = .Cols("itcode").Left + flx_Entry.Left + gpBx_Entry.Left
                    End If
                End With
                pnl_ItemList.Visible = mShow
                pnl_ItemList.BringToFront()
            Else
                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Enter opens or closes the calendar. Because that case is checked first, a plain Enter
    ''' falls through to the Tab branch. Up sends Shift+Tab to move to the previous control, and
    ''' Enter or Down sends Tab to move to the next one.
    ''' </summary>
    Private Sub txtmsk_Date_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtmsk_Date.KeyDown
        If e.KeyCode = Keys.Return And e.Control = True Then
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
        ElseIf e.KeyCode = Keys.Return Or e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' On entry, makes sure the grid has a row beyond row 0, then picks the starting column.
    ''' Barcode entry starts at itcode. Otherwise it takes the first of CARTON_NO, CARTNO or Desc1
    ''' that FindColumn reports as present; a negative result is treated as a missing column.
    ''' </summary>
    Private Sub flx_Entry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_Entry.Enter
        Try
            With flx_Entry
                If .Rows.Count <= 1 Then .Rows.Add()

                If BARCODE_ENTRY Then
                    .Col = FindColumn("itcode")
                Else
                    If Not FindColumn("CARTON_NO") < 0 Then
                        .Col = FindColumn("CARTON_NO")
                    ElseIf Not FindColumn("CARTNO") < 0 Then
                        .Col = FindColumn("CARTNO")
                    Else
                        .Col = FindColumn("Desc1")
                    End If
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fE # GFO")
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with StartEdit: once editing ends, the cell goes back to regular black Tahoma 8.
    ''' </summary>
    Private Sub flx_Entry_LeaveEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.LeaveEdit
        Dim mStyle As CellStyle = flx_Entry.Styles.Add("Black")
        Dim mFont As System.Drawing.Font = New System.Drawing.Font("Tahoma", 8, FontStyle.Regular)
        mStyle.ForeColor = Color.Black
        mStyle.Font = mFont
        flx_Entry.SetCellStyle(e.Row, e.Col, mStyle)
    End Sub

    ''' <summary>
    ''' Marks the cell being edited in bold red Tahoma 8 until LeaveEdit resets it.
    ''' </summary>
    Private Sub flx_Entry_StartEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.StartEdit
        Dim mFont As System.Drawing.Font
        Dim mStyle As CellStyle
        mFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)
        mStyle = flx_Entry.Styles.Add("Red")

        mStyle.ForeColor = Color.Red
        mStyle.Font = mFont
        flx_Entry.SetCellStyle(e.Row, e.Col, mStyle)
    End Sub

    ''' <summary>
    ''' A right click opens the context menu with True, while the Add/Less grid passes False.
    ''' </summary>
    Private Sub flx_Entry_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_Entry.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(True)
        End If
    End Sub

#End Region


#Region "ADD/LESS" 'Grid Events

    ''' <summary>
    ''' Decides which Add/Less cells can be edited. The empty branches leave e.Cancel unchanged, so
    ''' Description cells and cells shown in _bckColor keep the default. A row whose TransID is
    ''' Nothing or 0 is locked. On rows whose Behavior is TDS, only PostInAC is locked.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_AddLess.BeforeEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                Dim mStyle As CellRange = .GetCellRange(e.Row, e.Col)

                ' Description must stay editable so that a charge can be chosen on a row that has
                ' no TransID yet.
                If e.Col = flxALCols.Description Then
                ElseIf mStyle.StyleDisplay.BackColor = _bckColor Then
                ElseIf .Cols(flxALCols.TransID)(e.Row) = Nothing Then
                    e.Cancel = True
                ElseIf .Cols(flxALCols.TransID)(e.Row) = 0 Then
                    e.Cancel = True
                Else
                    If .Item(e.Row, flxALCols.Behavior).ToString().ToUpper() = "TDS".ToUpper Then
                        If e.Col = flxALCols.PostInAC Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                    Else
                        e.Cancel = False
                    End If
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fAddLess # BE")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Puts the cursor in Description when the grid has any row besides row 0.
    ''' </summary>
    Private Sub flx_AddLess_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_AddLess.Enter
        Try
            With flx_AddLess
                If .Rows.Count > 1 Then
                    .Col = flxALCols.Description
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fAL # GFO")
        End Try
    End Sub

    ''' <summary>
    ''' Nothing happens when the grid has only row 0. Shift+Insert and Shift+Delete insert a row
    ''' here or remove the selected rows.
    ''' </summary>
    Private Sub flx_AddLess_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub

                Select Case e.KeyCode
                    Case Keys.Escape
                        ' Pressing Escape on an empty Description leaves the grid and moves to the
                        ' first editable cell of the miscellaneous grid, row 0 column 1.
                        If .Col = flxALCols.Description Then
                            If .Item(.Row, flxALCols.Description) = "" Then
                                flx_Misc_Defalt.Focus()
                                flx_Misc_Defalt.Row = 0
                                flx_Misc_Defalt.Col = 1
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(False)
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_AddLess, 0)
                End Select
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "fAddLess # KDn")
        Finally

        End Try
    End Sub

    Private Sub flx_AddLess_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_AddLess.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(False)
        End If
    End Sub

    ''' <summary>
    ''' Checks the cell just edited, recalculates the net amount, then moves to the next editable
    ''' cell. Any Exit Sub after a failed check skips the move. The Finally block still renumbers
    ''' the rows through SetGrdSrNos.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub

                ' Changing PostInAC only recalculates. There is no value check, because nothing
                ' beyond the recalculation depends on it here.
                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(False)

                ElseIf e.Col = flxALCols.Description Then
                    ' A non-empty description is looked up to fill in the row; an empty one is
                    ' rejected and focus stays on Description.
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
                    ' Zero and negative rates are rejected with the value left as entered. For
                    ' example, 0 or -5 shows the message and keeps focus on the same cell.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    Else
                        ' A Percentage row also caps the rate at 100. A rate of 12.5 goes on to
                        ' recalculation, while 150 is reset to 0 and must be entered again.
                        If .Item(e.Row, flxALCols.Kind).ToString().ToUpper() = "Percentage".ToUpper Then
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
                    End If

                ElseIf e.Col = flxALCols.OnAmount Then
                    If CalculateNETAmount(False) = False Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                End If

                ' ''MOVE TO NEXT AFTER EDIT
                Dim mNextCol As Integer = FindNextEditableCol(flx_AddLess, e.Row, e.Col)
                ' FindNextEditableCol signals row ends with negative codes. -2 always appends a
                ' new row. -1 moves down one row, or appends a row when the edit was on the last
                ' row. Any other value is the column to move to on the same row.
                Select Case mNextCol
                    Case -2
                        InsertNewRowAtLast(flx_AddLess)
                        FocusToColumn()
                    Case -1
                        If e.Row = .Rows.Count - 1 Then
                            InsertNewRowAtLast(flx_AddLess)
                        Else
                            .Row = e.Row + 1
                        End If
                        FocusToColumn()
                    Case Else
                        .Col = mNextCol
                End Select
                mNextCol = Nothing
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "fAddLess # AE")
        Finally
            Call SetGrdSrNos(flx_AddLess)
        End Try
    End Sub

#End Region


#Region "MISC GRID"

    ''' <summary>
    ''' Moves the cursor through the data columns in the order 1, 3, 5, 7. After column 7 it goes to
    ''' column 1 of the next row, or to the Save button on the last row.
    ''' </summary>
    Private Sub flx_Misc_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc.AfterEdit
        Try
            With flx_Misc
                Select Case e.Col
                    Case 1
                        .Col = 3

                    Case 3
                        If e.Row = 0 Then
                            ' The LR date in row 0 must fall between the bill date and the
                            ' calendar's MaxDate. With a bill date of 10/04 and an LR date of
                            ' 08/04, the LR date is reset to the bill date. A date that cannot be
                            ' parsed throws an error and ends up in Exceptions instead.
                            If DateTime.Parse(.Item(e.Row, e.Col).ToString()) < DateTime.Parse(txtmsk_Date.Text) Or DateTime.Parse(.Item(e.Row, e.Col).ToString()) > MCalendar.MaxDate Then
                                MsgBox("Invalid LR Date." & vbNewLine & "Check the Bill date or Ending date of this Accounting Period.", MsgBoxStyle.Critical, My.Application.Info.Title)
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


    ''' <summary>
    ''' Locks every column whose display back color is _bckColor; the same color is used as the
    ''' read-only marker in the Add/Less grid.
    ''' </summary>
    Private Sub flx_Misc_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc.BeforeEdit
        Try
            With flx_Misc
                If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "f_MiscGrd # BE")
        End Try
    End Sub

    ''' <summary>
    ''' Starts at row 0, column 1, the same cell the Add/Less grid's Escape key jumps to.
    ''' </summary>
    Private Sub flx_Misc_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        flx_Misc.Row = 0
        flx_Misc.Col = 1
    End Sub

    ''' <summary>
    ''' Shows a wait cursor while handling the key, and Finally restores the default cursor even if
    ''' an error occurs.
    ''' </summary>
    Private Sub flx_Misc_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_Misc.KeyDown
        Try
            Cursor = Cursors.WaitCursor
            If e.KeyCode = Keys.Delete Then
                With flx_Misc
                    ' Delete clears the current cell, except the LR date at row 0, column 3, which
                    ' must stay filled because AfterEdit compares it against the bill date.
                    If .Row = 0 And .Col = 3 Then
                        MessageBox.Show("LR Date can not be removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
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
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Enter on a locked column moves one column to the right, and Escape (27) moves to the Save
    ''' button.
    ''' </summary>
    Private Sub flx_Misc_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Try
            With flx_Misc
                If Asc(e.KeyChar) = 13 Then
                    If (.Cols(.Col).StyleDisplay.BackColor = _bckColor) = True Then
                        .Col += 1
                    End If
                ElseIf Asc(e.KeyChar) = 27 Then
                    btn_Save.Focus()
                End If

            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "f_MiscGrd # KP")
        End Try
    End Sub

#End Region

#Region "LISTER RELATED PROCEDURES"

    ''' <summary>
    ''' Returns True only if the chosen reload finished without an exception. All reloads the item
    ''' list, Add/Less descriptions, haste and transporters, but not brokers, which are loaded only
    ''' by the Broker option.
    ''' </summary>
    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        RefreshAllData = False
        Try
            Select Case Refreshing
                Case EumRefresh.All
                    Call RefreshItemList()
                    Call LoadAddLessDescriptionsToGrd()
                    Call LoadHasteToGrd()
                    Call LoadTransporterToGrd()

                Case EumRefresh.Transporter
                    Call LoadTransporterToGrd()

                Case EumRefresh.Broker
                    Call LoadBrokerToGrd()

                Case EumRefresh.Haste
                    Call LoadHasteToGrd()

                Case EumRefresh.ItemList
                    Call RefreshItemList()

                Case EumRefresh.EntryType
                    Call LoadAddLessDescriptionsToGrd()
            End Select
            RefreshAllData = True
        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshData")
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Rebuilds DTBLE_ITEMS for the lister and binds it to flx_ItemList. Finally always hides the
    ''' progress display and restores the cursor.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim gITEM_DESIGN_OPTION As Boolean = False, desc1F12 As String, desc1F7 As String, desc1F5 As String
        Try
            Cursor = Cursors.WaitCursor
            DTBLE_ITEMS.Reset()


            ' The option value "1" turns on the item design listing flag passed to the lookup.
            If APP_OPTIONS.CO_SALE_SHOW_LST_ITMGRP = "1" Then gITEM_DESIGN_OPTION = True
            Select Case LISTERTYPE.ToUpper
                Case "DEFAULT"
                    ShowProcess(True, "Refreshing Item List")

                    ' When the editor is empty and the row above has a description, that
                    ' description's start becomes the search text. The prefix is 12 characters
                    ' when the trimmed text has at least 12, otherwise 7, otherwise 5. For
                    ' example, "COTTON SHIRT BLUE" searches on "COTTON SHIRT". Shorter text falls
                    ' back to the empty editor text.
                    If flx_Entry.Row > 1 Then
                        If txt_GrdEditor.Text.Trim.Length = 0 Then
                            If Not flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Trim.Length < 12 Then
                                desc1F12 = Mid(flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1"), 1, 12)
                                DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, gITEM_DESIGN_OPTION, "", "", desc1F12).Tables(0)
                            ElseIf Not flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Trim.Length < 7 Then
                                desc1F7 = Mid(flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1"), 1, 7)
                                DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, gITEM_DESIGN_OPTION, "", "", desc1F7).Tables(0)
                            ElseIf Not flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Trim.Length < 5 Then
                                desc1F5 = Mid(flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1"), 1, 5)
                                DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, gITEM_DESIGN_OPTION, "", "", desc1F5).Tables(0)
                            Else
                                DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, gITEM_DESIGN_OPTION, "", "", txt_GrdEditor.Text).Tables(0)
                            End If
                        Else
                            If txt_GrdEditor.Text.Contains(",") Then
                                DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, gITEM_DESIGN_OPTION, "", "", txt_GrdEditor.Text).Tables(0)
                            Else
                                DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, gITEM_DESIGN_OPTION, "", "", txt_GrdEditor.Text).Tables(0)
                            End If
                        End If
                    Else
                        DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, gITEM_DESIGN_OPTION, "", "", txt_GrdEditor.Text).Tables(0)

                    End If

                ' The item-and-design lister ignores the date and the typed text and loads the
                ' full design list.
                Case "ITEM AND DESIGN"
                    ShowProcess(True, "Refreshing Item List")
                    DTBLE_ITEMS = Services.GetItemDesignLister(_CompanyID, BARCODE_ENTRY, conn).Tables(0)
            End Select
            pnl_ItemList.Width = 700


            ' The data source is cleared before rebinding, and BeginUpdate and EndUpdate wrap the
            ' rebinding and layout changes so the grid redraws once.
            With flx_ItemList
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = DTBLE_ITEMS
                ' Only Code, ItemName, SaleRate, Description and Stock stay visible, with fixed
                ' widths. Rate and stock are shown to three decimals, so 12.5 appears as 12.500.
                ' Every other column from the data source is hidden.
                For i As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(i).Name.ToUpper

                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 200
                        Case "SaleRate".ToUpper
                            .Cols("SaleRate").Width = 80
                            .Cols("SaleRate").Format = "0.000"
                        Case "Description".ToUpper
                            .Cols("Description").Width = 200
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 100
                            .Cols("Stock").Format = "0.000"
                        Case Else
                            .Cols(i).Visible = False
                    End Select
                Next
                .EndUpdate()
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshItemList")
        Finally
            Call ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region


End Class
