' Copies the item picked in the lookup grid flx_ItemList into the current row of the entry grid
' flx_Entry, and controls how entry cells are edited. SelectItem walks the entry columns by name
' and fills each one from the matching item-list column. It keeps any rate, batch number or HSN
' code already in the row, then sets quantity or pieces from the pack size, colours the row, hides
' the lister and returns focus to the entry grid. BeforeEdit locks the other cells until a UID and
' item code exist. AfterEdit looks up the item for a typed UID, merges duplicate rows,
' recalculates totals and moves the cursor. SelectItem, FindColumn and both edit handlers show any
' exception in a message box titled with the application name.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports System.Drawing.Drawing2D
Imports Garretra.Common.CommonValidateLib
Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region


#Region "Methods Select Item "

    ''' <summary>
    ''' Reads the item at flx_ItemList.Row and writes it into flx_Entry.Row, so both grids must
    ''' already be on the intended rows.
    ''' </summary>
    Private Sub SelectItem()
        Try
            With flx_ItemList


                ' When the lister holds only fixed header rows there is nothing to copy, so the
                ' method returns without hiding the lister or moving focus.
                If flx_ItemList.Rows.Count <= flx_ItemList.Rows.Fixed Then
                    Exit Sub
                End If

                Dim nLoop As Integer
                For nLoop = 0 To flx_Entry.Cols.Count - 1

                    ' Each case label is upper-cased or already written in capitals, so columns
                    ' match whatever their letter case.
                    Select Case flx_Entry.Cols(nLoop).Name.ToUpper
                        Case "desc1".ToUpper
                            ' The grid editor's text is set to the item name in normal entry and
                            ' to the item code in barcode entry, so it shows the field the user
                            ' was typing.
                            If BARCODE_ENTRY = False Then
                                txt_GrdEditor.Text = flx_ItemList(flx_ItemList.Row, "ItemName")
                            End If
                            flx_Entry(flx_Entry.Row, "desc1") = flx_ItemList(flx_ItemList.Row, "ItemName")

                        Case "ItemCode".ToUpper
                            flx_Entry(flx_Entry.Row, "ItemCode") = flx_ItemList(flx_ItemList.Row, "TrnasID")

                        Case "desc2".ToUpper
                            flx_Entry(flx_Entry.Row, "desc2") = flx_ItemList(flx_ItemList.Row, "Description")

                        Case "RateIncVat".ToUpper
                            ' Any nonzero numeric value becomes True, so "1" gives True while a
                            ' blank gives Val 0 and False.
                            flx_Entry(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)

                        Case "VATPercentage".ToUpper
                            flx_Entry(flx_Entry.Row, "VATPercentage") = Format(flx_ItemList(flx_ItemList.Row, "VATPerc"), "0.00")

                        Case "Rate".ToUpper
                            ' The rate is filled only while the cell shows zero or is blank, so a
                            ' rate already typed, such as 12.50, is kept.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then
                                flx_Entry(flx_Entry.Row, "Rate") = Format(Val(flx_ItemList(flx_ItemList.Row, "PurcRate")), "0.00")
                            End If

                        Case "AcItemRate".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "AcItemRate")) = 0 Then
                                flx_Entry(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList(flx_ItemList.Row, "PurcRate"), "0.00")
                            End If


                        Case "cut".ToUpper
                            ' Cut and pack are filled only while the row's ItemCode is zero, that
                            ' is, for a row with no item yet. If the ItemCode column comes earlier
                            ' in column order, this loop has already written it, so the outcome
                            ' depends on that order.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                                flx_Entry(flx_Entry.Row, "cut") = flx_ItemList(flx_ItemList.Row, "cut")
                            End If

                        Case "per".ToUpper
                            ' Only the first character of the unit is kept, so "Pcs" is stored as
                            ' "P".
                            flx_Entry(flx_Entry.Row, "per") = Mid(flx_ItemList(flx_ItemList.Row, "per"), 1, 1)


                        Case "itcode".ToUpper
                            If BARCODE_ENTRY = True Then
                                txt_GrdEditor.Text = flx_ItemList(flx_ItemList.Row, "code")
                            End If
                            flx_Entry(flx_Entry.Row, "itcode") = flx_ItemList(flx_ItemList.Row, "code")
                        Case "pack".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                                flx_Entry(flx_Entry.Row, "pack") = flx_ItemList(flx_ItemList.Row, "pack")
                            End If
                        Case "BATCHNO"
                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "BATCHNO").Trim.Length = 0 Then
                                flx_Entry(flx_Entry.Row, "BATCHNO") = flx_ItemList(flx_ItemList.Row, "BATCHNO")
                            End If
                        Case "HSNCODE"
                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "HSNCODE").Trim.Length = 0 Then
                                flx_Entry(flx_Entry.Row, "HSNCODE") = flx_ItemList(flx_ItemList.Row, "HSNCODE")
                            End If

                        Case "KIND"
                            flx_Entry(flx_Entry.Row, "KIND") = flx_ItemList(flx_ItemList.Row, "KIND")

                        Case "CAL_BILL_AMT"
                            flx_Entry(flx_Entry.Row, "CAL_BILL_AMT") = flx_ItemList(flx_ItemList.Row, "CAL_BILL_AMT")
                        Case "POST"
                            flx_Entry(flx_Entry.Row, "POST") = flx_ItemList(flx_ItemList.Row, "POST")
                        Case "AL_ID"
                            flx_Entry(flx_Entry.Row, "AL_ID") = flx_ItemList(flx_ItemList.Row, "ADDLESS_ID")
                        Case "AL_AC_ID"
                            flx_Entry(flx_Entry.Row, "AL_AC_ID") = flx_ItemList(flx_ItemList.Row, "ADDLESS_AC_ID")
                        Case "AL_DESC"
                            flx_Entry(flx_Entry.Row, "AL_DESC") = flx_ItemList(flx_ItemList.Row, "ADDLESS_DESC")
                        Case "ITM_SUB_GRP"
                            flx_Entry(flx_Entry.Row, "ITM_SUB_GRP") = Val(flx_ItemList(flx_ItemList.Row, "SUBGRPID"))

                    End Select


                Next

                Dim sUomType As String
                ' A unit starting with P puts the pack size into the PCS column when that column
                ' exists. Any other unit puts it into QTY. Both happen only while the row has no
                ' item code.
                sUomType = Mid(flx_ItemList(flx_ItemList.Row, "per"), 1, 1).ToUpper
                If sUomType = "P" Then ' Packs

                    If FindColumn("PCS") >= 0 Then
                        If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                            flx_Entry(flx_Entry.Row, FindColumn("PCS")) = flx_ItemList(flx_ItemList.Row, "pack")
                        End If
                    End If

                Else
                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                        flx_Entry(flx_Entry.Row, FindColumn("QTY")) = flx_ItemList(flx_ItemList.Row, "pack")
                    End If
                End If

            End With

            ' The whole row, from column 0 to the last column, is drawn black once it carries a
            ' positive item code and red otherwise.
            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0 Then
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Black
            Else
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
            End If


            ShowItemLister(False)
            flx_Entry.Focus()

        Catch ex As Exception
            XtraMessageBox.Show("[SelectItem]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Scans the entry columns in order and returns the index of the first one whose name matches,
    ''' ignoring case, or -1 when none does.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        FindColumn = -1
        Try
            With flx_Entry
                For nLoop As Integer = 0 To .Cols.Count - 1
                    If .Cols(nLoop).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = nLoop
                        Exit Function
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[FindColumn]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    ''' <summary>
    ''' Each toggle of the check box refreshes the previous and next buttons through
    ''' ManagePreNextButns.
    ''' </summary>
    Private Sub chkbxSelMve_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles SelectMoveCheck.CheckedChanged
        ManagePreNextButns()
    End Sub

    ''' <summary>
    ''' Row 0 is skipped. When the grid has a UID column, editing any other cell is cancelled while
    ''' the row's UID is blank or its ITEMCODE is zero. This makes the user enter a UID first, which
    ''' resolves the item.
    ''' </summary>
    Private Sub flx_Entry_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit

        Try
            If e.Row = 0 Then
                Exit Sub
            End If
            With flx_Entry
                If SearchColumns("UID") = True Then

                    If e.Col <> .Cols("UID").Index Then
                        If .GetDataDisplay(e.Row, "UID").Trim.Length = 0 Then
                            e.Cancel = True
                        End If

                        If Val(.GetDataDisplay(e.Row, "ITEMCODE")) = 0 Then
                            e.Cancel = True
                        End If
                    End If
                End If

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Entry_BeforeEdit]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Editing ITCODE skips the lookup and goes straight to cursor movement. Editing UID loads the
    ''' item through GetItemData. When that lookup fails, the handler leaves without moving the
    ''' cursor.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        Try
            With flx_Entry
                Dim nCol As Integer
                Dim nSrcRow As Integer
                If .Cols(e.Col).Name.ToUpper = "ITCODE" Then
                ElseIf .Cols(e.Col).Name.ToUpper = "UID" Then
                    If Me.GetItemData(e.Row, .GetDataDisplay(e.Row, e.Col)) = True Then
                        ' MergeRows returns 0 when the row stays separate. Otherwise it returns
                        ' the row the entry was merged into, whose totals are recalculated before
                        ' a fresh last row is added and cursor movement is skipped.
                        nSrcRow = MergeRows(e.Row)

                        If nSrcRow = 0 Then
                            EvaluatateFormulaAndTotals(e.Row)
                            CalculateNETAmount(True)
                        Else
                            EvaluatateFormulaAndTotals(nSrcRow)
                            CalculateNETAmount(True)
                            InsertNewRowAtLast(flx_Entry)
                            Exit Sub

                        End If
                    Else
                        Exit Sub
                    End If
                End If


                ' FindNextEditableCol returns a column index, or a negative code. On -1 a row is
                ' appended. On -2 a row is appended and focus goes to the start column. On -3 the
                ' cursor moves to the next row and focus goes to the start column.
                nCol = FindNextEditableCol(flx_Entry, e.Row, e.Col)
                Select Case nCol
                    Case -1
                        InsertNewRowAtLast(flx_Entry)

                    Case -2
                        InsertNewRowAtLast(flx_Entry)
                        FocusToColumn()

                    Case -3
                        .Row = e.Row + 1
                        FocusToColumn()

                    Case Else
                        .Col = nCol
                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Entry_AfterEdit]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on every exit, including the early exits and after an exception, so the edited
            ' row's formulas and totals are always recalculated.
            EvaluatateFormulaAndTotals(e.Row)
        End Try

    End Sub

End Class
