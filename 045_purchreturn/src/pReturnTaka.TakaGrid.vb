' Lays out and drives the grids of the purchase-return form's taka panels. SetTakaGrd builds the
' outward pieces grid, the voucher list and a taka entry grid whose columns are cloned from
' flx_Entry, then sizes the panels to fit. ShowTakaEntry checks a purchase voucher before opening
' the voucher item panel. ShowTakaManul opens the outward pieces panel and, in edit mode, loads
' the saved takas. While the entry grid is edited, AfterEdit moves the cursor along a fixed path
' and TakaTotals refills the single total row. SetTakaGrd has to run first, because the SEL column
' the other methods look up only exists once it has rebuilt the grid.
Imports C1.Win.C1FlexGrid
Imports SAConstants.Constants
Imports SA_GeneralFunctions.CGeneralFunctions
Imports RaldaDor
Imports MySql.Data.MySqlClient

Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

#Region "Subs to set the grid properties"


    Private Sub SetTakaGrd()
        Dim vRow As Integer, vCol As Integer, eCol As Integer, GridWidth As Integer = 0
        Try
            'outward pcs and qty grd
            With flx_dout_takas
                ' Setting Rows.Count to 1 drops every data row and keeps only the header, so each
                ' call starts from empty grids.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 3 ' (1 for sr no) + (1 for pcs) + (1 for mtrs)

                .Cols.Fixed = 1
                .Cols(0).Caption = "Sr No"
                .Cols(1).Caption = "Pcs"
                .Cols(2).Caption = "Mtrs"

                .Cols(0).Width = 45
                .Cols(1).Width = 60
                .Cols(2).Width = 100

                .Cols(1).DataType = GetType(Integer)
                .Cols(2).DataType = GetType(Double)

                .Cols(2).Format = "0.00"

                flx_dout_tot.Rows.Count = 1
                flx_dout_tot.Rows.Fixed = 1
                flx_dout_tot.Cols.Count = .Cols.Count

                For vCol = 0 To (.Cols.Count - 1)
                    flx_dout_tot.Cols(vCol).Width = .Cols(vCol).Width
                    flx_dout_tot.Cols(vCol).DataType = .Cols(vCol).DataType
                Next

            End With

            'Return voucher grid
            With grdvhcol
                ' These indices map each voucher-grid field to a column, and every later
                ' Cols(grdvhcol.x) lookup relies on them matching the nine columns set below.
                .srno = 0
                .sel = 1
                .vhdt = 2
                .vh = 3
                .bill = 4
                .party = 5
                .tpcs = 6
                .tmtrs = 7
                .billid = 8
            End With

            With flx_p_vhers
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 1
                .Cols(grdvhcol.srno).Caption = "Sr No"
                .Cols(grdvhcol.sel).Caption = "SEL"
                .Cols(grdvhcol.vhdt).Caption = "Date"
                .Cols(grdvhcol.vh).Caption = "Voucher"
                .Cols(grdvhcol.bill).Caption = "Bill"
                .Cols(grdvhcol.party).Caption = "Weaver"
                .Cols(grdvhcol.tpcs).Caption = "PCS"
                .Cols(grdvhcol.tmtrs).Caption = "MTRS"
                .Cols(grdvhcol.billid).Caption = "billid"


                .Cols(grdvhcol.srno).Width = 45
                .Cols(grdvhcol.sel).Width = 40
                .Cols(grdvhcol.vhdt).Width = 80
                .Cols(grdvhcol.vh).Width = 50
                .Cols(grdvhcol.bill).Width = 70
                .Cols(grdvhcol.party).Width = 100
                .Cols(grdvhcol.tpcs).Width = 60
                .Cols(grdvhcol.tmtrs).Width = 80
                .Cols(grdvhcol.billid).Width = 50

                .Cols(grdvhcol.billid).Visible = False
                'Set the display type of the Select column to Check Box
                .Cols(grdvhcol.sel).DataType = GetType(Boolean)
            End With

            With flx_taka_Entry
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Clearing all columns lets the loop rebuild the entry grid from flx_Entry on
                ' every call. It copies each column's name, type, format, width, colour, UserData
                ' and header text.
                .Cols.Count = 0
                'ADD NEEDED COLUMNS
                For eCol = 0 To flx_Entry.Cols.Count - 1
                    If Not IsNothing(flx_Entry.Cols(eCol).UserData) Then
                        ' UserData is read as pipe-separated fields, and only a column whose fifth
                        ' field is exactly "1" is copied. For example, "a|b|c|d|1" qualifies and
                        ' "a|b|c|d|0" does not. A value with fewer than five fields raises an
                        ' index error, and the Catch then ends the whole setup.
                        If flx_Entry.Cols(eCol).UserData.ToString.Split("|")(4) = "1" Then
                            vCol = .Cols.Add.Index
                            .Cols(vCol).Name = flx_Entry.Cols(eCol).Name
                            .Cols(vCol).DataType = flx_Entry.Cols(eCol).DataType
                            .Cols(vCol).Format = flx_Entry.Cols(eCol).Format
                            .Cols(vCol).Visible = flx_Entry.Cols(eCol).Visible
                            .Cols(vCol).Width = flx_Entry.Cols(eCol).Width
                            .Cols(vCol).StyleDisplay.BackColor = flx_Entry.Cols(eCol).StyleDisplay.BackColor
                            .Cols(vCol).UserData = flx_Entry.Cols(eCol).UserData
                            .Item(0, vCol) = flx_Entry.Item(0, eCol)
                        End If
                    End If
                Next

                ' SEL goes in at index 1, after the first copied column, so that column stays the
                ' fixed one and every other copied column shifts right by one.
                vCol = .Cols.Insert(1).Index
                .Cols(vCol).Name = "SEL"
                .Cols(vCol).DataType = GetType(Boolean)
                .Cols(vCol).Visible = True
                .Cols(vCol).Width = 45
                .Item(0, vCol) = "Select"

                .Cols.Fixed = 1

            End With

            ' The total grid mirrors the entry grid column by column but has no fixed row, so its
            ' row 0 holds the totals from TakaTotals. It is disabled so those values cannot be
            ' edited.
            With flx_taka_total
                .Rows.Count = 1
                .Rows.Fixed = 0
                .Cols.Count = flx_taka_Entry.Cols.Count
                For vCol = 0 To .Cols.Count - 1
                    .Cols(vCol).Name = flx_taka_Entry.Cols(vCol).Name
                    .Cols(vCol).Visible = flx_taka_Entry.Cols(vCol).Visible
                    .Cols(vCol).Width = flx_taka_Entry.Cols(vCol).Width
                    .Cols(vCol).DataType = flx_taka_Entry.Cols(vCol).DataType
                    .Cols(vCol).Format = flx_taka_Entry.Cols(vCol).Format
                Next

                Dim crc As CellRange = .GetCellRange(0, 1, 0, .Cols.Count - 1)
                crc.StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                crc.StyleNew.Font = New Font(Me.Font.FontFamily, 8, FontStyle.Bold)
                .Enabled = False
            End With

            GridWidth = flx_taka_Entry.Cols(0).Width
            With TAKA_TABLE
                .Reset()
                ' Every column from index 1 onward becomes a DataColumn in TAKA_TABLE, hidden ones
                ' included, but only visible columns add to the width.
                For vCol = 1 To flx_taka_Entry.Cols.Count - 1
                    If flx_taka_Entry.Cols(vCol).Visible Then
                        GridWidth = GridWidth + flx_taka_Entry.Cols(vCol).Width

                    End If
                    .Columns.Add(flx_taka_Entry.Cols(vCol).Name, flx_taka_Entry.Cols(vCol).DataType)
                Next
            End With

            ' The entry grid, total grid, panel and voucher grid all get the same width, the
            ' columns' width plus 20, so they line up.
            flx_taka_Entry.Width = GridWidth + 20
            flx_taka_total.Width = flx_taka_Entry.Width
            pnl_odr_lst.Width = flx_taka_Entry.Width
            flx_p_vhers.Width = flx_taka_Entry.Width
            GridWidth = 0
            For Tp As Integer = 0 To flx_p_vhers.Cols.Count - 1
                If flx_p_vhers.Cols(Tp).Visible = True Then
                    If Tp <> grdvhcol.party Then
                        GridWidth = GridWidth + flx_p_vhers.Cols(Tp).Width
                    End If
                End If
            Next

            ' The Weaver column takes whatever width is left. The other visible columns add up to
            ' 45+40+80+50+70+60+80 = 425, since billid is hidden. A 700-pixel grid therefore gives
            ' Weaver 700 - 425 - 20 = 255.
            flx_p_vhers.Cols(grdvhcol.party).Width = flx_p_vhers.Width - GridWidth - 20
            btn_o_close.Left = pnl_odr_lst.Width - btn_o_close.Width - 3
            btn_o_ok.Left = btn_o_close.Left - btn_o_ok.Width - 2

        Catch ex As Exception
            Exceptions(ex.Message, "SetTakaGrd")
        End Try
    End Sub


