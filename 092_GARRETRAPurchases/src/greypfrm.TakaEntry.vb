' Loads, edits and totals the per-taka rows in flx_taka_Entry that belong to one row of the main
' entry grid. GetTakaRows fills the grid from TAKA_TABLE rows matching a taka key and always ends
' with one blank row seeded with PCS 1, the taka key and the item code. After each edit, AfterEdit
' moves the cursor using GetNextCol and can append a new row, copying TAKA from pnl_odr_lst.Tag
' and ITEMCODE from flx_taka_Entry.Tag. It then refreshes TakaTotals and the formulas. Columns
' whose display back color equals _bckColor are pseudo columns: BeforeEdit blocks editing them and
' GetNextCol skips over them.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Purchases.cProducts
Imports GARRETRA.Purchases.cAccounts
Imports GARRETRA.Purchases.cTransactions
Imports GARRETRA.Purchases.cData
Imports GARRETRA.Purchases.audit
Imports GARRETRA.Purchases.cGeneral


Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Chooses the next cell after an edit and recomputes totals. A QTY of zero or blank, read
    ''' through Val, is treated as an empty row. On the last row such a value ends entry by moving
    ''' focus to the OK button, and on earlier rows it raises a warning instead.
    ''' </summary>
    Private Sub flx_taka_Entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_taka_Entry.AfterEdit
        Dim NextCol As Integer
        ' GetNextCol returns -1 when no visible, non-pseudo column comes before the grid's final
        ' column, so editing the last usable column is handled as the end of a row.
        NextCol = GetNextCol(e.Col)
        If NextCol = -1 Then
            'IF IT IS LAST COLUMN THEN ADD NEW ROW
            If Val(flx_taka_Entry.GetDataDisplay(e.Row, "QTY")) <= 0 Then
                ' Leaving the last column of a row with no quantity ends data entry rather than
                ' adding another row.
                btn_o_ok.Focus()
            ElseIf FindColumn("WEIGHT") >= 0 Then
                ' In CalWeight style the weight shortfall is written before moving on; if
                ' FindColumn does not find WTSHRT here, the cursor is not moved at all.
                If ENUMEPTSTYLE = EPTStyleEnum.CalWeight Then
                    If FindColumn("WTSHRT") >= 0 Then
                        flx_taka_Entry.Item(e.Row, "WTSHRT") = GetWeightShrt(Val(flx_taka_Entry.GetDataDisplay(e.Row, "Qty")), Val(flx_taka_Entry.GetDataDisplay(e.Row, "WEIGHT")))
                        ' Moves down to an existing row, or appends a row at the bottom when the
                        ' edit was on the last one.
                        If e.Row <> flx_taka_Entry.Rows.Count - 1 Then
                            flx_taka_Entry.Row = e.Row + 1
                        Else
                            ' Rows.Add.Index both appends the row and becomes the current row; the
                            ' seeded PCS, TAKA and ITEMCODE values match the blank row GetTakaRows
                            ' creates.
                            flx_taka_Entry.Row = flx_taka_Entry.Rows.Add.Index
                            flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("PCS").Index) = 1
                            flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("TAKA").Index) = pnl_odr_lst.Tag
                            flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("ITEMCODE").Index) = flx_taka_Entry.Tag
                        End If
                        ' Column 2 is the column every row change returns to, the same one
                        ' GetTakaRows starts on.
                        flx_taka_Entry.Col = 2
                    End If

                Else
                    If chkbx_Auto.Checked = True Then
                        If ENABLE_AUTO_ENTRY = True Then
                            ' AutoGenerateEntries returns the row to continue on; the checkbox is
                            ' cleared afterwards so auto entry runs once per tick.
                            flx_taka_Entry.Row = AutoGenerateEntries(e.Row, Me.pnl_odr_lst.Tag, Me.flx_taka_Entry.Tag)
                            flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("PCS").Index) = 1
                            flx_taka_Entry.Col = 2
                            chkbx_Auto.Checked = False
                        Else
                            ' Leaving here skips TakaTotals and formula evaluation for this edit.
                            Exit Sub
                        End If
                    Else
                        If e.Row <> flx_taka_Entry.Rows.Count - 1 Then
                            flx_taka_Entry.Row = e.Row + 1
                            flx_taka_Entry.Col = 2
                        Else
                            flx_taka_Entry.Row = flx_taka_Entry.Rows.Add.Index
                            flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("PCS").Index) = 1
                            flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("TAKA").Index) = pnl_odr_lst.Tag
                            flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("ITEMCODE").Index) = flx_taka_Entry.Tag
                            ' A new row copies WASTE from the row above, except when it is the
                            ' first data row (row 1, below the header). For example, appending row
                            ' 4 takes row 3's WASTE.
                            If flx_taka_Entry.Row > 1 Then
                                flx_taka_Entry.Item(flx_taka_Entry.Row, "WASTE") = Val(flx_taka_Entry.GetDataDisplay(flx_taka_Entry.Row - 1, "WASTE"))
                            End If
                            flx_taka_Entry.Col = 2
                        End If

                    End If
                End If

            Else
                ' Same row advance as above for grids where FindColumn finds no WEIGHT column,
                ' without WASTE carry-over.
                If chkbx_Auto.Checked = True Then
                    If ENABLE_AUTO_ENTRY = True Then
                        flx_taka_Entry.Row = AutoGenerateEntries(e.Row, Me.pnl_odr_lst.Tag, Me.flx_taka_Entry.Tag)
                        flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("PCS").Index) = 1
                        flx_taka_Entry.Col = 2
                        chkbx_Auto.Checked = False
                    Else
                        Exit Sub
                    End If
                Else
                    If e.Row <> flx_taka_Entry.Rows.Count - 1 Then
                        flx_taka_Entry.Row = e.Row + 1
                        flx_taka_Entry.Col = 2
                    Else
                        flx_taka_Entry.Row = flx_taka_Entry.Rows.Add.Index
                        flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("PCS").Index) = 1
                        flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("TAKA").Index) = pnl_odr_lst.Tag
                        flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("ITEMCODE").Index) = flx_taka_Entry.Tag
                        flx_taka_Entry.Col = 2
                    End If
                End If

            End If

        Else
            Try
                ' On rows other than the last, a missing quantity keeps the cursor in the edited
                ' column after the warning.
                If e.Row <> flx_taka_Entry.Rows.Count - 1 Then
                    If Val(flx_taka_Entry.GetDataDisplay(e.Row, "QTY")) <= 0 Then
                        MessageBox.Show("Invalid Meter/Checked Meter entry in Row " & e.Row.ToString & vbNewLine & _
                                        "If you omit this, it will not be saved.", My.Application.Info.Title, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        flx_taka_Entry.Col = e.Col
                    Else
                        flx_taka_Entry.Col = NextCol
                    End If

                Else
                    ' The checks run in this order: WEIGHT column present, then the PCS column,
                    ' then CHKMTRS, then QTY. The QTY branch is reached only when FindColumn finds
                    ' no CHKMTRS.
                    If FindColumn("WEIGHT") >= 0 Then
                        If ENUMEPTSTYLE = EPTStyleEnum.CalWeight Then
                            If FindColumn("WTSHRT") >= 0 Then
                                flx_taka_Entry.Item(e.Row, "WTSHRT") = GetWeightShrt(Val(flx_taka_Entry.GetDataDisplay(e.Row, "Qty")), Val(flx_taka_Entry.GetDataDisplay(e.Row, "WEIGHT")))
                            End If
                        End If
                        flx_taka_Entry.Col = NextCol

                    ElseIf e.Col = flx_taka_Entry.Cols("PCS").Index Then
                        flx_taka_Entry.Col = NextCol
                    ElseIf FindColumn("CHKMTRS") >= 0 Then
                        ' When a CHKMTRS column exists, edits to columns other than PCS or CHKMTRS
                        ' do not move the cursor in this branch.
                        If e.Col = flx_taka_Entry.Cols("CHKMTRS").Index Then
                            If chkbx_Auto.Checked = True Then
                                If ENABLE_AUTO_ENTRY = True Then
                                    flx_taka_Entry.Row = AutoGenerateEntries(e.Row, Me.pnl_odr_lst.Tag, Me.flx_taka_Entry.Tag)
                                    flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("PCS").Index) = 1
                                    flx_taka_Entry.Col = 2
                                    chkbx_Auto.Checked = False
                                Else
                                    Exit Sub
                                End If

                            Else
                                If e.Row = flx_taka_Entry.Rows.Count - 1 Then
                                    ' The row counts as empty only when both QTY and CHKMTRS are
                                    ' zero or blank, and focus then moves to OK.
                                    If Val(flx_taka_Entry.GetDataDisplay(e.Row, "QTY")) <= 0 And Val(flx_taka_Entry.GetDataDisplay(e.Row, "CHKMTRS")) <= 0 Then
                                        btn_o_ok.Focus()
                                    Else
                                        flx_taka_Entry.Col = NextCol
                                    End If
                                Else
                                    flx_taka_Entry.Col = NextCol
                                End If
                            End If

                        End If
                    ElseIf e.Col = flx_taka_Entry.Cols("QTY").Index Then
                        If chkbx_Auto.Checked = True Then
                            If ENABLE_AUTO_ENTRY = True Then
                                flx_taka_Entry.Row = AutoGenerateEntries(e.Row, Me.pnl_odr_lst.Tag, Me.flx_taka_Entry.Tag)
                                flx_taka_Entry.Item(flx_taka_Entry.Row, flx_taka_Entry.Cols("PCS").Index) = 1
                                flx_taka_Entry.Col = 2
                                chkbx_Auto.Checked = False
                            Else
                                Exit Sub
                            End If

                        Else
                            If e.Row = flx_taka_Entry.Rows.Count - 1 Then
                                If FindColumn("CHKMTRS") >= 0 Then
                                    If Val(flx_taka_Entry.GetDataDisplay(e.Row, "QTY")) <= 0 And Val(flx_taka_Entry.GetDataDisplay(e.Row, "CHKMTRS")) <= 0 Then
                                        btn_o_ok.Focus()
                                    Else
                                        flx_taka_Entry.Col = NextCol
                                    End If
                                ElseIf FindColumn("WEIGHT") >= 0 Then
                                    If e.Col + 1 = flx_taka_Entry.Cols("WEIGHT").Index Then
                                        flx_taka_Entry.Col = NextCol
                                    End If
                                ElseIf FindColumn("TAKANO") >= 0 Then
                                    If e.Col + 1 = flx_taka_Entry.Cols("TAKANO").Index Then
                                        flx_taka_Entry.Col = NextCol
                                    End If
                                Else
                                    ' With none of CHKMTRS, WEIGHT or TAKANO found, an empty
                                    ' quantity ends entry.
                                    If Val(flx_taka_Entry.GetDataDisplay(e.Row, "QTY")) <= 0 Then
                                        btn_o_ok.Focus()
                                    Else
                                        flx_taka_Entry.Col = NextCol
                                    End If
                                End If
                            Else
                                flx_taka_Entry.Col = NextCol
                            End If
                        End If


                    Else
                        ' Edits in any other column end entry if the row still has no quantity.
                        If Val(flx_taka_Entry.GetDataDisplay(e.Row, "QTY")) <= 0 Then
                            btn_o_ok.Focus()
                        Else
                            flx_taka_Entry.Col = NextCol
                        End If
                    End If



                End If
            Catch ex As Exception
                ' Errors are reported through Exceptions, and totals and formulas below still run.
                Exceptions(ex.Message, "flx_taka_Entry_AfterEdit")
            End Try


        End If
        ' Totals are refreshed before formulas are evaluated for the edited row.
        TakaTotals()
        EvaluatateFormulaAndTotals(e.Row, Me.flx_taka_Entry)
    End Sub

    ''' <summary>
    ''' Computes shortfall as weight minus the expected weight, where expected weight is numedt_we
    ''' percent of the meters, rounded to 3 places. A result of zero or more, or one at or above
    ''' TR_GRP_WEIGHT_LIMIT, becomes 0. For example, ideal 10 and 50 meters expect 5. A weight of
    ''' 4.2 gives -0.8, which is kept with a limit of -0.5 and zeroed with a limit of -1.
    ''' </summary>
    Private Function GetWeightShrt(ByVal pMeter As Double, ByVal pWeight As Double) As Double
        Dim wshrt As Double = 0.0
        Try
            ' An empty ideal weight only warns; the calculation continues with 0 as the ideal.
            If Val(numedt_we.Text) = 0 Then
                MessageBox.Show("Ideal weight is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            wshrt = (pWeight) - ((Val(numedt_we.Text) / 100) * pMeter)
            wshrt = Math.Round(wshrt, 3)
            If wshrt >= 0 Then
                wshrt = 0
            ElseIf wshrt >= Val(APP_OPTION.TR_GRP_WEIGHT_LIMIT) Then
                wshrt = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetWeightShrt")
        Finally
            ' Assigned in Finally so a value is returned even after an exception, namely the last
            ' wshrt computed.
            GetWeightShrt = wshrt
        End Try
    End Function

    ''' <summary>
    ''' Walks right recursively from pCurrentCol, skipping pseudo columns (back color _bckColor) and
    ''' hidden columns, and never returns the final column. For example, with 8 columns, starting at
    ''' 3, a pseudo column 4 and a hidden column 5, it returns 6; starting at 6 it returns -1.
    ''' </summary>
    Private Function GetNextCol(ByVal pCurrentCol As Integer) As Integer
        Dim iret As Integer = -1
        'Return the column number
        'Skip pseudo columns
        'If next + 1 is last column i.e. Delivery then skip that too
        'Skip last column i.e. Delivery 
        Try
            With Me.flx_taka_Entry
                If pCurrentCol <> .Cols.Count - 1 Then
                    If pCurrentCol + 1 <> .Cols.Count - 1 Then
                        'Check pseudo column
                        If .Cols(pCurrentCol + 1).StyleDisplay.BackColor <> _bckColor Then
                            'Check visibility
                            If Me.flx_taka_Entry.Cols(pCurrentCol + 1).Visible = True Then
                                iret = pCurrentCol + 1
                            Else
                                iret = GetNextCol(pCurrentCol + 1)
                            End If
                        Else
                            iret = GetNextCol(pCurrentCol + 1)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetNextCol")
        Finally
            GetNextCol = iret
        End Try
    End Function

    ''' <summary>
    ''' For each visible column, sums values from rows whose QTY is above zero into row 0 of
    ''' flx_taka_total at the same column index, so both grids must share their column layout. SRNO
    ''' cells are renumbered instead of summed.
    ''' </summary>
    Private Sub TakaTotals()
        Dim iCnt As Integer = 0
        Dim GrnTotal As Double = 0.0
        Dim dbAmt As Double
        Dim WasteTotal As Double = 0.0

        Try
            Me.Cursor = Cursors.WaitCursor
            With Me.flx_taka_Entry
                For icol As Integer = 0 To .Cols.Count - 1
                    dbAmt = 0.0
                    If .Cols(icol).Visible = True Then
                        For iRow As Integer = 1 To .Rows.Count - 1
                            If .Cols(icol).Name.ToUpper = "SRNO" Then
                                'Show no of entries
                                .Item(iRow, icol) = Format(iRow, "000")
                            ElseIf .Cols(icol).Name.ToUpper = "WASTE" Then
                                ' WasteTotal is not a sum: it keeps the first nonzero WASTE value
                                ' in row order. Rows with WASTE 2, 2, 2 show 2.
                                If WasteTotal = 0 Then
                                    WasteTotal = Val(.GetDataDisplay(iRow, icol))
                                End If
                            Else
                                ' The trailing blank row, with QTY 0, is excluded from every
                                ' column total.
                                If Val(.GetDataDisplay(iRow, "QTY")) > 0 Then
                                    dbAmt += Val(.GetDataDisplay(iRow, icol))
                                End If
                            End If
                        Next

                        If .Cols(icol).Name.ToUpper <> "SRNO" Then
                            If .Cols(icol).Name.ToUpper <> "WASTE" Then
                                Me.flx_taka_total.Item(0, icol) = dbAmt
                            Else
                                Me.flx_taka_total.Item(0, icol) = WasteTotal
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "TakaTotals")
        Finally
            ' Restored in Finally so the wait cursor never outlives the recalculation.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Cancels editing in pseudo columns, using the same back-color test GetNextCol uses for
    ''' skipping.
    ''' </summary>
    Private Sub flx_taka_Entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_taka_Entry.BeforeEdit
        If Me.flx_taka_Entry.Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
            e.Cancel = True
        Else
            Dim rg As C1.Win.C1FlexGrid.CellRange = Me.flx_taka_Entry.GetCellRange(e.Row, e.Col, e.Row, e.Col)
        End If
    End Sub

    ''' <summary>
    ''' Calls ShowTakaEntry with False without saving, then returns the main grid's cursor to the
    ''' desc1 column.
    ''' </summary>
    Private Sub btn_o_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_o_close.Click
        ShowTakaEntry(False, "", 0, 0)
        flx_Entry.Select()
        Me.flx_Entry.Row = flx_Entry.Row
        Me.flx_Entry.Col = FindColumn("desc1")

    End Sub

    ''' <summary>
    ''' The save runs after ShowTakaEntry, using the key in pnl_odr_lst.Tag, and the net amount is
    ''' recalculated only after the save.
    ''' </summary>
    Private Sub btn_o_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_o_ok.Click
        ShowTakaEntry(False, "", 0, 0)
        'SAVE DATA AND CLOSE
        SaveTakaRows(pnl_odr_lst.Tag)
        CalculateNETAmount(False)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from TAKA_TABLE rows whose TAKA matches pTakaRow. It copies each DataTable
    ''' column into the grid column of the same name, so the grid needs a column for every table
    ''' column. It then appends one blank row and places the cursor there.
    ''' </summary>
    Private Sub GetTakaRows(ByVal pTakaRow As Integer, ByVal pitemcode As Integer)

        Dim iRow As Integer = 0
        Dim drArr() As DataRow
        Dim objCellRange As C1.Win.C1FlexGrid.CellRange
        Try
            ' The key is matched as a quoted string in the DataTable filter expression.
            drArr = TAKA_TABLE.Select("TAKA='" & pTakaRow & "'")
            With Me.flx_taka_Entry
                ' Setting Rows.Count to 1 drops every data row and keeps only the header row.
                .Rows.Count = 1
                ' Redraw stays off during the fill and is turned back on before the panel is
                ' shown.
                .Redraw = False
                If drArr.Length > 0 Then
                    For itm As Integer = 0 To drArr.Length - 1
                        iRow = .Rows.Add.Index
                        For Each cols As DataColumn In drArr(itm).Table.Columns
                            .Item(iRow, cols.ColumnName) = drArr(itm).Item(cols)
                            ' The OK value sets the text color from SRNO through CTYPE on that
                            ' row.
                            If cols.ColumnName.ToUpper = "OK" Then
                                Select Case drArr(itm).Item(cols).ToString.ToUpper
                                    Case 1
                                        objCellRange = .GetCellRange(iRow, .Cols("SRNO").Index, iRow, .Cols("CTYPE").Index)
                                        objCellRange.StyleNew.ForeColor = Color.Red
                                    Case Else
                                        objCellRange = .GetCellRange(iRow, .Cols("SRNO").Index, iRow, .Cols("CTYPE").Index)
                                        objCellRange.StyleNew.ForeColor = Color.Black
                                End Select
                            End If
                        Next
                    Next
                    ' A blank row is appended after the loaded rows so entry continues below them.
                    iRow = .Rows.Add.Index
                    .Item(iRow, .Cols("SRNO").Index) = Format(iRow, "000")
                    .Item(iRow, .Cols("PCS").Index) = 1
                    .Item(iRow, .Cols("QTY").Index) = 0
                    .Item(iRow, .Cols("TAKA").Index) = pTakaRow
                    .Item(iRow, .Cols("ITEMCODE").Index) = pitemcode
                Else
                    ' With no saved rows, the single blank row becomes row 1.
                    iRow = .Rows.Add.Index
                    .Item(iRow, .Cols("SRNO").Index) = Format(iRow, "000")
                    .Item(iRow, .Cols("PCS").Index) = 1
                    .Item(iRow, .Cols("QTY").Index) = 0
                    .Item(iRow, .Cols("TAKA").Index) = pTakaRow
                    .Item(iRow, .Cols("ITEMCODE").Index) = pitemcode
                End If

                .Redraw = True
                pnl_odr_lst.Visible = True
                .Select()
                ' Cursor and scroll go to the blank row, at column 2, so typing starts there.
                .Row = iRow
                .TopRow = iRow
                .Col = 2

            End With
            ' Totals are computed after loading so the totals grid matches the loaded rows.
            TakaTotals()

        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaRows")
        Finally
            objCellRange = Nothing
            drArr = Nothing
        End Try
    End Sub

End Class
