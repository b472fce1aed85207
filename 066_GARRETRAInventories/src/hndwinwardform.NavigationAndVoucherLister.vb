' Fills the add/less grid from stored transactions, steps between vouchers, and builds and sizes
' the floating voucher lister. LoadBillAddLessTrasactions reads a dataset through Services and
' places each data column into the grid column of the same name, found by CompareEPTColumns,
' shading computed cells with _BCKCOLOR. The previous and next buttons ask GetNextVoucherID for a
' target, put it in txt_bill.Tag, release reservations, then reload through PrepareToLoadBill.
' SetVoucherLister lays out the voucher grid, copies flx_Entry's columns into the item grid, and
' sizes the group box around them. The mouse handlers share _mousedown and _mousepos to drag that
' box.
Imports GARRETRA.Common

Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the grid was loaded, including an empty result, which leaves only the
    ''' header row. Returns False after reporting any exception. Each row's Expression is split on
    ''' ";" and its first part is tested later.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean

        Dim FunRet As Boolean = False
        Dim DstAddLess As New DataSet
        ' The dataset created on the line above is replaced by the one the service returns.
        DstAddLess = Services.LoadBillAddLessTransactions(BillTransID, COMPANY_ID, CONN)

        Dim dtAdLe As New DataTable
        dtAdLe = DstAddLess.Tables(0)

        Dim DRow As DataRow
        Dim DCol As DataColumn
        Dim rowIndx As Integer = 0
        Dim colindx As Integer = 0
        Dim rng As C1.Win.C1FlexGrid.CellRange
        Dim Tmp() As String
        Try
            If dtAdLe.Rows.Count > 0 Then
                With flx_AddLess
                    .Redraw = False
                    ' Cutting back to the header row removes rows left from a previously loaded
                    ' bill before new ones are added.
                    .Rows.Count = 1
                    For Each DRow In dtAdLe.Rows
                        ' Split always yields at least one element, so Tmp(0) exists even when
                        ' Expression is empty.
                        Tmp = DRow.Item("Expression").ToString.Split(";")
                        .Rows.Add()
                        ' rowIndx starts at 1 because row 0 is the fixed header, so data row n
                        ' sits in grid row n.
                        rowIndx += 1
                        For Each DCol In dtAdLe.Columns
                            ' Data columns with no grid column of the same name return -1 and are
                            ' skipped.
                            colindx = CompareEPTColumns(flx_AddLess, DCol.ColumnName)
                            If Not (colindx < 0) Then
                                If DCol.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' The stored serial number is ignored and the row position is
                                    ' shown with three digits instead. For example, row 7 shows
                                    ' "007".
                                    .Item(rowIndx, colindx) = rowIndx.ToString("000")
                                ElseIf DCol.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' "1" shows a ticked box and "-1" shows no checkbox with a
                                    ' shaded cell. Any other value shows an empty box.
                                    If DRow(DCol.ColumnName) = "1" Then
                                        .SetCellCheck(rowIndx, colindx, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    ElseIf DRow(DCol.ColumnName) = "-1" Then
                                        .SetCellCheck(rowIndx, colindx, C1.Win.C1FlexGrid.CheckEnum.None)
                                        rng = .GetCellRange(rowIndx, colindx)
                                        rng.StyleNew.BackColor = Me._BCKCOLOR
                                    Else
                                        .SetCellCheck(rowIndx, colindx, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    End If

                                ElseIf DCol.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    ' A null output amount is shown as 0, and the cell is shaded.
                                    .Item(rowIndx, colindx) = IIf(IsDBNull(DRow(DCol.ColumnName)), 0, DRow(DCol.ColumnName))
                                    rng = .GetCellRange(rowIndx, colindx)
                                    rng.StyleNew.BackColor = Me._BCKCOLOR
                                ElseIf DCol.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(rowIndx, colindx) = IIf(IsDBNull(DRow(DCol.ColumnName)), "", DRow(DCol.ColumnName))
                                    ' When the expression does not start with OnAmount, the
                                    ' OnAmount cell of the row is shaded. That cell is addressed
                                    ' by flxALCols.OnAmount, not by a name lookup.
                                    If Not (Tmp(0).ToUpper = "OnAmount".ToUpper) Then
                                        rng = .GetCellRange(rowIndx, flxALCols.OnAmount)
                                        rng.StyleNew.BackColor = Me._BCKCOLOR
                                    End If

                                ElseIf DCol.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' The amount is shown with three decimals. For example, 12.5
                                    ' becomes "12.500", and null becomes "0.000".
                                    .Item(rowIndx, colindx) = Format(Val(IIf(IsDBNull(DRow(DCol.ColumnName)), 0, DRow(DCol.ColumnName))), "0.000")
                                    rng = .GetCellRange(rowIndx, colindx)
                                    rng.StyleNew.BackColor = Me._BCKCOLOR
                                Else
                                    ' Every other matched column is copied as is, with null
                                    ' replaced by 0, even for text columns.
                                    .Item(rowIndx, colindx) = IIf(IsDBNull(DRow(DCol.ColumnName)), 0, DRow(DCol.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .Redraw = True
                    FunRet = True
                End With
            Else
                flx_AddLess.Rows.Count = 1
                FunRet = True
            End If
        Catch ex As Exception
            FunRet = False
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            ' Redraw is restored here as well, so an exception partway through the loop does not
            ' leave the grid frozen.
            flx_AddLess.Redraw = True
            rng = Nothing
            DstAddLess.Dispose()
            dtAdLe.Dispose()
            DRow = Nothing
        End Try
        Return FunRet
    End Function
    ''' <summary>
    ''' Looks up a grid column by name without regard to case. Returns the first matching index, or
    ''' -1 when none matches.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ColumnName As String) As Integer
        Dim iCol As Integer = -1
        Try
            With FlxGrd
                Dim Cur_Col As Integer
                For Cur_Col = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols.Item(Cur_Col).Name.ToUpper Then
                        iCol = Cur_Col
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try
        Return iCol
    End Function
    ''' <summary>
    ''' Keeps each totals column as wide as the matching entry column. This relies on both grids
    ''' sharing column indexes; an out-of-range index is reported, not raised.
    ''' </summary>
    Private Sub flx_Entry_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            flx_ETotals.Cols.Item(e.Col).Width = flx_Entry.Cols.Item(e.Col).Width
        Catch ex As Exception
            Exceptions(ex.Message, "flx_Entry_AfterResizeColumn")
        End Try
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        ' The caption doubles as a mode flag. While it shows the New caption, a click starts a new
        ' bill using REPEAT_PARTY_ACCOUNT instead of moving.
        If btn_Next.Text = "&New [Ctrl+PgUp]" Then
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
        Else
            ' True asks for the next voucher. With a positive id the reservations are released and
            ' the bill is reloaded. Otherwise PrepareToLoadBill still runs with txt_bill.Tag
            ' unchanged.
            Dim iVhNo As Integer = GetNextVoucherID(True)
            If iVhNo > 0 Then
                txt_bill.Tag = iVhNo
                ' Releases the voucher and edit-mode reservations keyed by Me.Tag and _DSERIAL
                ' before the target voucher is loaded.
                Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
                PrepareToLoadBill()
                BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
                btn_Next.Focus()
            Else
                PrepareToLoadBill()
            End If
        End If
    End Sub
    ''' <summary>
    ''' False asks for the previous voucher. Unlike next, nothing happens when no positive id comes
    ''' back.
    ''' </summary>
    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Dim iVhNo As Integer = GetNextVoucherID(False)
        If iVhNo > 0 Then
            txt_bill.Tag = iVhNo
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btn_Previous.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Toggling the moving option refreshes the enabled state of the previous and next buttons.
    ''' </summary>
    Private Sub chkbx_moving_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkbx_moving.CheckedChanged
        Me.ManagePreNextButns()
    End Sub

    ''' <summary>
    ''' The indexes set in grdcol must stay within 0 to 10, because the voucher grid gets exactly 11
    ''' columns. Every header, width and visibility line below addresses columns through these
    ''' indexes.
    ''' </summary>
    Private Sub SetVoucherLister()
        Try
            With grdcol
                .SRNO = 0
                .SEL = 1
                .CHDATE = 2
                .CHALLNNO = 3
                .VOUHCER = 4
                .DESIGN = 5
                .ITEMS = 6
                .PATYNAME = 7
                .MENU = 8
                .BILL_ID = 9
                .ACTRANSID = 10

            End With
            With flx_inw_vhers
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Rows(0).StyleFixedNew.WordWrap = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 11
                .Cols.Fixed = 1
                .Item(0, grdcol.SRNO) = "Sr No"
                .Item(0, grdcol.SEL) = "Select"
                .Item(0, grdcol.CHDATE) = "Date"
                .Item(0, grdcol.VOUHCER) = "Voucher"
                .Item(0, grdcol.CHALLNNO) = "Bill/Challan"
                .Item(0, grdcol.PATYNAME) = "Party Name"
                .Item(0, grdcol.DESIGN) = "Design"
                .Item(0, grdcol.ITEMS) = "Items"
                .Item(0, grdcol.MENU) = "Menu"
                .Item(0, grdcol.BILL_ID) = "BILLID"
                .Item(0, grdcol.ACTRANSID) = "ACTRANSID"

                .Cols(grdcol.SRNO).Width = 45
                .Cols(grdcol.SEL).Width = 40
                .Cols(grdcol.CHDATE).Width = 80
                .Cols(grdcol.CHALLNNO).Width = 80
                .Cols(grdcol.VOUHCER).Width = 70
                .Cols(grdcol.PATYNAME).Width = 200
                .Cols(grdcol.DESIGN).Width = 90
                .Cols(grdcol.ITEMS).Width = 150
                .Cols(grdcol.MENU).Width = 120

                ' The bill id and transaction id columns only carry keys, so they are hidden and
                ' their small widths do not count toward the lister width.
                .Cols(grdcol.BILL_ID).Width = 10
                .Cols(grdcol.ACTRANSID).Width = 10

                .Cols(grdcol.SEL).DataType = GetType(System.Boolean)
                .Cols(grdcol.BILL_ID).Visible = False
                .Cols(grdcol.ACTRANSID).Visible = False

                .Cols(grdcol.DESIGN).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            End With
            ' The item grid is rebuilt from flx_Entry's columns, so flx_Entry must already be set
            ' up when this runs.
            With flx_inw_items
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                Dim CurCol As Integer
                Dim ColIndx As Integer
                For CurCol = 0 To flx_Entry.Cols.Count - 1
                    ColIndx = .Cols.Add.Index
                    .Cols(ColIndx).Name = flx_Entry.Cols(CurCol).Name
                    .Cols(ColIndx).DataType = flx_Entry.Cols(CurCol).DataType
                    .Cols(ColIndx).Format = flx_Entry.Cols(CurCol).Format
                    .Cols(ColIndx).UserData = flx_Entry.Cols(CurCol).UserData
                    .Item(0, ColIndx) = flx_Entry.Item(0, CurCol)
                    If Not flx_Entry.Cols(CurCol).Visible Then
                        .Cols(ColIndx).Visible = False
                    Else
                        If Not IsNothing(.Cols(ColIndx).UserData) Then
                            ' UserData is read as a pipe-separated list. When its fifth field is
                            ' "0", a column that is visible in the entry grid is hidden here.
                            If .Cols(ColIndx).UserData.ToString.Split("|")(4) = "0" Then
                                .Cols(ColIndx).Visible = False
                            Else
                                .Cols(ColIndx).Visible = True
                            End If
                        Else
                            .Cols(ColIndx).Visible = True
                        End If

                    End If
                    Select Case flx_Entry.Cols(CurCol).Index
                        Case 0
                            .Cols(ColIndx).Width = 45
                        Case Else
                            If .Cols(ColIndx).Name.ToUpper = "desc1".ToUpper Then
                                .Cols(ColIndx).Width = 110
                            Else
                                .Cols(ColIndx).Width = 80
                            End If
                    End Select
                Next
                ' Inserting SEL at position 1 shifts every copied column after the first one place
                ' to the right. Column 0 stays the single fixed column.
                ColIndx = .Cols.Insert(1).Index
                .Cols(ColIndx).Name = "SEL"
                .Cols(ColIndx).DataType = GetType(System.Boolean)
                .Cols(ColIndx).Visible = True
                .Cols(ColIndx).Width = 45
                .Item(0, ColIndx) = "Select"
                .Cols.Fixed = 1
            End With
            ' The voucher grid's width is the sum of its visible columns. For the item grid, every
            ' visible column except desc1 is summed, so desc1 can take the remainder.
            Dim flxvoucherlisterwidth As Integer = 0
            Dim flxItemlisterwidth As Integer = 0
            Dim CurCls As Integer
            For CurCls = 0 To flx_inw_vhers.Cols.Count - 1
                If flx_inw_vhers.Cols(CurCls).Visible Then
                    flxvoucherlisterwidth = flxvoucherlisterwidth + flx_inw_vhers.Cols(CurCls).Width
                End If
            Next

            For CurCls = 0 To flx_inw_items.Cols.Count - 1
                If flx_inw_items.Cols(CurCls).Visible Then
                    If Not flx_inw_items.Cols(CurCls).Name.ToUpper = "desc1".ToUpper Then
                        flxItemlisterwidth = flxItemlisterwidth + flx_inw_items.Cols(CurCls).Width
                    End If

                End If
            Next
            ' With the widths above, the visible voucher columns add up to 875, so both grids
            ' become 895 wide, including 20 spare pixels.
            flx_inw_vhers.Width = flxvoucherlisterwidth + 20
            flx_inw_items.Width = flx_inw_vhers.Width
            gp_vhlister.Width = flx_inw_vhers.Left + flx_inw_vhers.Width + 4

            ' desc1 fills the gap. For example, if the other visible item columns total 600, desc1
            ' becomes 275; it turns negative if they exceed the voucher total.
            flx_inw_items.Cols("desc1").Width = flxvoucherlisterwidth - flxItemlisterwidth


            ' Right-aligns the cancel link 3 pixels inside the box and places the select link 2
            ' pixels to its left.
            ll_cancel.Left = gp_vhlister.Width - ll_cancel.Width - 3
            ll_select.Left = ll_cancel.Left - ll_select.Width - 2

        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherLister")
        End Try
    End Sub
    ''' <summary>
    ''' Starts a drag and remembers where inside the box the pointer was pressed.
    ''' </summary>
    Private Sub pnl_odr_lst_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gp_vhlister.MouseDown
        _mousedown = True
        _mousepos = New Point(e.X, e.Y)
    End Sub

    Private Sub pnl_odr_lst_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gp_vhlister.MouseMove
        If _mousedown Then
            ' Takes the pointer position inside the box minus the grab offset, converts it to
            ' screen and then to form coordinates, and moves the box by however far the pointer
            ' has moved since the press.
            Me.gp_vhlister.Location = Me.PointToClient(Me.gp_vhlister.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
        End If
    End Sub

    Private Sub pnl_odr_lst_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gp_vhlister.MouseUp
        ' Releasing the button ends the drag, so later mouse moves no longer reposition the box.
        _mousedown = False
    End Sub
End Class
