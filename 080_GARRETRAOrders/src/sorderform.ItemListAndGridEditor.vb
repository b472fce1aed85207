' Builds and drives a drop-down item lister for the order entry grid. RefreshItemList fills
' flx_ItemList from the item service and decides which columns show. As the user types in
' txt_GrdEditor, the matching lister row is found. ShowItemLister places the panel under the
' current flx_Entry cell, and the editor's keys move through the list or pick an item with
' SelectItem. SetAccountMiscInfo and LoadAccountBroker split semicolon-separated service results
' to fill the transport, haste and broker controls for an account.
Imports GARRETRA.Common

Imports GARRETRA.Listers
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Listers.arrangement
Imports GARRETRA.Listers.ProductColors
Imports GARRETRA.Validator
Imports System.Windows.Forms
Imports GARRETRA.Listers.dealer
Imports MySql.Data.MySqlClient

Partial Public Class sorderform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the lister's data and sets its column layout; the wait cursor is restored in Finally
    ''' even if loading fails.
    ''' </summary>
    Private Sub RefreshItemList()

        ' Stays False and is passed to every GetItemMasterForLister call below.
        Dim ItemRate_LevelAsColumn As Boolean = False
        Dim dtItems As New DataTable
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            dtItems.Reset()
            Select Case LISTERTYPE.ToUpper
                Case "DEFAULT"
                    ' In barcode mode, or when a visible itcode column exists, the load flag is
                    ' True and the rate level type and selected level are passed. Without an
                    ' itcode column, empty rate level arguments are passed.
                    If BARCODE_ENTRY = False Then
                        If FindColumn("itcode") <> 0 Then
                            If CType(flx_Entry.Cols("itcode"), RowCol).Visible Then
                                dtItems = Services.GetItemMasterForLister(COMPANY_ID, txtmsk_Date.Text, True, CONN, ItemRate_LevelAsColumn, RATE_LEVEL_TYPE, cmb_ratelvl.Text, "").Tables(0)
                            Else
                                ' BARCODE_ENTRY is False on this path, so this differs from the
                                ' line above only in passing False.
                                dtItems = Services.GetItemMasterForLister(COMPANY_ID, txtmsk_Date.Text, BARCODE_ENTRY, CONN, ItemRate_LevelAsColumn, RATE_LEVEL_TYPE, cmb_ratelvl.Text, "").Tables(0)
                            End If
                        Else
                            dtItems = Services.GetItemMasterForLister(COMPANY_ID, txtmsk_Date.Text, BARCODE_ENTRY, CONN, ItemRate_LevelAsColumn, "", "", "").Tables(0)
                        End If
                    Else
                        dtItems = Services.GetItemMasterForLister(COMPANY_ID, txtmsk_Date.Text, True, CONN, ItemRate_LevelAsColumn, RATE_LEVEL_TYPE, cmb_ratelvl.Text, "").Tables(0)
                    End If
                Case "ITEM AND DESIGN"
                    dtItems = Services.GetItemDesignLister(COMPANY_ID, BARCODE_ENTRY, CONN).Tables(0)
            End Select
            ' Only the columns named in the cases below stay visible; every other column from the
            ' service is hidden by Case Else.
            pnl_ItemList.Width = 700
            With flx_ItemList
                .DataSource = dtItems
                If Not RATE_LEVEL_TYPE.ToUpper = "NONE" Then
                    For i = 0 To .Cols.Count - 1
                        Select Case .Cols(i).Name.ToUpper
                            Case "Code".ToUpper
                                .Cols("Code").Width = 100
                            Case "ItemName".ToUpper
                                .Cols("ItemName").Width = 200
                            Case "SaleRate".ToUpper
                                .Cols("SaleRate").Width = 80
                                CType(.Cols("SaleRate"), RowCol).Format = COMPANY_DESIMALS_FORMAT
                            Case "Description".ToUpper
                                .Cols("Description").Width = 200
                            Case "Stock".ToUpper
                                .Cols("Stock").Width = 100
                                CType(.Cols("Stock"), RowCol).Format = COMPANY_DESIMALS_FORMAT
                            ' Matching works without ToUpper here because the literal is already
                            ' upper case; MRP appears only in this branch and is hidden when the
                            ' rate level type is NONE.
                            Case "MRP"
                                .Cols("MRP").Width = 80
                                CType(.Cols("MRP"), RowCol).Format = COMPANY_DESIMALS_FORMAT
                            Case Else
                                CType(.Cols(i), RowCol).Visible = False
                        End Select
                    Next
                Else
                    For i = 0 To .Cols.Count - 1
                        Select Case .Cols(i).Name.ToUpper
                            Case "Code".ToUpper
                                .Cols("Code").Width = 100
                            Case "ItemName".ToUpper
                                .Cols("ItemName").Width = 200
                            Case "SaleRate".ToUpper
                                If PARTY_RATE_TYPE.ToUpper = "SEMI" Then
                                    CType(.Cols("SaleRate"), RowCol).Visible = False
                                Else
                                    CType(.Cols("SaleRate"), RowCol).Visible = True
                                    .Cols("SaleRate").Width = 80
                                    CType(.Cols("SaleRate"), RowCol).Format = COMPANY_DESIMALS_FORMAT
                                End If
                            Case "PurcRate".ToUpper
                                If PARTY_RATE_TYPE.ToUpper = "SEMI" Then
                                    CType(.Cols("PurcRate"), RowCol).Visible = True
                                    .Cols("PurcRate").Width = 80
                                    CType(.Cols("PurcRate"), RowCol).Format = COMPANY_DESIMALS_FORMAT
                                Else
                                    CType(.Cols("PurcRate"), RowCol).Visible = False
                                End If
                            Case "Description".ToUpper
                                .Cols("Description").Width = 200
                            Case "Stock".ToUpper
                                .Cols("Stock").Width = 100
                                CType(.Cols("Stock"), RowCol).Format = COMPANY_DESIMALS_FORMAT
                            Case Else
                                CType(.Cols(i), RowCol).Visible = False
                        End Select
                    Next
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The service call sits before Try, so an exception there reaches the caller instead of
    ''' Exceptions.
    ''' </summary>
    Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)

        Dim txt As String() = Services.GetAccountMiscInfo(MAccountID, COMPANY_ID, CONN).Split(";")
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Part 0 is the transport name and part 1 the haste name. FindStringExact returns -1
            ' for no match, which clears the selection. A result with fewer than two parts raises
            ' an index error, which is reported through Exceptions.
            cmb_transport.SelectedIndex = cmb_transport.FindStringExact(txt(0).ToUpper)
            cmb_haste.SelectedIndex = cmb_haste.FindStringExact(txt(1).ToUpper)
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountMiscInfo")
        Finally

            ' Sits in Finally, so the broker is loaded even when the transport or haste lookup
            ' fails.
            LoadAccountBroker(MAccountID)
            txt = Nothing

            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Expects an "id;name" string: part 0 goes to txt_broker.Tag as a number and part 1 to its
    ''' text.
    ''' </summary>
    Private Sub LoadAccountBroker(ByVal AccTransID As Integer)

        Dim txt As String() = Services.GetBrokerOfAnAccount(AccTransID, CONN).Split(";")
        Try
            ' LOADING is True only while the broker fields are written and is reset in Finally,
            ' including on error.
            LOADING = True
            txt_broker.Text = txt(1).ToUpper
            ' Val turns a non-numeric id into 0 instead of throwing.
            txt_broker.Tag = CDbl(Val(txt(0)))
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccountBroker")
        Finally
            LOADING = False
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the item lister together with the transporter and haste lists.
    ''' </summary>
    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Refresh.Click
        RefreshItemList()
        RefreshTransporter()
        RefreshHaste()
    End Sub

    Private Sub txt_GrdEditor_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter
        ' Reopens the lister on focus only when the editor already holds text.
        If txt_GrdEditor.TextLength > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub

    ''' <summary>
    ''' FindRow is called with start row 1, case-insensitive, not full match and no wrap; it returns
    ''' -1 when nothing matches.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        If txt_GrdEditor.Text.Length > 0 Then
            ' In barcode mode the text is looked up in the code column. An unknown code hides the
            ' lister, warns, clears the editor and returns the grid to the itcode column.
            If BARCODE_ENTRY Then
                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("code").Index, False, False, False)
                If flx_ItemList.Row < 0 Then
                    If flx_ItemList.Visible Then ShowItemLister(False)
                    MessageBox.Show("Item/Quality does not exist. [Item code : " & txt_GrdEditor.Text & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txt_GrdEditor.Clear()
                    flx_Entry.Col = flx_Entry.Cols("itcode").Index
                    Exit Sub
                Else
                    If flx_ItemList.Visible = False Then ShowItemLister(True)
                End If
            Else
                ' A leading comma searches column 1 with every comma removed. A keystroke that
                ' gives no match is undone: ",ab" matches, typing "c" fails, and the text reverts
                ' to ",ab" with the caret at the end.
                If Mid$(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                    If flx_ItemList.Visible = False Then ShowItemLister(True)
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                    If flx_ItemList.Row < 0 Then
                        txt_GrdEditor.Text = Mid$(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                        txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                        Exit Sub
                    Else
                        ' Scrolls the found row to the top of the visible list.
                        flx_ItemList.TopRow = flx_ItemList.Row
                    End If
                Else
                    If flx_ItemList.Visible = False Then ShowItemLister(True)
                    ' Without a comma, the code column is searched when itcode is visible in the
                    ' entry grid; otherwise the item name column is searched.
                    If FindColumn("itcode") <> 0 Then
                        If CType(flx_Entry.Cols("itcode"), RowCol).Visible Then
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("Code").Index, False, False, False)
                        Else
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("ItemName").Index, False, False, False)
                        End If
                    Else
                        flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("ItemName").Index, False, False, False)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Routes navigation keys to the lister while focus stays in the editor.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                ' Row 0 is the header row, so Up stops at row 1 and Down stops at the last data
                ' row.
                If flx_ItemList.Row > 1 Then flx_ItemList.Row -= 1
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then flx_ItemList.Row += 1
            Case Keys.Enter
                ' Enter acts only when a data row is selected; otherwise the key passes through
                ' unhandled.
                If flx_ItemList.Row > 0 Then
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                        SelectItem()
                    ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then
                        e.Handled = True
                        ShowItemLister(True)
                    Else
                        e.Handled = True
                    End If
                End If
            ' PageDown and PageUp jump to the lister's last and first columns instead of paging
            ' rows.
            Case Keys.PageDown
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                ' The panel is half the entry grid's height.
                pnl_ItemList.Height = flx_Entry.Height / 2
                With flx_Entry
                    ' Converts the current cell's position to coordinates by adding the grid and
                    ' gp_entry offsets, plus the cell height and 1, so the panel opens just under
                    ' the cell. For example, cell top 40, grid top 20, group top 100 and cell
                    ' height 20 give 181.
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 1
                    ' The panel aligns with the itcode column in barcode mode or when that column
                    ' is visible; otherwise it aligns with desc1.
                    If BARCODE_ENTRY = False Then
                        If FindColumn("itcode") <> 0 Then
                            If CType(flx_Entry.Cols("itcode"), RowCol).Visible Then
                                pnl_ItemList.Left = flx_Entry.Cols("itcode").Left + flx_Entry.Left + gp_entry.Left
                            Else
                                pnl_ItemList.Left = flx_Entry.Cols("desc1").Left + flx_Entry.Left + gp_entry.Left
                            End If
                        Else
                            pnl_ItemList.Left = flx_Entry.Cols("desc1").Left + flx_Entry.Left + gp_entry.Left
                        End If
                    Else
                        pnl_ItemList.Left = flx_Entry.Cols("itcode").Left + flx_Entry.Left + gp_entry.Left
                    End If
                End With
                pnl_ItemList.Visible = mShow
                pnl_ItemList.BringToFront()
                Exit Sub
            Else
                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether flx_Entry has a column with the given name, comparing case-insensitively
    ''' after trimming both sides; it stops at the first match.
    ''' </summary>
    Private Function SearchColumns(fldName As String) As Boolean
        SearchColumns = False
        For i = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(i).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True
                Exit For
            End If
        Next
    End Function

End Class
