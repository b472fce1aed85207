' Drives a pop-up item lister for the entry grid. Each edit of the grid's text editor reloads
' matching items from the item master into a floating grid and moves to the nearest match; on
' Enter, the chosen item is copied into the current entry row. Text changes run RefreshItemList
' and then a row search. Keys move through the lister or pick from it. SelectItem fills the entry
' columns, then hides the panel and returns focus to the entry grid. When CO_ITMGRP_LISTER is "1",
' the reload and the panel are both switched off.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Options
Imports System.Drawing.Printing
Imports GARRETRA.Printing

Partial Public Class porderform
    Inherits System.Windows.Forms.Form

#Region "Items lister"
    ''' <summary>
    ''' Loads the lister from the item master, filtered by the editor text. The one exception is an
    ''' empty editor below the first row. Then the search text comes from the previous row's desc1,
    ''' minus its last three characters, so "BOLT M8" becomes "BOLT".
    ''' </summary>
    Private Sub RefreshItemList()
        If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(-1, "Refreshing Item List")
            Dim dt As New DataTable
            Dim sTemp As String
            If flx_Entry.Row > 1 Then
                If txt_GrdEditor.Text.Trim.Length = 0 Then
                    ' The trimmed length must exceed 2 so the three-character cut cannot give a
                    ' negative length.
                    If flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Trim.Length > 2 Then
                        sTemp = Mid(flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1"), 1, flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Length - 3)
                        dt = Services.GetItemMasterForLister(COMPANY_ID, Me.txtmsk_Date.Text, False, CONN, False, "", "", sTemp).Tables(0)
                    Else
                        dt = Services.GetItemMasterForLister(COMPANY_ID, Me.txtmsk_Date.Text, False, CONN, False, "", "", txt_GrdEditor.Text).Tables(0)
                    End If
                Else
                    dt = Services.GetItemMasterForLister(COMPANY_ID, Me.txtmsk_Date.Text, False, CONN, False, "", "", txt_GrdEditor.Text).Tables(0)
                End If
            Else
                dt = Services.GetItemMasterForLister(COMPANY_ID, Me.txtmsk_Date.Text, False, CONN, False, "", "", txt_GrdEditor.Text).Tables(0)
            End If
            ' The panel width is reset on every reload. Its height and position are set only by
            ' ShowItemLister.
            Me.pnl_ItemList.Width = 700
            With flx_ItemList
                .DataSource = Nothing

                .BeginUpdate()
                .DataSource = dt
                Dim int_I As Int32
                ' Only Code, ItemName, PurcRate, Description and Stock stay visible. Every other
                ' bound column is hidden but still holds data that SelectItem reads.
                For int_I = 0 To .Cols.Count - 1
                    Select Case .Cols(int_I).Name.ToUpper
                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 200
                        Case "PurcRate".ToUpper
                            .Cols("PurcRate").Width = 80
                            .Cols("PurcRate").Format = "0.000"
                        Case "Description".ToUpper
                            .Cols("Description").Width = 200
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 100
                            .Cols("Stock").Format = "0.000"
                        Case Else
                            .Cols(int_I).Visible = False
                    End Select
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            ' Runs even when the load fails, so the progress display and cursor are always
            ' restored.
            ShowProcess(0, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        RefreshData()
    End Sub
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter
        If txt_GrdEditor.TextLength > 0 Then
            If flx_ItemList.Visible = False Then Me.ShowItemLister(True)
        End If
    End Sub
    ''' <summary>
    ''' Each keystroke reloads the whole list before searching it.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        RefreshItemList()
        If txt_GrdEditor.Text.Trim.Length > 0 Then
            If APP_OPTIONS.CO_ITMGRP_LISTER = "0" Then
                ' A leading comma searches column 1 with the commas stripped. Other text searches
                ' column 0 as typed. Both are partial, case-insensitive matches without wrap.
                If Mid(txt_GrdEditor.Text.Trim(), 1, 1) = "," Then
                    If flx_ItemList.Visible = False Then Me.ShowItemLister(True)
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                    If flx_ItemList.Row < 0 Then
                        ' With no match, the last typed character is dropped. Assigning Text
                        ' raises TextChanged again, so the shorter text is reloaded and searched
                        ' in turn. For example, ",AB9" with no match becomes ",AB".
                        txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                        txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                    Else
                        flx_ItemList.TopRow = flx_ItemList.Row
                    End If
                Else
                    If flx_ItemList.Visible = False Then Me.ShowItemLister(True)
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
                    If flx_ItemList.Row < 0 Then
                        ' Characters are dropped only on a line with no item yet. A line that
                        ' already holds an item keeps any text the user types.
                        If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) = 0 Then
                            txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                            txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                        End If
                    Else
                        flx_ItemList.TopRow = flx_ItemList.Row
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub
    ''' <summary>
    ''' Marking Up and Down as handled keeps the editor caret still while the lister row moves. The
    ''' row stays between 1 and the last row.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_ItemList.Row > 1 Then flx_ItemList.Row = flx_ItemList.Row - 1
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then flx_ItemList.Row = flx_ItemList.Row + 1
            Case Keys.Enter
                ' Enter does nothing here unless the lister has a current data row.
                If flx_ItemList.Row > 0 Then
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                        Me.SelectItem()
                    Else
                        ' This is reached only when the editor is empty and the lister is hidden.
                        ' Enter then opens the lister and is consumed rather than picking an item.
                        If txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then
                            e.Handled = True
                            Me.ShowItemLister(True)
                        Else
                            e.Handled = True
                        End If
                    End If
                End If
            ' PageDown and PageUp jump the lister to its last or first column.
            Case Keys.PageDown
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                Me.ShowItemLister(False)
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Places the panel directly under the current entry cell, left-aligned with the desc1 column.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            If mShow = True Then
                Me.pnl_ItemList.Height = CType(Me.flx_Entry.Height / 2, Integer)
                With Me.flx_Entry
                    ' Grid-relative cell coordinates are turned into form coordinates by adding
                    ' the grid and group box offsets, plus 4 pixels. For example, a cell top of
                    ' 40, grid top of 20, group top of 100 and cell height of 18 gives 182.
                    Me.pnl_ItemList.Top = CType(.GetCellRect(.Row, .Col).Top + .Top + Me.gp_entry.Top + 4 + .GetCellRect(.Row, .Col).Height, Integer)
                    Me.pnl_ItemList.Left = CType(.Cols("desc1").Left + .Left + Me.gp_entry.Left, Integer)
                    Me.pnl_ItemList.Visible = mShow
                    Me.pnl_ItemList.BringToFront()
                End With
            Else
                Me.pnl_ItemList.Visible = mShow
                ' SendToBack lets the entry grid cover the panel again once it is hidden.
                Me.pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub
    ''' <summary>
    ''' Compares names trimmed and case-insensitively, and returns True on the first match.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        SearchColumns = False
        Dim int_I As Integer
        For int_I = 0 To Me.flx_Entry.Cols.Count - 1
            If Me.flx_Entry.Cols(int_I).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True : Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Copies the lister's current item into the current entry row, one entry column at a time.
    ''' Entry columns that have no case below are left untouched.
    ''' </summary>
    Private Sub SelectItem()
        Try
            Dim dblOldCode As Double = 0
            ' The item code is captured before the loop overwrites ItemCode. The later QTY/PCS
            ' step uses it to tell a blank line from one that already held an item.
            If FindColumn("ItemCode") >= 0 Then dblOldCode = Val(Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "ItemCode"))
            With flx_ItemList
                If .Rows.Count < 1 Then Exit Sub
                Dim int_I As Integer
                ' The Rate, cut and pack cases read ItemCode as it stands when their column is
                ' reached. Whether ItemCode has already been replaced by TrnasID therefore depends
                ' on the entry grid's column order.
                For int_I = 0 To Me.flx_Entry.Cols.Count - 1
                    Select Case Me.flx_Entry.Cols(int_I).Name.ToUpper
                        Case "desc1".ToUpper
                            Me.txt_GrdEditor.Text = .Item(.Row, "ItemName")
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                        Case "desc2".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                        Case "RateIncVat".ToUpper
                            ' Any nonzero RateIncOfVAT value becomes True, and zero or non-numeric
                            ' text becomes False.
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "RateIncVat") = IIf(Val(Me.flx_ItemList.Item(Me.flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                        Case "VATPercentage".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.000")
                        Case "Rate".ToUpper
                            ' The sale rate is written only when the line has no item or a
                            ' different one. Re-picking the same item keeps a rate already on the
                            ' line.
                            If Val(Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "ItemCode")) = 0 Then
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "Rate") = Format(.Item(.Row, "SaleRate"), "0.000")
                            ElseIf Not Val(Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "ItemCode")) = Val(.GetDataDisplay(.Row, "TrnasID")) Then
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "Rate") = Format(.Item(.Row, "SaleRate"), "0.000")
                            End If
                        Case "ItemCode".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                        Case "cut".ToUpper
                            If Val(Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "ItemCode")) = 0 Then
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "cut") = .Item(.Row, "cut")
                            End If
                        Case "per".ToUpper
                            ' Only the first character of the unit is stored, the same character
                            ' the QTY/PCS choice below tests.
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "per") = Mid(CStr(.Item(.Row, "per")), 1, 1)
                        Case "itcode".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "itcode") = .Item(.Row, "code")
                        Case "pack".ToUpper
                            If Val(Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "ItemCode")) = 0 Then
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "pack") = .Item(.Row, "pack")
                            End If
                        Case "BATCHNO"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")
                        Case "HSNCODE"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")
                        Case "KIND"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "KIND") = .Item(.Row, "KIND")
                        Case "CAL_BILL_AMT"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "CAL_BILL_AMT") = .Item(.Row, "CAL_BILL_AMT")
                        Case "POST"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "POST") = .Item(.Row, "POST")
                        Case "AL_ID"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "AL_ID") = .Item(.Row, "ADDLESS_ID")
                        Case "AL_AC_ID"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "AL_AC_ID") = .Item(.Row, "ADDLESS_AC_ID")
                        Case "AL_DESC"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "AL_DESC") = .Item(.Row, "ADDLESS_DESC")
                    End Select
                Next
            End With
            ' Unit "P" puts the pack into the PCS column if the grid has one, and any other unit
            ' puts it into QTY. The check uses the code the line held before the loop, so only a
            ' blank line gets the pack.
            Select Case Mid(CStr(flx_ItemList.Item(Me.flx_ItemList.Row, "per")), 1, 1).ToUpper
                Case "P"
                    If FindColumn("PCS") >= 0 Then
                        If dblOldCode = 0 Then
                            Me.flx_Entry.Item(Me.flx_Entry.Row, FindColumn("PCS")) = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "pack")
                        End If
                    End If
                Case Else
                    If dblOldCode = 0 Then
                        Me.flx_Entry.Item(Me.flx_Entry.Row, FindColumn("QTY")) = Me.flx_ItemList.Item(Me.flx_ItemList.Row, "pack")
                    End If
            End Select
            ' Hiding the lister and focusing the entry grid comes last, after every column has
            ' been filled.
            ShowItemLister(False)
            Me.flx_Entry.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the index of the first entry column whose name matches case-insensitively, without
    ''' trimming, or -1 when none does.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        FindColumn = -1
        Try
            With Me.flx_Entry
                Dim int_I As Integer
                For int_I = 0 To .Cols.Count - 1
                    If .Cols(int_I).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = int_I : Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
    End Function
#End Region
End Class
