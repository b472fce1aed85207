' Handles the sales form's Add/Less and miscellaneous grids and reloads the lookup data those
' grids and the item lister use. After an Add/Less cell is edited, the row is validated and, for
' RGP-behaviour descriptions, linked to sales bills picked in a bill lister. Every branch then
' recomputes the net amount through CalculateNETAmount and moves focus through
' FindNextEditableCol, adding a row at the end when needed. The misc grid steps through columns 1,
' 3, 5 and 7, with special handling of row 0 for the LR date. RefreshAllData sends each refresh
' kind to the item list, Add/Less description, haste or transporter loaders.
Imports c1.win.c1flexgrid
Imports GARRETRA.Validator.Interface.Validator
Imports sysmanage
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region "Add Less Grid"
    ''' <summary>
    ''' Edits to the header row, or edits made while only the header row exists, are ignored. Each
    ''' column branch calls CalculateNETAmount(True); when that returns False, focus goes back to
    ''' Description and navigation is skipped.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_AddLess.AfterEdit
        Dim col As Integer
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then
                    Exit Sub
                End If

                If e.Row = 0 Then
                    Exit Sub
                End If

                ' A PostInAC change only recomputes totals, then falls through to the normal
                ' navigation below.
                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(True)
                ElseIf e.Col = flxALCols.Description Then
                    ' SearchAddLessDescription is called for this row before the Behavior cell of
                    ' the same row is read for the RGP check.
                    If .Item(e.Row, e.Col) <> "" And IsNothing(.Item(e.Row, e.Col)) = False Then
                        SearchAddLessDescription(.Item(e.Row, flxALCols.Description), e.Row)

                        ''If behaviour is RGP then call LIster
                        If .GetDataDisplay(e.Row, flxALCols.Behavior).ToUpper.Trim = "RGP" Then
                            Dim dTblebill As New DataTable
                            Dim rgids As String = ""
                            Dim bnos As String = ""
                            Dim rgamt As Double = 0

                            ' The lister shows sales bills for the account whose id is Val of
                            ' txt_Account.Tag, so a non-numeric tag gives 0. Example: bills with
                            ' BID 12 and 15, BNO A1 and A2 and BAMT 500 and 250.5 give rg_id
                            ' "12,15", OnAmount "750.50" and misc cell (5,1) "GR:A1,A2".
                            Using BList As New GARRETRA.Listers.xtraBillLister(conn)
                                Try
                                    dTblebill = BList.xShow(MdiParent, _CompanyID, GARRETRA.Listers.xtraBillLister.BILLTYPE.SALES, True, True, False, "", "", CInt(Val(txt_Account.Tag)), 0)
                                    If Not IsNothing(dTblebill) Then
                                        For Each row As DataRow In dTblebill.Rows
                                            rgids += Val(row.Item("BID")).ToString & ","
                                            bnos += row.Item("BNO").ToString & ","
                                            rgamt += Val(row.Item("BAMT"))
                                        Next
                                        ' If the total is zero, whether because nothing was picked
                                        ' or all amounts are zero, the link, the amount and the GR
                                        ' note are cleared. If the lister returns Nothing, the row
                                        ' is left as it was.
                                        If rgamt > 0 Then
                                            ' A comma follows every id and number, so only the
                                            ' final trailing one is cut off.
                                            If rgids.Contains(",") Then rgids = Mid(rgids, 1, rgids.Length - 1)
                                            If bnos.Contains(",") Then bnos = Mid(bnos, 1, bnos.Length - 1)

                                            .Item(e.Row, flxALCols.rg_id) = rgids
                                            .Item(e.Row, flxALCols.OnAmount) = rgamt.ToString("0.00")
                                            flx_Misc_Defalt.Item(5, 1) = "GR:" + bnos
                                        Else
                                            .Item(e.Row, flxALCols.rg_id) = ""
                                            .Item(e.Row, flxALCols.OnAmount) = 0
                                            flx_Misc_Defalt.Item(5, 1) = ""
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' On a lister failure the bill link and amount are cleared,
                                    ' but the GR note in flx_Misc_Defalt stays as it was.
                                    .Item(e.Row, flxALCols.rg_id) = ""
                                    .Item(e.Row, flxALCols.OnAmount) = 0
                                    MessageBox.Show("Set RG : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try
                            End Using
                        Else
                            ' A non-RGP description drops any bill link left from an earlier RGP
                            ' choice.
                            .Item(e.Row, flxALCols.rg_id) = ""
                        End If

                        If Not CalculateNETAmount(True) Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                        ' On success, focus jumps two columns right and the method returns, so the
                        ' FindNextEditableCol navigation and row insertion below do not run for
                        ' descriptions.
                        .Col = .Col + 2
                        Exit Sub
                    Else
                        ' An empty description is rejected and focus stays on Description.
                        MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = flxALCols.Description
                        Exit Sub
                    End If

                ElseIf e.Col = flxALCols.RateAmount Then
                    ''VAlidate if Percetage then After Dhara Calculation then invalid rate/AMount
                    If .Item(e.Row, e.Col) <= 0 Then
                        ' Zero or negative values are rejected and focus stays on the cell; the
                        ' value is left in place.
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    End If
                    ' Kind is compared without regard to case. For a Percentage row, 120 is reset
                    ' to 0 and rejected, while 12.5 is accepted and totals are recomputed.
                    If .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                        If .Item(e.Row, e.Col) > 100 Then
                            .Item(e.Row, e.Col) = 0
                            MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                            .Col = e.Col
                            Exit Sub
                        End If
                        If Not CalculateNETAmount(True) Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    Else
                        If Not CalculateNETAmount(True) Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    ' Only while the purchase-details panel is visible, an OnAmount of 0 is filled
                    ' from GetDharaGrossAmt. The row's RateAmount is used as the dhara percentage:
                    ' a rate of 2 takes the total of the first purchase-details row whose perc
                    ' reads 2.
                    If gp_pur_detls.Visible = True Then
                        If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                            .Item(e.Row, e.Col) = GetDharaGrossAmt(Val(.GetDataDisplay(e.Row, flxALCols.RateAmount)))
                        End If
                    End If
                    If Not CalculateNETAmount(True) Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If

                End If
                ' A result of -2 appends a row. A result of -1 means the end of the row: the last
                ' row appends a new one, and other rows move to column 1 of the next row. Any
                ' other value is used as the next column.
                col = FindNextEditableCol(flx_AddLess, e.Row, e.Col)
                If col = -2 Then
                    Call InsertNewRowAtLast(flx_AddLess)
                ElseIf col = -1 Then
                    If e.Row = .Rows.Count - 1 Then
                        Call InsertNewRowAtLast(flx_AddLess)
                    Else
                        .Row = e.Row + 1
                        .Col = 1
                    End If
                Else
                    .Col = col
                End If
                col = Nothing
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # AE")
        Finally
            ' Being in Finally, the serial numbers are renumbered after every edit, including each
            ' Exit Sub path above.
            Call SetGrdSrNos(flx_AddLess)
        End Try
    End Sub


    ''' <summary>
    ''' Scans flx_pur_detls from row 1, skipping the header, and compares Val of each displayed perc
    ''' exactly with the argument. A displayed "2.50" matches 2.5. It returns the first match's
    ''' total, or 0 when nothing matches or an error occurs.
    ''' </summary>
    Private Function GetDharaGrossAmt(ByVal dharaPerc As Double) As Double
        Dim amount As Double = 0
        Dim fleximpdata As C1FlexGrid
        Try
            fleximpdata = flx_pur_detls
            For row As Integer = 1 To fleximpdata.Rows.Count - 1
                If Val(fleximpdata.GetDataDisplay(row, grdpdhara.perc)) = dharaPerc Then
                    amount = Val(fleximpdata.GetDataDisplay(row, grdpdhara.total))
                    Exit For
                End If
            Next
            fleximpdata = Nothing
        Catch ex As Exception
            amount = 0
            Exceptions(ex.Message, "")
        End Try
        Return amount
    End Function

#End Region
#Region "Miscel Details"
    ''' <summary>
    ''' Fixed column walk: 1 to 3 to 5 to 7, then column 1 of the next row. On the last row the save
    ''' button gets focus.
    ''' </summary>
    Private Sub flx_Misc_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc.AfterEdit
        Try
            With flx_Misc
                Select Case e.Col
                    Case 1
                        If e.Row = 0 Then
                            ' A non-empty row-0 column-1 entry fills blank defaults: row 0 column
                            ' 5 becomes the challan text plus "*1" (challan "C45" gives "C45*1"),
                            ' and row 1 column 5 becomes "1".
                            If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                                If .GetDataDisplay(e.Row, 5).Trim.Length = 0 Then
                                    .Item(e.Row, 5) = txt_Challan.Text + "*" + "1"
                                End If
                                If .GetDataDisplay(1, 5).Trim.Length = 0 Then
                                    .Item(1, 5) = "1"
                                End If
                            End If
                        End If
                        .Col = 3
                    Case 3
                        ' Row 0 column 3 holds the LR date. An empty value moves on. An invalid
                        ' value is replaced with today's date as dd/MM/yyyy and focus stays on the
                        ' column so the user sees it. IsDate follows the current culture.
                        If e.Row = 0 Then
                            If .GetDataDisplay(e.Row, e.Col) = "" Then
                                .Col = 5
                            Else
                                If IsDate(.Item(e.Row, e.Col)) = False Then
                                    MsgBox("Invalid LR Date or date format.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                    .Item(e.Row, e.Col) = Now.Date.ToString("dd/MM/yyyy")
                                Else
                                    .Col = 5
                                End If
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
            Exceptions(ex.Message, "f_MiscGrd # AE")
        End Try
    End Sub
    ''' <summary>
    ''' Columns whose display back colour equals _bckColor are read-only, because editing them is
    ''' cancelled here. The row-0 column-3 branch does nothing.
    ''' </summary>
    Private Sub flx_Misc_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc.BeforeEdit
        Try
            With flx_Misc
                If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                    e.Cancel = True
                ElseIf e.Col = 3 And e.Row = 0 Then
                    '..do nothing..
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # BE")
        End Try
    End Sub
    Private Sub flx_Misc_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flx_Misc.Enter
        ' Entering the grid always starts at row 0, column 1.
        flx_Misc.Row = 0
        flx_Misc.Col = 1
    End Sub
    ''' <summary>
    ''' Delete blanks the current cell, except the row-0 LR date, which the AfterEdit check expects
    ''' to keep. Escape sends focus to the save button. The Finally block restores the cursor.
    ''' </summary>
    Private Sub flx_Misc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Misc.KeyDown
        Try
            Me.Cursor = Cursors.WaitCursor
            If e.KeyCode = Keys.Delete Then
                With flx_Misc
                    If .Row = 0 And .Col = 3 Then
                        MessageBox.Show("LR Date can not be removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        .Item(.Row, .Col) = ""
                    End If
                End With
            ElseIf e.KeyCode = Keys.Escape Then
                btn_Save.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "fMisc_KDn # F2 Force")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub flx_Misc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flx_Misc.KeyPress
        Try
            With flx_Misc
                ' Asc of the key character is compared with the Keys values 13 (Enter) and 27
                ' (Escape). Enter on a read-only column steps one column right.
                If Asc(e.KeyChar) = Keys.Enter Then
                    If .Cols(.Col).StyleDisplay.BackColor = _bckColor Then
                        .Col += 1
                    End If
                ElseIf Asc(e.KeyChar) = Keys.Escape Then
                    btn_Save.Focus()
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # KP")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns True unless an exception reaches this method's handler. The item list is refreshed
    ''' only when LISTERTYPE is "ITEM AND DESIGN", in any case. For All, the loaders run in the
    ''' order items, Add/Less descriptions, haste, transporter.
    ''' </summary>
    Private Function RefreshAllData(ByVal Refreshing As salesfrm.EumRefresh) As Boolean
        RefreshAllData = False
        Try
            Select Case Refreshing
                Case EumRefresh.All
                    Select Case LISTERTYPE.ToUpper
                        Case "ITEM AND DESIGN"
                            RefreshItemList()
                    End Select
                    LoadAddLessDescriptionsToGrd()
                    LoadHasteToGrd()
                    LoadTransporterToGrd()
                Case EumRefresh.Transporter
                    LoadTransporterToGrd()
                Case EumRefresh.Haste
                    LoadHasteToGrd()
                Case EumRefresh.ItemList
                    Select Case LISTERTYPE.ToUpper
                        Case "ITEM AND DESIGN"
                            RefreshItemList()
                    End Select
                Case EumRefresh.EntryType
                    LoadAddLessDescriptionsToGrd()
            End Select
            RefreshAllData = True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        End Try
    End Function
    ''' <summary>
    ''' Returns at once in batch-list mode or when CO_ITMGRP_LISTER is "1". Otherwise it reloads
    ''' DTBLE_ITEMS from the service that matches the lister type and rebinds flx_ItemList.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim Islast_ItmGrpSelect As Boolean = False
        Dim ItemName As String = ""
        Dim length As Integer = 0

        Try
            If _BATCHLIST = True Then
                Exit Sub
            End If
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            DTBLE_ITEMS.Reset()
            ' When CO_SALE_SHOW_LST_ITMGRP is "1", True is passed as the last-item-group flag to
            ' the item master query.
            If APP_OPTIONS.CO_SALE_SHOW_LST_ITMGRP = "1" Then
                Islast_ItmGrpSelect = True
            End If
            Select Case LISTERTYPE.ToUpper
                Case "ITEM AND DESIGN"
                    ShowProcess(True, "Refreshing Item List")
                    DTBLE_ITEMS = Services.GetItemDesignLister(_CompanyID, BARCODE_ENTRY, conn).Tables(0)
                Case "DEFAULT"
                    ' In DEFAULT mode, past the first entry row and with an empty editor, the
                    ' previous row's desc1 is the search text. In every other case the editor text
                    ' is passed.
                    If flx_Entry.Row > 1 Then
                        If txt_GrdEditor.Text.Trim.Length = 0 Then
                            length = flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Trim.Length
                            If length >= 5 Then
                                ItemName = flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Substring(0, length)
                            Else
                                ItemName = flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Substring(0, length)
                            End If
                            DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, Islast_ItmGrpSelect, "", "", ItemName).Tables(0)
                        ElseIf txt_GrdEditor.Text.Contains(",") Then
                            DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, Islast_ItmGrpSelect, "", "", txt_GrdEditor.Text).Tables(0)
                        Else
                            ''----------------------
                            length = flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Trim.Length
                            If length >= 5 Then
                                ItemName = flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Substring(0, 5)
                            Else
                                ItemName = flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Substring(0, length)
                            End If
                            ''-----------------------
                            DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, Islast_ItmGrpSelect, "", "", txt_GrdEditor.Text).Tables(0)
                        End If
                    Else
                        DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, Islast_ItmGrpSelect, "", "", txt_GrdEditor.Text).Tables(0)
                    End If
            End Select


            ' The panel is fixed at 900 wide. Only Code, ItemName, SaleRate, HSN, GST% and Stock
            ' stay visible, with fixed widths; column names are matched in upper case and every
            ' other column is hidden.
            pnl_ItemList.Width = 900
            Dim GridWidth As Integer = 0
            With flx_ItemList
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = DTBLE_ITEMS
                For j As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(j).Name.ToUpper
                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 200
                        Case "SaleRate".ToUpper
                            .Cols("SaleRate").Width = 80
                            .Cols("SaleRate").Format = "0.000"
                        Case "HSNCODE"
                            .Cols("hsncode").Caption = "HSN"
                            .Cols("hsncode").Width = 80
                        Case "VATPERC"
                            .Cols("vatperc").Caption = "GST%"
                            .Cols("vatperc").Width = 50
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 80
                            .Cols("Stock").Format = "0.000"
                        Case Else
                            .Cols(j).Visible = False
                    End Select
                Next
                .EndUpdate()
                ' ItemName gets the leftover width, which is the grid width minus the other
                ' visible columns minus 20. Example: a 900-wide grid with 100+80+80+50+80 gives
                ' 490. The ItemName column must exist, or the error is only reported.
                For j As Integer = 0 To .Cols.Count - 1
                    If .Cols(j).Visible = True Then
                        If j <> .Cols("ItemName").Index Then
                            GridWidth += .Cols(j).Width
                        End If
                    End If
                    .Cols("ItemName").Width = .Width - GridWidth - 20
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            ' The progress display is hidden only for ITEM AND DESIGN, the only path that showed
            ' it.
            If LISTERTYPE.ToUpper = "ITEM AND DESIGN" Then ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds and returns the Description combo list from the upper-cased ALDescptn values of every
    ''' table, each followed by "|", for example "FREIGHT|DISCOUNT|". The list is cleared first, so
    ''' a failure leaves it empty.
    ''' </summary>
    Private Function LoadAddLessDescriptionsToGrd() As String
        LoadAddLessDescriptionsToGrd = ""
        Dim DTableALDesc As New DataTable
        Dim opt As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Entry Types")
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            ' The old dataset is cleared before being replaced by the service result.
            AddLessDSet.Clear()
            AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)

            For Each DTableALDesc In AddLessDSet.Tables
                If DTableALDesc.Rows.Count > 0 Then
                    For Each opt In DTableALDesc.Rows
                        LoadAddLessDescriptionsToGrd += opt.Item("ALDescptn").ToString.ToUpper + "|"
                    Next
                End If
            Next

            flx_AddLess.Cols(flxALCols.Description).ComboList = LoadAddLessDescriptionsToGrd
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            ' Runs even on failure, so the progress display is always hidden and the cursor
            ' restored.
            DTableALDesc.Dispose()
            opt = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function
End Class
