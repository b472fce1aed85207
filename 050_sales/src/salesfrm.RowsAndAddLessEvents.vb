' Event handlers and helpers for the sales form's item-entry grid (flx_Entry) and its add/less
' charges grid (flx_AddLess). They repeat item rows, delete selected rows, free adjusted RG bills
' in billmaster, and position the item lister panel. They also decide which add/less cells may be
' edited. Deleting rows always ends with renumbering and recalculating every entry row and the net
' amount. Deleting RGP add/less rows first goes through GetRGIDs and ReleaseRG, which reset the
' linked bills' upd flag through the shared connection.
Imports MySql.Data.MySqlClient

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 when nothing is repeated: row 1 has no row above it to copy, and the
    ''' _REPEAT_ITM_ROW option may be off. Otherwise it copies the previous row's displayed values
    ''' into NewRow, then moves the cursor to the desc1 column and returns that column's index.
    ''' </summary>
    Private Function RepeatItemRow(ByVal NewRow As Integer) As Integer
        RepeatItemRow = 0
        Try
            If NewRow = 1 Then Exit Function
            If _REPEAT_ITM_ROW = 1 Then
                With Me.flx_Entry
                    For Cols As Integer = 0 To .Cols.Count - 1
                        Select Case .Cols(Cols).Name.ToUpper
                            ' Quantities and money are not carried over, so the repeated row
                            ' starts at zero and must be re-entered.
                            Case "RATE", "ACITEMRATE", "PCS", "QTY", "AMOUNT"
                                .Item(NewRow, Cols) = 0
                            Case "SIZEDESC"
                                ' A numeric size steps up by one, e.g. "32" above gives 33 here; a
                                ' non-numeric size is cleared.
                                If IsNumeric(.GetDataDisplay(NewRow - 1, Cols)) Then
                                    .Item(NewRow, Cols) = Val(.GetDataDisplay(NewRow - 1, Cols)) + 1
                                Else
                                    .Item(NewRow, Cols) = ""
                                End If
                            Case Else
                                .Item(NewRow, Cols) = .GetDataDisplay(NewRow - 1, Cols)
                        End Select
                    Next
                    RepeatItemRow = .Cols("desc1").Index
                    .Row = NewRow
                    .Col = RepeatItemRow
                    .Focus()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RepeatItemRow")
        End Try
Exit Function
    End Function

    ''' <summary>
    ''' With mrRow left at 0, every selected row is removed; a positive mrRow removes only that row
    ''' and skips all prompts. Grids with only the header row are left untouched.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            If flx.Rows.Count <= 1 Then Exit Sub
            If mrRow = 0 Then
                Me.Cursor = Cursors.WaitCursor
                Dim mrSearchBox As C1.Win.C1FlexGrid.Row
                With flx
                    .Redraw = False
                    For Each mrSearchBox In .Rows.Selected
                        ' In the design sub-list entry style, the matching sub-list entry is
                        ' dropped, keyed by the row's taka value.
                        If flx.Name.ToUpper = "flx_Entry".ToUpper Then
                            Select Case EPT_STYLE_ENUM
                                Case EnumEPTStyle.DesignSubList
                                    RemoveSublistEntry(flx.GetDataDisplay(mrSearchBox.Index, "taka"))
                            End Select
                        ElseIf flx.Name.ToUpper = "flx_AddLess".ToUpper Then
                            ' An RGP row refers to adjusted RG bills. Confirming frees them
                            ' through ReleaseRG before the row is deleted. Answering No stops the
                            ' loop, but rows already removed stay removed.
                            If .GetDataDisplay(mrSearchBox.Index, flxALCols.Behavior).ToUpper.Trim = "RGP" Then
                                If MessageBox.Show("Adjusted RG will be stand as pending." & vbCrLf & "Are you sure?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                    ReleaseRG(mrSearchBox.Index)
                                Else
                                    .Redraw = True
                                    ' Jumping out of the Try still runs the Finally block first,
                                    ' so totals are recalculated even on cancel.
                                    GoTo ExitThisSub
                                End If
                            End If
                        End If
                        .Rows.Remove(mrSearchBox.Index)
                    Next
                    .Redraw = True
                End With
            Else
                flx.Rows.Remove(mrRow)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' Serial numbers are renumbered for whichever grid lost rows, but recalculation always
            ' runs over the entry grid.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
            If flx_Entry.Rows.Count > 1 Then
                ' Each remaining entry row is re-evaluated and the net amount recomputed after
                ' each one, so the final pass reflects all rows.
                For mrRow = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(mrRow)
                    CalculateNETAmount(True)
                Next
            Else
                ' With no item rows left, totals are blanked and the net amount is reset to zero.
                ' The label prefix follows the dealing currency when the exchange dialog option is
                ' "1".
                For i As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals(0, i) = ""
                Next
                flx_AlTotal(0, flxALCols.OutPut) = " "
                flx_AlTotal(0, flxALCols.Remarks) = " "
                flx_AlTotal.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True
                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                If APP_OPTIONS.CO_SALE_ENBL_EXCNG_DLG = "1" Then
                    Select Case APP_OPTIONS.CO_CURRENCY_DEALING
                        Case "INDIAN RUPEE"
                            lbl_NetAmount.Text = "RS. : " + 0.ToString(COMPANY_DESIMALS_FORMAT)
                        Case "UAE DIRHAM"
                            lbl_NetAmount.Text = "DHRS: " + 0.ToString(COMPANY_DESIMALS_FORMAT)
                        Case Else
                            lbl_NetAmount.Text = "USD : " + 0.ToString(COMPANY_DESIMALS_FORMAT)
                    End Select
                Else
                    lbl_NetAmount.Text = "Amount : " + 0.ToString(COMPANY_DESIMALS_FORMAT)
                End If
            End If

        End Try
ExitThisSub:
    End Sub

    ''' <summary>
    ''' Reads the RG ids from the given add/less row, or from the first RGP row when iRow is 0. It
    ''' then resets upd to '0' for those bills in billmaster.
    ''' </summary>
    Private Sub ReleaseRG(Optional ByVal iRow As Integer = 0)
        Dim strUpdateBills As String = ""
        Dim idOfRGs As String
        idOfRGs = GetRGIDs(iRow)
        Try
            Dim safeIDs As New List(Of String)
            ' Only parts that parse as Long are kept and rewritten, e.g. "12, 7,x" becomes "12,7".
            ' An empty result skips the update.
            For Each idPart As String In idOfRGs.Split(","c)
                Dim idValue As Long
                If Long.TryParse(idPart.Trim, idValue) Then safeIDs.Add(idValue.ToString)
            Next
            idOfRGs = String.Join(",", safeIDs)
            If idOfRGs.Trim.Length > 0 Then
                strUpdateBills = "update billmaster set upd='0' where (TrnasID in (" & idOfRGs & ")); commit;"
                Services.ExecuteQuery(strUpdateBills, True, conn)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ReleaseRG")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the rg_id text of row iRow when it is positive. Otherwise it scans from row 0 and
    ''' returns the rg_id of the first row whose Behavior is RGP. It returns "" when none is found
    ''' or on error.
    ''' </summary>
    Private Function GetRGIDs(Optional ByVal iRow As Integer = 0) As String
        GetRGIDs = ""
        Try
            With flx_AddLess

                If iRow > 0 Then
                    GetRGIDs = .GetDataDisplay(iRow, flxALCols.rg_id)
                Else
                    For rrow As Integer = 0 To .Rows.Count - 1
                        If .GetDataDisplay(rrow, flxALCols.Behavior).ToUpper.Trim = "RGP" Then
                            GetRGIDs = .GetDataDisplay(rrow, flxALCols.rg_id)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetRGIDs")
        End Try
    End Function

    ''' <summary>
    ''' In edit mode, a form opened from elsewhere closes. A form opened directly is instead reset
    ''' to a new bill, keeping the repeat party account.
    ''' </summary>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        If EditMode = True Then
            If _LoadingFromOutside = True Then
                Me.Close()
            Else
                PrepareToNewBill(REPEAT_PARTY_ACCOUNT, False)
            End If
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Red text marks the focused button; ChangeBtnColorOnLeave restores black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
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
    ''' Only the end of the selected range is kept, as a date without time.
    ''' </summary>
    Private Sub MCalendar_DateChanged(sender As Object, e As DateRangeEventArgs)
        _SelectedDate = e.End.Date
    End Sub

    Private Sub btn_Close_Enter(sender As Object, e As EventArgs) Handles btn_Close.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_Close_Leave(sender As Object, e As EventArgs) Handles btn_Close.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub

    ''' <summary>
    ''' Selecting the whole text lets the user overwrite the account by typing.
    ''' </summary>
    Private Sub txt_Account_Enter(sender As Object, e As EventArgs) Handles txt_Account.Enter
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Does nothing when CO_ITMGRP_LISTER is "1". When shown, the panel is half the entry grid's
    ''' height. It sits just below the current cell, since cell coordinates are converted to form
    ''' coordinates by adding the grid's and group box's offsets.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            If mShow Then
                pnl_ItemList.Height = Me.flx_Entry.Height / 2
                With flx_Entry
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gpBx_Entry.Top + .GetCellRect(.Row, .Col).Height
                End With
                ' Barcode entry aligns the lister under the item code column instead of the
                ' description column.
                If BARCODE_ENTRY = False Then
                    pnl_ItemList.Left = Me.flx_Entry.Cols("desc1").Left + Me.flx_Entry.Left + gpBx_Entry.Left
                Else
                    pnl_ItemList.Left = Me.flx_Entry.Cols("itcode").Left + Me.flx_Entry.Left + gpBx_Entry.Left
                End If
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

    ''' <summary>
    ''' Up moves focus backwards and Enter or Down moves it forwards, by sending Tab keystrokes.
    ''' </summary>
    Private Sub txtmsk_Date_KeyDown(sender As Object, e As KeyEventArgs) Handles txtmsk_Date.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Enter, Keys.Down
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub flx_Entry_Enter(sender As Object, e As EventArgs) Handles flx_Entry.Enter
        Dim crow As Integer = 0S
        Try
            ' Barcode entry bypasses the column searches and goes straight to the focus column.
            If BARCODE_ENTRY Then
                FocusToColumn()
                Exit Sub
            End If
            ' If either search returns True, focus is left where SearchColumns put it.
            If SearchColumns("PARTY_DISC") = True Then Exit Sub
            If SearchColumns("ITEMSRNO") = True Then Exit Sub
            FocusToColumn()
        Catch ex As Exception
            Exceptions(ex.Message, "fE # GFO")
        End Try

    End Sub

    Private Sub flx_Entry_MouseDown(sender As Object, e As MouseEventArgs) Handles flx_Entry.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(True)
        End If
    End Sub

    ''' <summary>
    ''' Tag is set to 1 on every key. It returns to 0 only after Enter or Down opens the taka entry,
    ''' which happens when CO_SALE_PBILL_LST_ITEM_SRCH is "0".
    ''' </summary>
    Private Sub txt_Challan_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Challan.KeyDown
        Me.txt_Challan.Tag = 1
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter
                If APP_OPTIONS.CO_SALE_PBILL_LST_ITEM_SRCH = "0" Then
                    ShowTakaEntry(True, "", 0, 0, Me.txt_Challan.Text.Trim)
                    SendKeys.Send("{TAB}")
                    Me.txt_Challan.Tag = 0
                Else
                    SendKeys.Send("{TAB}")
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Runs only while the purchase details panel is shown and the add/less row has actually
    ''' changed. It finds the purchase details row whose perc value equals the new row's rate text.
    ''' That row is selected only when the description contains "DISCO".
    ''' </summary>
    Private Sub flx_AddLess_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_AddLess.AfterRowColChange
        If gp_pur_detls.Visible = False Then Exit Sub
        Dim mRow As Integer = 0S
        Try
            With flx_AddLess
                If e.NewRange.r1 <> e.OldRange.r1 Then
                    mRow = flx_pur_detls.FindRow(.GetDataDisplay(e.NewRange.r1, flxALCols.RateAmount), 1, grdpdhara.perc, False, True, False)
                    ' The loop starts at row 1, so a match on the header row, or no match, leaves
                    ' the selection unchanged.
                    For i As Integer = 1 To flx_pur_detls.Rows.Count - 1
                        If i = mRow Then
                            If .GetDataDisplay(e.NewRange.r1, flxALCols.Description).ToUpper.Contains("DISCO") Then flx_pur_detls.Row = mRow
                        End If
                    Next
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Decides per cell whether editing may start. On GST rows, editing PostInAC or RateAmount is
    ''' cancelled and PostInAC is forced checked.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.BeforeEdit
        Try

            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                If IsNothing(flx_AddLess.Item(e.Row, flxALCols.Behavior)) Then Exit Sub
                If flx_AddLess.Item(e.Row, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                    Select Case e.Col
                        Case flxALCols.PostInAC, flxALCols.RateAmount
                            flx_AddLess.SetCellCheck(e.Row, flxALCols.PostInAC, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            e.Cancel = True
                        Case Else
                    End Select
                Else
                    Dim mrow As C1.Win.C1FlexGrid.CellRange
                    mrow = .GetCellRange(e.Row, e.Col)
                    ' Description is always editable, and so are cells drawn with _bckColor. Rows
                    ' without a TransID, or with TransID 0, are locked.
                    If e.Col = flxALCols.Description Then

                    ElseIf mrow.StyleDisplay.BackColor = _bckColor Then

                    ElseIf .Cols(flxALCols.TransID)(e.Row) = Nothing Then
                        e.Cancel = True
                    ElseIf .Cols(flxALCols.TransID)(e.Row) = 0 Then
                        e.Cancel = True
                    ElseIf (.Item(e.Row, flxALCols.Behavior).ToString.ToUpper = ("TDS").ToUpper) Then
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
            Exceptions(ex.Message, "fAddLess # BE")
        Finally
        End Try
Exit Sub
    End Sub

    ''' <summary>
    ''' For a new bill with auto add/less on and bill-level GST, the static add/less rows are filled
    ''' from the gross amount and total pieces, and the net amount is recomputed if SetStaticALData
    ''' reports True.
    ''' </summary>
    Private Sub flx_AddLess_Enter(sender As Object, e As EventArgs) Handles flx_AddLess.Enter
        Try
            If _ITEMWISE_GST = False Then
                If AUTO_ADD_LESS Then
                    If EditMode = False Then
                        ' Quantity is treated as pieces when the entry grid has no prate column.
                        Dim mPcsInSoleQty As Boolean = Not _ComnFunc.IsGridColumnExist(flx_Entry, "prate")
                        If _ComnFunc.SetStaticALData(Me.flx_AddLess, Me.flx_Entry, _mnuType, Val(Me.txt_Account.Tag), GetGrossAmt(), _CompanyID, _AcYear, txt_MainAc.Text, GetTotalPcs, conn, False, 0, 0, Me.cmb_invtype.Text, False, mPcsInSoleQty) Then CalculateNETAmount(True)
                    End If
                End If
            End If
            ' Starts on the description column when at least one charge row exists, then shows the
            ' purchase dhara list.
            If flx_AddLess.Rows.Count > 1 Then
                flx_AddLess.Col = flxALCols.Description
            End If
            ShowPurDharaList(True)
        Catch ex As Exception
            Exceptions(ex.Message, "fAL # GFO")
        End Try
    End Sub

    Private Sub flx_AddLess_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            If flx_AddLess.Rows.Count <= 1 Then Exit Sub
            If e.Control = False And e.Shift = False Then
                ' A plain Q, without Ctrl or Shift, pastes the clipboard text into the current
                ' cell instead of typing.
                If e.KeyCode = Keys.Q Then
                    flx_AddLess.Item(flx_AddLess.Row, flx_AddLess.Col) = Clipboard.GetText
                    Exit Sub
                End If
            End If
            With flx_AddLess
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Enter on the rate/amount column moves one column right.
                        If .Col = flxALCols.RateAmount Then
                            .Col = .Col + 1
                        End If
                    Case Keys.Escape
                        ' Escape on an empty description leaves the grid for the first cell of
                        ' flx_Misc_Defalt.
                        If flx_AddLess.Col = flxALCols.Description Then
                            If flx_AddLess.Item(flx_AddLess.Row, flxALCols.Description) = "" Then
                                flx_Misc_Defalt.Focus()
                                flx_Misc_Defalt.Row = 0
                                flx_Misc_Defalt.Col = 1
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(False)
                    ' Keys.Insert And e.Shift equals Insert only when Shift is held, and 0
                    ' otherwise. So only Shift+Insert inserts a row and Shift+Delete removes the
                    ' selected rows.
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_AddLess)
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # KDn")
        Finally
        End Try
Exit Sub

    End Sub

    Private Sub flx_AddLess_MouseDown(sender As Object, e As MouseEventArgs) Handles flx_AddLess.MouseDown
        ' False asks SetContextMenu for the add/less menu; the entry grid passes True.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(False)
        End If
    End Sub
End Class
