' Fills and edits purchase entry rows in the flx_Entry grid. SelectItem copies the item chosen in
' the flx_ItemList lister into the current entry row, colours that row, hides the lister and
' returns focus to the grid. BeforeEdit decides which cells may be edited and rebuilds the size
' combo from the row's SIZES value, storing that value in SELCTED_SIZE. AfterEdit passes
' SELCTED_SIZE to LoadSizes when the SIZES cell was edited; otherwise it moves to the next
' editable cell or row. Formulas and totals for the edited row are recomputed after every edit.
Imports C1.Win.C1FlexGrid
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.UserSkins
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports sysmanage
Imports GARRETRA.Options.Interface
Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns without changing anything when the lister holds only fixed rows, so there must be a
    ''' selected data row to copy from.
    ''' </summary>
    Private Sub SelectItem()
        Try
            With flx_ItemList
                If .Rows.Count <= .Rows.Fixed Then Return
                ' ItemCode is read before the loop because the loop overwrites it; the pack count
                ' step below depends on the earlier value.
                Dim prevItemCode As Double = Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode"))
                Dim sCol As String
                Dim I As Integer
                ' Each entry column is matched by its upper-cased name, so only columns present in
                ' the grid are filled and the case of layout names does not matter.
                For I = 0 To flx_Entry.Cols.Count - 1
                    sCol = flx_Entry.Cols(I).Name.ToUpper
                    Select Case sCol
                        Case "desc1".ToUpper
                            ' In barcode mode the editor text shows the item's code (see itcode
                            ' below) instead of its name.
                            If BARCODE_ENTRY = False Then txt_GrdEditor.Text = .Item(.Row, "ItemName")
                            flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                        Case "ItemCode".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                        Case "desc2".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                        Case "RateIncVat".ToUpper
                            ' Any nonzero RateIncOfVAT gives True; for example "1" gives True,
                            ' while "0" or a blank gives False.
                            flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                        Case "VATPercentage".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format$(.Item(.Row, "VATPerc"), "0.00")
                        Case "Rate".ToUpper
                            ' A rate already on the row is kept. For example, 12.50 stays, but 0
                            ' is replaced by the lister's PurcRate formatted to two decimals.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then flx_Entry.Item(flx_Entry.Row, "Rate") = Format$(Val(.Item(.Row, "PurcRate")), "0.00")
                        Case "AcItemRate".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "AcItemRate")) = 0 Then flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format$(.Item(.Row, "PurcRate"), "0.00")
                        Case "cut".ToUpper
                            ' This reads the live ItemCode cell, so it sees the old or the new
                            ' code depending on whether the ItemCode column comes earlier in the
                            ' grid's column order.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                        Case "per".ToUpper
                            ' Only the first character of the unit is stored, which the P test
                            ' below also relies on.
                            flx_Entry.Item(flx_Entry.Row, "per") = Mid$(.Item(.Row, "per"), 1, 1)
                        Case "itcode".ToUpper
                            If BARCODE_ENTRY = True Then txt_GrdEditor.Text = .Item(.Row, "code")
                            flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(.Row, "code")
                        Case "pack".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "pack") = .Item(.Row, "pack")
                        Case "BATCHNO"
                            ' A non-blank batch number or HSN code already typed on the row is
                            ' kept.
                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "BATCHNO").Trim.Length = 0 Then flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")
                        Case "HSNCODE"
                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "HSNCODE").Trim.Length = 0 Then flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")
                        Case "KIND"
                            flx_Entry.Item(flx_Entry.Row, "KIND") = .Item(.Row, "KIND")
                        Case "CAL_BILL_AMT"
                            flx_Entry.Item(flx_Entry.Row, "CAL_BILL_AMT") = .Item(.Row, "CAL_BILL_AMT")
                        Case "POST"
                            flx_Entry.Item(flx_Entry.Row, "POST") = .Item(.Row, "POST")
                        Case "AL_ID"
                            flx_Entry.Item(flx_Entry.Row, "AL_ID") = .Item(.Row, "ADDLESS_ID")
                        Case "AL_AC_ID"
                            flx_Entry.Item(flx_Entry.Row, "AL_AC_ID") = .Item(.Row, "ADDLESS_AC_ID")
                        Case "AL_DESC"
                            flx_Entry.Item(flx_Entry.Row, "AL_DESC") = .Item(.Row, "ADDLESS_DESC")
                        Case "ITM_SUB_GRP"
                            flx_Entry.Item(flx_Entry.Row, "ITM_SUB_GRP") = Val(.Item(.Row, "SUBGRPID"))
                        Case "WRATE"
                            flx_Entry.Item(flx_Entry.Row, "WRATE") = Val(.Item(.Row, "SaleRate"))
                        Case "RRATE"
                            flx_Entry.Item(flx_Entry.Row, "RRATE") = Val(.Item(.Row, "RETAIL_RATE"))
                    End Select

                Next
                ' The ItemCode check below uses the value the row had before this selection, so
                ' the pack count is put only into a row that had no item.
                Select Case Mid(CStr(.Item(.Row, "per")), 1, 1).ToUpper
                    ' A unit starting with P puts the pack count into PCS, and only if the grid
                    ' has that column; any other unit puts it into QTY.
                    Case "P"

                        If FindColumn("PCS") >= 0 Then
                            If prevItemCode = 0 Then flx_Entry.Item(flx_Entry.Row, FindColumn("PCS")) = .Item(.Row, "pack")
                        End If
                    Case Else
                        If prevItemCode = 0 Then flx_Entry.Item(flx_Entry.Row, FindColumn("QTY")) = .Item(.Row, "pack")
                End Select
            End With
            ' The row's text turns red when it still has no positive item code and black
            ' otherwise, so unmatched rows stand out.
            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) <= 0 Then
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
            Else
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Black
            End If
            ' The lister is hidden and the grid refocused so keyboard entry continues in the entry
            ' grid.
            ShowItemLister(False)
            flx_Entry.Focus()
            If BARCODE_ENTRY Then
            End If
        Catch ex As Exception
            ' Errors are shown in a message box tagged with the method name and are not rethrown.
            XtraMessageBox.Show("[SelectItem]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive linear search that returns the index of the first column with that name, or
    ''' -1 when none matches.
    ''' </summary>
    Private Function FindColumn(sColName As String) As Integer
        Dim iIndex As Integer = -1
        Try
            With flx_Entry
                Dim I As Integer
                For I = 0 To .Cols.Count - 1
                    If .Cols(I).Name.ToUpper = sColName.ToUpper Then
                        iIndex = I
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FindColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return iIndex
    End Function

    Private Sub chkbxSelMve_CheckedChanged(sender As Object, e As EventArgs) Handles chkbxSelMve.CheckedChanged
        ' The previous and next buttons are re-evaluated every time the checkbox toggles.
        ManagePreNextButns()
    End Sub

    Private Sub flx_Entry_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            ' Row 0 is never vetted here, and the event is left as it came.
            If e.Row = 0 Then Exit Sub
            With flx_Entry
                Select Case .Cols(e.Col).Name.Trim.ToUpper
                    ' Desc1 passes every check, so a description can be edited even on a row that
                    ' has no item yet.
                    Case "Desc1".ToUpper
                    Case Else
                        ' The combo holds N/A, SIZE and the row's current size unless that size is
                        ' N/A. It is rebuilt before any cancel check, so it follows the row for
                        ' every non-Desc1 cell entered.
                        If SearchColumns("SIZES") = True Then
                            SELCTED_SIZE = .GetDataDisplay(e.Row, "SIZES")
                            CMB_SIZE.Properties.BeginUpdate()
                            CMB_SIZE.Properties.Items.Clear()
                            CMB_SIZE.Properties.Items.Add("N/A")
                            CMB_SIZE.Properties.Items.Add("SIZE")
                            If SELCTED_SIZE <> "N/A" Then CMB_SIZE.Properties.Items.Add(SELCTED_SIZE)
                            CMB_SIZE.Properties.EndUpdate()
                        End If
                        ' The item code column is never edited directly.
                        If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                            e.Cancel = True
                            Exit Sub
                        End If
                        ' A column whose displayed back colour equals _BCKCOLOR is treated as
                        ' read-only.
                        If .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                            e.Cancel = True
                            Exit Sub
                        End If
                        ' Other cells stay locked until the row has both a description and a
                        ' nonzero item code.
                        If .Cols("Desc1").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                        e.Cancel = False
                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Entry_BeforeEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
    End Sub

    Private Sub flx_entry_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        Try
            If SearchColumns("SIZES") = True Then
                With flx_Entry
                    ' An edit of SIZES skips the navigation below, but the Finally block still
                    ' recalculates the row.
                    If e.Col = flx_Entry.Cols("SIZES").Index Then
                        ' Both quantity and rate must be nonzero before sizes are loaded.
                        If Val(.GetDataDisplay(e.Row, "QTY")) = 0 Or Val(.GetDataDisplay(e.Row, "RATE")) = 0 Then
                            XtraMessageBox.Show("Quantity or rate should be valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' The flag is True when N/A was chosen. SELCTED_SIZE holds the size
                            ' captured in BeforeEdit, which is the value from before this edit.
                            LoadSizes(.GetDataDisplay(e.Row, "desc1"), .GetDataDisplay(e.Row, "qty"), .GetDataDisplay(e.Row, "rate"), Val(.GetDataDisplay(e.Row, "ITM_SUB_GRP")), Val(.GetDataDisplay(e.Row, "ITEMCODE")), Val(.GetDataDisplay(e.Row, "AMOUNT")), SELCTED_SIZE, (.GetDataDisplay(e.Row, "SIZES") = "N/A"), e.Row)
                        End If
                        Exit Sub
                    End If
                End With
            End If
            With flx_Entry
                ' Negative results pick a row action: -1 appends a row, -2 appends a row and then
                ' focuses, -3 moves to the next row and focuses. Any other value is the column to
                ' move to.
                Dim iAns As Integer = FindNextEditableCol(flx_Entry, e.Row, e.Col)
                Select Case iAns
                    Case -1
                        InsertNewRowAtLast(flx_Entry)
                    Case -2
                        InsertNewRowAtLast(flx_Entry)
                        FocusToColumn()
                    Case -3
                        .Row = e.Row + 1
                        FocusToColumn()
                    Case Else
                        .Col = iAns
                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Entry_AfterEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Finally runs after Exit Sub and after errors too, so the edited row's formulas and
            ' totals are always recomputed.
            EvaluatateFormulaAndTotals(e.Row)
        End Try
    End Sub

End Class
