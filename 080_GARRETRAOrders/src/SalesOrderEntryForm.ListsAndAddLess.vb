' Fills the sales order form's pick lists, handles add/less lookups and edits, and recalculates
' the form after rows are removed. LoadAddLess fills the shared DTBLE_ADDLESS table and the
' Description dropdown of flx_AddLess. SearchAddLessDescription later reads that table, so
' LoadAddLess must run before any description lookup. The back colour _BCKCOLOR marks locked
' cells. SearchAddLessDescription applies it through the NonEditable style, and ClearCellData and
' FindNextEditableCol compare against it to skip those cells. RemoveSelectedRows ends by
' recomputing flx_Entry totals and the net amount whichever grid was edited.
Imports RaldaDor

Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Transport and Haste"
    ''' <summary>
    ''' Rebuilds cmb_haste with one ItemData1 per returned row, showing HasteDesc and carrying
    ''' TrnasID. Callers see the result only in the combo; the returned string is the empty initial
    ''' value.
    ''' </summary>
    Private Function LoadHaste() As String
        Dim _SQLstr As String = ""

        Dim dtbleHaste As New DataTable

        Try
            Cursor = Cursors.WaitCursor

            dtbleHaste = Services.GetHaste(CONN).Tables(0)

            With cmb_haste
                ' Clearing first makes repeated calls replace the list rather than append to it,
                ' and BeginUpdate/EndUpdate hold repainting until every item is added.
                .BeginUpdate()
                .Items.Clear()
                For Each dRow As DataRow In dtbleHaste.Rows
                    .Items.Add(New ItemData1(dRow("HasteDesc"), dRow("TrnasID"), ""))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadHaste")
        Finally
            ' The Finally block disposes the table and restores the cursor whether or not the load
            ' failed.
            dtbleHaste.Dispose()
            Cursor = Cursors.Default
        End Try

        Return _SQLstr
    End Function
    ''' <summary>
    ''' Same pattern as LoadHaste, but fills cmb_transport from the transporter master, showing
    ''' TrnsName with TrnasID as data.
    ''' </summary>
    Private Function LoadTransporter() As String
        Dim _SQLstr As String = ""

        Dim dtbleTransport As New DataTable

        Try
            Cursor = Cursors.WaitCursor

            dtbleTransport = Services.GetTransporterMaster(CONN).Tables(0)

            With cmb_transport
                .BeginUpdate()
                .Items.Clear()
                For Each dRow As DataRow In dtbleTransport.Rows
                    .Items.Add(New ItemData1(dRow("TrnsName"), dRow("TrnasID"), ""))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransporter")
        Finally
            dtbleTransport.Dispose()
            Cursor = Cursors.Default
        End Try

        Return _SQLstr
    End Function
#End Region

#Region "Load Addless Enteries"
    ''' <summary>
    ''' Builds a pipe-separated, upper-cased dropdown list for the Description column. For example,
    ''' rows "Freight" and "Discount" give "|FREIGHT|DISCOUNT|". That string is both applied to the
    ''' grid and returned.
    ''' </summary>
    Private Function LoadAddLess() As String
        Dim ComboList As String = "|"
        Try
            Cursor = Cursors.WaitCursor

            ' The list is blanked first, so if the load fails the column is left with no choices
            ' instead of stale ones.
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""

            DTBLE_ADDLESS.Reset()
            ' This table is kept for SearchAddLessDescription, which copies a matching row's
            ' settings into the grid.
            DTBLE_ADDLESS = Services.GetAddLessDescriptionInfo(COMPANY_ID, False, CONN).Tables(0)
            For Each iRow As DataRow In DTBLE_ADDLESS.Rows
                ComboList = ComboList & iRow("ALDescptn").ToString.ToUpper & "|"
            Next
            flx_AddLess.Cols(flxALCols.Description).ComboList = ComboList
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            Cursor = Cursors.Default
        End Try

        Return ComboList
    End Function
    ''' <summary>
    ''' Clears one cell in flx_Entry or flx_AddLess, choosing the grid by its name in any case; any
    ''' other grid is ignored. Nothing happens when the grid has only its header row or when the
    ''' column displays the locked colour _BCKCOLOR. String columns become "" and all other columns
    ''' become 0.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Cursor = Cursors.WaitCursor

                    ' A message is shown when the row or the column is 0. String
                    ' columns are cleared to "" and other columns to 0.
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(System.String) Then
                            ' Clearing the Desc1 description also blanks ItemCode on that row, so
                            ' a code is never left without its description.
                            If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                flx_Entry.Cols(mCol).Item(mRow) = ""
                                flx_Entry.Cols("ItemCode").Item(mRow) = ""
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
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Cursor = Cursors.WaitCursor

                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(System.String) Then
                            ' Clearing a description also zeroes TransID and ACTransID, the ids
                            ' SearchAddLessDescription copied in, so the row no longer points at
                            ' the earlier entry.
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
            Call Exceptions(ex.Message, "ClearCellData")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Compares the description, ignoring case, with every other data row of flx_AddLess, skipping
    ''' mRow itself and empty cells. It stops and warns at the first match. For example, "FREIGHT"
    ''' entered on row 3 while row 2 holds "Freight" returns True, but re-entering it on row 2
    ''' returns False. Returns False if an error occurs.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        Dim IsDuplicate As Boolean = False

        Try
            Cursor = Cursors.WaitCursor

            With flx_AddLess
                For iLoop As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(iLoop, flxALCols.Description)) Then
                        If iLoop <> mRow Then
                            If .Item(iLoop, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                                IsDuplicate = True
                                MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                                Exit For
                            End If
                        End If
                    End If
                Next iLoop
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally
            Cursor = Cursors.Default
        End Try

        Return IsDuplicate
    End Function
    ''' <summary>
    ''' A duplicate is rejected by clearing the Description cell, which also zeroes that row's ids.
    ''' The lookup is then skipped.
    ''' </summary>
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        If CheckDuplicateALDesc(ALDescription, mRow) Then
            ClearCellData(flx_AddLess, mRow, flxALCols.Description)
            Exit Sub
        End If

        Dim drw() As DataRow
        Dim dsTemp As New DataSet
        Dim tmpSQLstr As String = ""
        Dim dtblePartys As DataTable = Nothing

        ' NonEditable uses _BCKCOLOR, so cells given this style are treated as locked by
        ' ClearCellData and FindNextEditableCol.
        Dim Style_NonEditable As C1.Win.C1FlexGrid.CellStyle = flx_AddLess.Styles.Add("NonEditable")
        Style_NonEditable.BackColor = Me._BCKCOLOR
        Style_NonEditable.ForeColor = Color.Black
        Dim Style_Editable As C1.Win.C1FlexGrid.CellStyle = flx_AddLess.Styles.Add("Editable")
        Style_Editable.BackColor = System.Drawing.Color.White
        Style_Editable.ForeColor = Color.Black

        Try
            Cursor = Cursors.WaitCursor
            ' Single quotes are doubled so that a description containing an apostrophe still forms
            ' a valid Select filter. Only the first matching row is used.
            drw = DTBLE_ADDLESS.Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")
            If drw.Length > 0 Then
                With flx_AddLess
                    .Item(mRow, flxALCols.TransID) = drw(0)("TrnasID")
                    .Item(mRow, flxALCols.Description) = drw(0)("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = drw(0)("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = drw(0)("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = drw(0)("ALSourceVal")

                    ' Only the part of ALFormula before the first ";" decides whether OnAmount is
                    ' editable. For example, "OnAmount;..." (in any case) makes it white and
                    ' editable, and anything else locks it. Split always returns at least one
                    ' element, so ExpVal(0) exists even for an empty formula.
                    Dim ExpVal() As String = drw(0)("ALFormula").ToString.Split(";")
                    Dim mCellRange As C1.Win.C1FlexGrid.CellRange
                    If ExpVal(0).ToUpper = "OnAmount".ToUpper Then
                        mCellRange = .GetCellRange(mRow, flxALCols.OnAmount)
                        mCellRange.Style = .Styles("Editable")
                    Else
                        mCellRange = .GetCellRange(mRow, flxALCols.OnAmount)
                        mCellRange.Style = .Styles("NonEditable")
                    End If


                    ' For TDS entries the rate comes from PARTY_TDS_PERC instead of the table's
                    ' RateAmount.
                    If drw(0)("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        .Item(mRow, flxALCols.RateAmount) = PARTY_TDS_PERC
                    Else
                        .Item(mRow, flxALCols.RateAmount) = drw(0)("RateAmount")
                    End If
                    .Item(mRow, flxALCols.Remarks) = drw(0)("ALRemark")

                    .Item(mRow, flxALCols.ACTransID) = drw(0)("AcTrnasID")

                    .Item(mRow, flxALCols.Kind) = drw(0)("ALOutput")

                    ' PostInAC is always locked for TDS entries, and its checkbox only mirrors
                    ' ALAcPosting. For other entries, a posting flag of "1" gives an editable,
                    ' checked cell, and any other value gives a locked cell with no checkbox.
                    mCellRange = .GetCellRange(mRow, flxALCols.PostInAC)
                    If drw(0)("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        mCellRange.Style = .Styles("NonEditable")
                        If drw(0)("ALAcPosting") = "1" Then
                            mCellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                        Else
                            mCellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If
                    Else
                        If drw(0)("ALAcPosting") = "1" Then
                            mCellRange.Style = .Styles("Editable")
                            mCellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                        Else
                            mCellRange.Style = .Styles("NonEditable")
                            mCellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If
                    End If

                    mCellRange = .GetCellRange(mRow, flxALCols.OutPut)
                    mCellRange.Style = .Styles("NonEditable")

                    .Item(mRow, flxALCols.CalWithBill) = drw(0)("ALCalWithBillAmt")

                    ' This locks the whole ALAmount column, not just this row.
                    .Cols(flxALCols.ALAmount).Style = .Styles("NonEditable")

                    mCellRange = Nothing
                    ExpVal = Nothing
                End With
            Else
                ' When no row matches, the grid row is left as it was.
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            drw = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Removed Selected Rows"
    ''' <summary>
    ''' With mrRow 0, the user is asked to confirm and then all selected rows are removed. With any
    ''' other value, that row is removed at once without asking.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            If flx.Rows.Count <= 1 Then Exit Sub
            If mrRow = 0 Then
                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Cursor = Cursors.WaitCursor
                    With flx
                        .Redraw = False
                        For Each row As C1.Win.C1FlexGrid.Row In .Rows.Selected
                            .Rows.Remove(row.Index)
                        Next
                        .Redraw = True
                    End With
                End If
            Else
                flx.Rows.Remove(mrRow)
            End If

            ' Removing rows from flxsubItem re-evaluates every remaining row of flxsubItem.
            If flx.Name.ToUpper = "FLXSUBITEM" Then
                For iLoop As Integer = 1 To flx.Rows.Count - 1
                    EvaluatateFormulaAndTotals(iLoop, flxsubItem)
                Next
            End If

        Catch ex As Exception
            Call Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' This runs even if the user answered No or an error occurred. Serial numbers are
            ' renumbered, and flx_Entry is then either recomputed row by row or, when it has no
            ' data rows, its totals and net amounts are reset to zero.
            SetGrdSrNos(flx)
            Cursor = Cursors.Default
            If flx_Entry.Rows.Count > 1 Then
                For iLoop As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(iLoop, flx_Entry)
                    CalculateNETAmount(True)
                Next
            Else
                For mCols As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals(0, mCols) = ""
                Next
                ' Single spaces go into the OutPut and Remarks total cells, and free merging is
                ' switched on for row 0, so neighbouring total cells with the same content can be
                ' shown merged.
                flx_AlTotal(0, flxALCols.OutPut) = " "
                flx_AlTotal(0, flxALCols.Remarks) = " "

                flx_AlTotal.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                flx_AlTotal.Rows(0).AllowMerging = True

                Me.NET_AMOUNT = 0
                Me.ACTUAL_NET_AMOUNT = 0
                ' Zero is shown using the company's decimal format, so the field keeps the same
                ' shape as a computed amount.
                txt_netamt.Text = (0).ToString(COMPANY_DESIMALS_FORMAT)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the first visible column to the right of currentCol whose displayed back colour on
    ''' currentRow is not _BCKCOLOR. Because it reads the displayed style, per-cell styles such as
    ''' those set in SearchAddLessDescription count. For example, with col 3 hidden and col 4 white,
    ''' currentCol 2 gives 4. With nothing found, it returns -2 on the last row and -3 on other
    ''' rows.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim NextCol As Integer = -1
        Dim clRange As C1.Win.C1FlexGrid.CellRange

        Try
            With flxGrd
                'Method for finding the starting from the left next editable column and after the
                'current column, leaving the current column itself

                If currentCol = .Cols.Count - 1 Then
                    NextCol = -1
                Else
                    For aCol As Integer = currentCol + 1 To .Cols.Count - 1
                        If .Cols(aCol).Visible Then
                            clRange = flxGrd.GetCellRange(currentRow, aCol, currentRow, aCol)

                            If clRange.StyleDisplay.BackColor <> _BCKCOLOR Then
                                NextCol = aCol
                                Exit For
                            End If
                        End If
                    Next aCol
                End If

                ' Both the last-column case and a fruitless scan end here, so -1 is returned only
                ' if an error occurred before this point.
                If NextCol < 0 Then
                    If currentRow = .Rows.Count - 1 Then
                        NextCol = -2
                    Else
                        NextCol = -3
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("[FindNextEditableCol]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            clRange = Nothing
        End Try

        Return NextCol
    End Function
End Class