#End Region

#Region "Taka Entry Panel"

    'Move to the next cell and set the totals
    Private Sub flx_taka_Entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        ' After SEL is edited, the cursor moves down to the next row's SEL. After pcs it moves
        ' across to qty, and after qty it moves down to the next row's SEL. On the last row, focus
        ' leaves the grid: to OK if the row was just ticked, otherwise to Close.
        With flx_taka_Entry
            Select Case e.Col
                Case .Cols("SEL").Index
                    If .GetCellCheck(e.Row, e.Col) = CheckEnum.Checked Then
                        If e.Row <> .Rows.Count - 1 Then
                            .Row = e.Row + 1
                            .Col = .Cols("SEL").Index
                        Else
                            btn_o_ok.Focus()
                        End If
                    Else
                        If e.Row <> .Rows.Count - 1 Then
                            .Row = e.Row + 1
                            .Col = .Cols("SEL").Index
                        Else
                            btn_o_close.Focus()
                        End If
                    End If
                Case .Cols("pcs").Index
                    .Col = .Cols("qty").Index
                Case .Cols("qty").Index
                    If e.Row <> .Rows.Count - 1 Then
                        .Row = e.Row + 1
                        .Col = .Cols("SEL").Index
                    Else
                        btn_o_close.Focus()
                    End If
            End Select
        End With

        ' Totals are recomputed after every edit, whichever column changed, so the total row
        ' follows the current ticks and values.
        Call TakaTotals()

    End Sub

    ''' <summary>
    ''' Walks right from pCurrentCol, recursing past columns that are hidden or coloured _bckColor,
    ''' and returns the first column that is neither. It returns -1 once the walk reaches the last
    ''' column, which is never returned itself. For example, with six columns, starting at 2 with
    ''' column 3 hidden and column 4 coloured, the search reaches column 5 and yields -1.
    ''' </summary>
    Private Function GetNextCol(ByVal pCurrentCol As Integer) As Integer
        Dim vCol As Integer = -1
        Try
            With flx_taka_Entry
                If pCurrentCol <> .Cols.Count - 1 Then

                    If (pCurrentCol + 1) <> (.Cols.Count - 1) Then

                        If .Cols(pCurrentCol + 1).StyleDisplay.BackColor <> _bckColor Then
                            If .Cols(pCurrentCol + 1).Visible = True Then
                                vCol = pCurrentCol + 1
                            Else
                                vCol = GetNextCol(pCurrentCol + 1)
                            End If
                        Else
                            vCol = GetNextCol(pCurrentCol + 1)
                        End If

                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetNextCol")
        End Try
        Return vCol
    End Function

    'Calculate Total of taka pcs, mtrs etc
    Private Sub TakaTotals()

        ' Each column of the entry grid fills the matching cell of the total row. Descriptive
        ' columns copy text, and all other columns are summed over ticked rows.
        Dim vRow As Integer, GrdTotal As Double = 0, vCol As Integer = 0
        Dim dValue As Double
        Try
            Me.Cursor = Cursors.WaitCursor
            'Check total of taka
            With flx_taka_Entry

                For vCol = 0 To .Cols.Count - 1
                    dValue = 0
                    Select Case .Cols(vCol).Name.ToUpper()
                        ' These named columns are not summed; they show row 1's display text
                        ' instead. That needs at least one data row, otherwise the lookup fails
                        ' and is reported through Exceptions.
                        Case "ACITEMRATE", "ITEMCODE", "DESC1", "PUR_VOUCHER", "RATE", "PARTY", "CHECKER", "TAKA", "PUR_BILL_ID", "LOTNO"
                            flx_taka_total(0, vCol) = .GetDataDisplay(1, vCol)
                        Case Else
                            For vRow = 1 To .Rows.Count - 1
                                If .GetCellCheck(vRow, .Cols("SEL").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                    ' Val reads the leading number of the displayed text, so blank
                                    ' or non-numeric cells add 0, and unticked rows are skipped
                                    ' entirely.
                                    dValue = dValue + Val(.GetDataDisplay(vRow, vCol))
                                End If
                            Next
                            flx_taka_total(0, vCol) = dValue
                    End Select

                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "TakaTotals")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Showing centres the panel and appends a default row numbered "001" with 1 piece and 0
    ''' metres, then places the cursor in its Mtrs cell. Hiding only makes the panel invisible.
    ''' </summary>
    Private Sub ShowTakaManul(ByVal pShow As Boolean, Optional ByVal pRow As Integer = 0)
        Dim tRow As Integer = 0
        Dim vtakaTbl As New DataTable
        Try
            'show all totals based on that
            If pShow Then
                pnl_dout_taka.Visible = True
                pnl_dout_taka.Top = (Me.Height - pnl_dout_taka.Height) / 2
                pnl_dout_taka.Left = (Me.Width - pnl_dout_taka.Width) / 2

                tRow = flx_dout_takas.Rows.Add.Index
                flx_dout_takas.Item(tRow, 0) = CInt(1).ToString("000")
                flx_dout_takas.Item(tRow, 1) = 1
                flx_dout_takas.Item(tRow, 2) = 0
                flx_dout_takas.BringToFront()
                flx_dout_takas.Select()

                flx_dout_takas.Row = 1
                flx_dout_takas.Col = 2
                ' In edit mode the default row is discarded: Rows.Count = 1 clears the grid. It is
                ' then refilled with the saved outward takas for the bill id in txt_Bill.Tag, and
                ' CalTotal sums them.
                If EditMode Then
                    'VALUES CAN'T BE EDITED IN EDIT MODE, ONLY DELETED AND SAVED AGAIN AND ONE OUTWARD ENTRY CAN'T BE DELETED
                    vtakaTbl = Services.GetOutwardTakas(txt_Bill.Tag, conn)

                    With flx_dout_takas
                        .Rows.Count = 1
                        For Each ro As DataRow In vtakaTbl.Rows
                            tRow = .Rows.Add.Index
                            ' Serial numbers here come from the row index with two digits, so the
                            ' first row reads "01", unlike the "001" of the default row.
                            .Item(tRow, 0) = tRow.ToString("00")
                            .Item(tRow, 1) = ro("pcs")
                            .Item(tRow, 2) = ro("qty")
                        Next
                    End With

                    'Calculate the total of pcs And qty
                    Call CalTotal()

                Else

                End If
            Else
                pnl_dout_taka.Visible = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowTakaManul")

        Finally
            ' The DataTable is disposed in Finally, whether it was filled, left empty or an error
            ' occurred.
            vtakaTbl.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The voucher item panel opens only after the voucher passes every check below. A failed check
    ''' shows a message and returns with the panel unchanged.
    ''' </summary>
    Private Sub ShowTakaEntry(ByVal pShow As Boolean, Optional ByVal pPurVher As String = "", Optional ByVal pRow As Integer = 0, Optional ByVal pLotNo As String = "")
        Try
            Me.Cursor = Cursors.WaitCursor
            If pShow Then
                ' Val turns a blank or non-numeric voucher into 0, and that case returns with no
                ' message. Text such as "12A" reads as 12 and passes this check.
                If Val(pPurVher) <> 0 Then
                    ' GetPurchaseBillStatus must confirm the voucher for the bill id in
                    ' txt_Bill.Tag and the given lot. CheckVoucherNumberEntered must then not
                    ' report it as already selected for pRow.
                    If GetPurchaseBillStatus(pPurVher, Val(txt_Bill.Tag), pLotNo) = False Then
                        MessageBox.Show("Specified Voucher Number does not exist or it may be cleared.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        If CheckVoucherNumberEntered(pPurVher, pRow) = True Then
                            MessageBox.Show("Specified Voucher Number already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        Else
                            ' The voucher list has to load for the lot before the search box is
                            ' filled and SeachVh runs. If loading fails, the panel is not shown.
                            If Not Me.GetGPVouchers("", False, pLotNo) Then Exit Sub
                            txt_search_vh.Text = pPurVher
                            SeachVh(txt_search_vh.Text)
                        End If
                    End If
                Else
                    ' Exit Sub inside the Try still runs the Finally, so the cursor is restored on
                    ' every early return.
                    Exit Sub
                End If
            End If
            If pShow Then
                pnl_odr_lst.Top = (Me.Height - pnl_odr_lst.Height) / 2
                pnl_odr_lst.Left = (Me.Width - pnl_odr_lst.Width) / 2
                cntxtAddLessmnu.Enabled = False
                cntxtMnuSrp.Enabled = False
                lbl_taka.Text = "Items of Voucher " & pPurVher
                ' The panel's Tag keeps the row the panel was opened for, and the entry grid's Tag
                ' keeps the voucher.
                pnl_odr_lst.Tag = pRow
                flx_taka_Entry.Tag = pPurVher
                txt_search_vh.Text = pPurVher
                pnl_odr_lst.Visible = pShow
                txt_search_vh.Select()
                pnl_odr_lst.BringToFront()
            Else
                ' Hiding re-enables both context menus, which stay disabled while the panel is
                ' open.
                pnl_odr_lst.Visible = pShow
                cntxtAddLessmnu.Enabled = True
                cntxtMnuSrp.Enabled = True
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ShowTakaEntry")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
