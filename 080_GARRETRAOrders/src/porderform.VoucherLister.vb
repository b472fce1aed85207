' Builds a movable pop-up panel on the form that lists pending reference vouchers for REF_ACCOUNT.
' The user ticks vouchers to load their item lines, ticks item lines, and copies them into
' flx_Entry. SetVoucherLister sets the grdcol column positions and lays out both grids; the item
' grid's columns mirror flx_Entry so later copying can go by column name. ShowVoucherLister fills
' the voucher grid through GetRefVouchers and locks the rest of the form while the panel is
' visible. Ticking a voucher calls GetVoucherItems or RemovevhListerItems, and the select link
' runs SelectVhItems, which rebuilds flx_Entry from the ticked item rows and closes the panel.
Imports MySql.Data.MySqlClient

Partial Public Class porderform
    Inherits System.Windows.Forms.Form

    '------------------------------ for item lister voucher lister Code
    Private Sub SetVoucherLister()
        Try
            Dim vcntrl_index As Integer, vTotalColWidth As Integer, vTotalColWidth2 As Integer

            ' Fixes the column positions that every later read or write of flx_inw_vhers uses;
            ' they must stay within the Cols.Count of 8 set below.
            With grdcol
                .SRNO = 0
                .SEL = 1
                .CHDATE = 2
                .CHALLNNO = 3
                .VOUHCER = 4
                .PATYNAME = 5
                .MENU = 6
                .BILL_ID = 7
            End With

            With flx_inw_vhers
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 8

                ' Column 0 (Sr No) is fixed, so it takes no edits.
                .Cols.Fixed = 1
                .Item(0, grdcol.SRNO) = "Sr No"
                .Item(0, grdcol.SEL) = "Select"
                .Item(0, grdcol.CHDATE) = "Date"
                .Item(0, grdcol.VOUHCER) = "Voucher"
                .Item(0, grdcol.CHALLNNO) = "Bill/Challan"
                .Item(0, grdcol.PATYNAME) = "Party Name"
                .Item(0, grdcol.MENU) = "Menu"
                .Item(0, grdcol.BILL_ID) = "BILLID"

                .Cols(grdcol.SRNO).Width = 45
                .Cols(grdcol.SEL).Width = 40
                .Cols(grdcol.CHDATE).Width = 80
                .Cols(grdcol.CHALLNNO).Width = 80
                .Cols(grdcol.VOUHCER).Width = 70
                .Cols(grdcol.PATYNAME).Width = 200
                .Cols(grdcol.MENU).Width = 120
                .Cols(grdcol.BILL_ID).Width = 10
                ' A Boolean column is drawn as a check box, which AfterEdit reacts to; the hidden
                ' BILL_ID keeps the bill id used to load or remove that voucher's items.
                .Cols(grdcol.SEL).DataType = GetType(Boolean)
                .Cols(grdcol.BILL_ID).Visible = False
            End With

            With flx_inw_items
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Starts with no columns and adds one per flx_Entry column in the same order,
                ' copying name, type, format, UserData and header text.
                .Cols.Count = 0
                For vcntrl_index = 0 To flx_Entry.Cols.Count - 1
                    vTotalColWidth2 = .Cols.Add().Index
                    .Cols(vTotalColWidth2).Name = flx_Entry.Cols(vcntrl_index).Name
                    .Cols(vTotalColWidth2).DataType = flx_Entry.Cols(vcntrl_index).DataType
                    .Cols(vTotalColWidth2).Format = flx_Entry.Cols(vcntrl_index).Format
                    .Cols(vTotalColWidth2).UserData = flx_Entry.Cols(vcntrl_index).UserData
                    .Item(0, vTotalColWidth2) = flx_Entry.Item(0, vcntrl_index)

                    ' A column hidden in flx_Entry stays hidden; otherwise a "0" in the fifth
                    ' pipe-separated field of its UserData hides it, and a column without UserData
                    ' is shown.
                    If flx_Entry.Cols(vcntrl_index).Visible = False Then
                        .Cols(vTotalColWidth2).Visible = False
                    Else
                        If IsNothing(.Cols(vTotalColWidth2).UserData) = False Then
                            If .Cols(vTotalColWidth2).UserData.ToString.Split("|"c)(4) = "0" Then
                                .Cols(vTotalColWidth2).Visible = False
                            Else
                                .Cols(vTotalColWidth2).Visible = True
                            End If
                        Else
                            .Cols(vTotalColWidth2).Visible = True
                        End If
                    End If

                    ' Column 0 gets 45 like Sr No, desc1 a provisional 110 that is replaced at the
                    ' end, and every other column 80.
                    Select Case flx_Entry.Cols(vcntrl_index).Index
                        Case 0
                            .Cols(vTotalColWidth2).Width = 45
                        Case Else
                            If .Cols(vTotalColWidth2).Name.ToUpper = "desc1".ToUpper Then
                                .Cols(vTotalColWidth2).Width = 110
                            Else
                                .Cols(vTotalColWidth2).Width = 80
                            End If
                    End Select
                Next

                ' SEL goes in at position 1 after the copy loop, shifting each copied column from
                ' index 1 one place right, so this grid is read by column name rather than by
                ' flx_Entry's indices.
                vTotalColWidth2 = .Cols.Insert(1).Index
                .Cols(vTotalColWidth2).Name = "SEL"
                .Cols(vTotalColWidth2).DataType = GetType(Boolean)
                .Cols(vTotalColWidth2).Visible = True
                .Cols(vTotalColWidth2).Width = 45
                .Item(0, vTotalColWidth2) = "Select"

                .Cols.Fixed = 1
            End With

            ' Both variables are reused from here as width totals: vcntrl_index for the voucher
            ' grid, vTotalColWidth for the item grid.
            vcntrl_index = 0 : vTotalColWidth = 0

            ' With the widths above, the visible voucher columns total 45+40+80+80+70+200+120 =
            ' 635 (BILL_ID is hidden), so the voucher grid becomes 655 wide.
            For vTotalColWidth2 = 0 To flx_inw_vhers.Cols.Count - 1
                If flx_inw_vhers.Cols(vTotalColWidth2).Visible = True Then vcntrl_index = vcntrl_index + flx_inw_vhers.Cols(vTotalColWidth2).Width
            Next
            ' desc1 is left out of this total so it can take whatever width remains.
            For vTotalColWidth2 = 0 To flx_inw_items.Cols.Count - 1
                If flx_inw_items.Cols(vTotalColWidth2).Visible = True Then
                    If flx_inw_items.Cols(vTotalColWidth2).Name.ToUpper <> "desc1".ToUpper Then vTotalColWidth = vTotalColWidth + flx_inw_items.Cols(vTotalColWidth2).Width
                End If
            Next
            flx_inw_vhers.Width = vcntrl_index + 20

            flx_inw_items.Width = flx_inw_vhers.Width
            gp_vhlister.Width = flx_inw_vhers.Left + flx_inw_vhers.Width + 4
            ' desc1 absorbs the difference so the visible item columns add up to the voucher
            ' total; e.g. with 635 and the other visible item columns at 405, desc1 becomes 230.
            flx_inw_items.Cols("desc1").Width = vcntrl_index - vTotalColWidth
            ' Right-aligns the cancel link 3 px inside the panel edge and places the select link 2
            ' px to its left.
            ll_cancel.Left = gp_vhlister.Width - ll_cancel.Width - 3
            ll_select.Left = ll_cancel.Left - ll_select.Width - 2

        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherLister")
        End Try

    End Sub

    Private Sub gp_vhlister_MouseDown(sender As Object, e As MouseEventArgs) Handles gp_vhlister.MouseDown
    End Sub

    ''' <summary>
    ''' The panel is dragged by its body; the press point is kept in panel coordinates and
    ''' _mousedown is shared with the move and up handlers.
    ''' </summary>
    Private Sub pnl_odr_lst_MouseDown(sender As Object, e As MouseEventArgs) Handles gp_vhlister.MouseDown
        _mousedown = True
        _mousepos = New Point(e.X, e.Y)
    End Sub
    Private Sub pnl_odr_lst_MouseMove(sender As Object, e As MouseEventArgs) Handles gp_vhlister.MouseMove
        ' The pointer position minus the press offset is mapped from panel to screen to form
        ' coordinates, so the grabbed point stays under the cursor.
        If _mousedown Then gp_vhlister.Location = Me.PointToClient(gp_vhlister.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
    End Sub
    Private Sub pnl_odr_lst_MouseUp(sender As Object, e As MouseEventArgs) Handles gp_vhlister.MouseUp
        _mousedown = False
    End Sub
    ''' <summary>
    ''' Returns True only when at least one voucher row is loaded; vhno 0 lists every matching
    ''' voucher, otherwise only that voucher number, which is then ticked and its items loaded.
    ''' </summary>
    Private Function GetRefVouchers(Optional vhno As Integer = 0) As Boolean
        GetRefVouchers = False
        Dim vTable As DataTable, vSql As String
        Dim vcnt As Integer

        vTable = New DataTable
        vcnt = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' With txt_bill.Tag at 0 only rows with TAKACLEARED '0' qualify; a nonzero Tag also
            ' admits vouchers linked through BTRANS to that bill id, so vouchers already taken
            ' into the current bill still appear. The LEFT JOIN keeps vouchers whose menu type has
            ' no MENUMASTER row, labelled 'MENU NOT FOUND'.
            vSql = "SELECT BILLMASTER.VOUCHERNO AS VH_NO, BILLMASTER.BILLDATE AS CH_DATE," &
                         "BILLMASTER.BILL AS CHALLAN, ACCOUNTMASTER.ACNAME AS PARTY,BILLMASTER.CHALLN AS PARTY_CH," &
                         "BILLMASTER.TRNASID AS BILL_ID, IFNULL(MENUMASTER.MENUDESC,'MENU NOT FOUND') AS MENU_NAME," &
                         "BILLMASTER.MENUTYPE AS MENU_TYPE" &
                         " FROM BILLMASTER INNER JOIN ACCOUNTMASTER ON (BILLMASTER.ACTRNASID=ACCOUNTMASTER.TRNASID)" &
                         " LEFT JOIN MENUMASTER ON (BILLMASTER.MENUTYPE=MENUMASTER.MENUTYPE)" &
                         " WHERE " & IIf(vhno = 0, "", "BILLMASTER.VOUCHERNO=@vhno AND ") &
                         " (BILLMASTER.MNUACTRANSID = @refaccount ) AND " &
                         IIf(Val(txt_bill.Tag) = 0, " (BILLMASTER.TAKACLEARED = '0') ",
                             "((BILLMASTER.TAKACLEARED = '0') OR BILLMASTER.TRNASID IN " &
                             "(SELECT A.TRNASID FROM BILLMASTER A LEFT JOIN BTRANS B " &
                             "ON A.TRNASID = B.PUR_BILL_ID WHERE B.BILLTRANSID= " &
                             "@billtransid )) ") &
                        "ORDER BY BILLMASTER.BILLDATE;"

            Using vAdapter As New MySqlDataAdapter(vSql, CONN)
                ' All three parameters are added even when the SQL text leaves out @vhno or
                ' @billtransid.
                vAdapter.SelectCommand.Parameters.AddWithValue("@vhno", vhno)
                vAdapter.SelectCommand.Parameters.AddWithValue("@refaccount", REF_ACCOUNT)
                vAdapter.SelectCommand.Parameters.AddWithValue("@billtransid", Val(txt_bill.Tag))
                vAdapter.Fill(vTable)
            End Using
            ' Clears earlier results, then adds one grid row per table row; vcnt starts filling at
            ' row 1 because row 0 is the header.
            flx_inw_vhers.Rows.Count = 1
            If vTable.Rows.Count > 0 Then
                With flx_inw_vhers
                    .Rows.Count += vTable.Rows.Count
                    .Redraw = False
                    For Each Data As DataRow In vTable.Rows
                        vcnt = vcnt + 1
                        ' The running count is zero-padded to three digits, e.g. 7 shows as "007".
                        .Item(vcnt, grdcol.SRNO) = Format(vcnt, "000")
                        .Item(vcnt, grdcol.CHALLNNO) = Data.Item("CHALLAN")
                        ' Keeps the first ten characters of the date's text form.
                        .Item(vcnt, grdcol.CHDATE) = Mid(Data.Item("CH_DATE"), 1, 10)
                        .Item(vcnt, grdcol.BILL_ID) = Data.Item("BILL_ID")
                        .Item(vcnt, grdcol.VOUHCER) = Data.Item("VH_NO")
                        .Item(vcnt, grdcol.MENU) = Data.Item("MENU_NAME")
                        .Item(vcnt, grdcol.PATYNAME) = Data.Item("PARTY")
                    Next
                    .Redraw = True
                    If vhno > 0 Then
                        ' Looks for an exact, case-insensitive match in the voucher column from
                        ' row 1 without wrapping; a miss returns -1 and the tick is skipped.
                        Dim CUR_ROW As Integer = .FindRow(vhno.ToString, 1, grdcol.VOUHCER, False, True, False)
                        If CUR_ROW > 0 Then
                            .Row = CUR_ROW : .TopRow = CUR_ROW

                            .SetCellCheck(CUR_ROW, grdcol.SEL, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            ' The row's hidden bill id and the requested voucher number are passed
                            ' on to load that voucher's items.
                            GetVoucherItems(CInt(Val(.GetDataDisplay(CUR_ROW, grdcol.BILL_ID))), vhno)
                        End If
                    End If
                End With
                GetRefVouchers = True
            Else
                GetRefVouchers = False
                ' The message depends on whether a specific voucher number was requested.
                If vhno = 0 Then
                    System.Windows.Forms.MessageBox.Show("There are no pending vouchers.", My.Application.Info.Title,
                                                         System.Windows.Forms.MessageBoxButtons.OK,
                                                         System.Windows.Forms.MessageBoxIcon.Information)
                Else
                    System.Windows.Forms.MessageBox.Show("Referred Voucher does not exist.", My.Application.Info.Title,
                                                         System.Windows.Forms.MessageBoxButtons.OK,
                                                         System.Windows.Forms.MessageBoxIcon.Information)

                End If

            End If
        Catch ex As Exception
            ' Any failure is reported through Exceptions and returns False, so ShowVoucherLister
            ' does not make the panel visible.
            GetRefVouchers = False
            Exceptions(ex.Message, "GetRefVouchers")
        Finally
            ' Runs on every path, undoing the wait cursor set at the start.
            vTable.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' ll_select is disabled first and re-enabled only after a successful load, from
    ''' IsItemSelected; on a failed load the panel's visibility is left unchanged.
    ''' </summary>
    Private Sub ShowVoucherLister(mShow As Boolean, Optional vhno As Integer = 0)
        Try
            ll_select.Enabled = False
            If mShow Then
                gp_vhlister.BringToFront()
                flx_inw_vhers.Rows.Count = 1 : flx_inw_items.Rows.Count = 1
                If GetRefVouchers(vhno) Then
                    gp_vhlister.Visible = True
                    ll_select.Enabled = IsItemSelected()
                    flx_inw_vhers.Focus()
                End If
            Else
                gp_vhlister.SendToBack() : gp_vhlister.Visible = False
                txt_ref_vhno.Focus()
            End If
            ' Each other group box gets the opposite of the panel's visibility, so while the
            ' lister is open only it takes input.
            ProGroupBox.Enabled = Not gp_vhlister.Visible

            VoucherHeaderGroupBox.Enabled = Not gp_vhlister.Visible
            gp_chlan.Enabled = Not gp_vhlister.Visible
            gp_entry.Enabled = Not gp_vhlister.Visible
            gp_ref_vhers.Enabled = Not gp_vhlister.Visible
            ControlsGroupBox.Enabled = Not gp_vhlister.Visible
            gp_despatch.Enabled = Not gp_vhlister.Visible
            gp_addless.Enabled = Not gp_vhlister.Visible
            gp_trans.Enabled = Not gp_vhlister.Visible
            gp_notes.Enabled = Not gp_vhlister.Visible

        Catch ex As Exception
            Exceptions(ex.Message, "ShowVoucherLister")
        End Try
    End Sub

    Private Sub ll_ref_vh_lister_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_ref_vh_lister.LinkClicked
        ShowVoucherLister(True)
    End Sub

    Private Sub ll_cancel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_cancel.LinkClicked
        ShowVoucherLister(False)
    End Sub

    ''' <summary>
    ''' Replaces all of flx_Entry with the ticked item rows; the row count comes from
    ''' GetToatlItemSelected, which must match the number of ticked sel rows for the loop to fill
    ''' each row once.
    ''' </summary>
    Private Sub SelectVhItems()
        Dim vcntrl_index As Integer = 0, vTotalColWidth As Integer, vTotalColWidth2 As Integer
        Try
            With flx_Entry
                .Rows.Count = 1 : .Redraw = False : .Rows.Count = GetToatlItemSelected() + 1
                For vTotalColWidth2 = 1 To flx_inw_items.Rows.Count - 1
                    If flx_inw_items.GetCellCheck(vTotalColWidth2, flx_inw_items.Cols("sel").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        vcntrl_index = vcntrl_index + 1
                        ' Starts at 1, passing over the fixed column 0, and copies display text by
                        ' column name only where SearchColumns returns True.
                        For vTotalColWidth = 1 To flx_inw_items.Cols.Count - 1
                            If SearchColumns(flx_inw_items.Cols(vTotalColWidth).Name) Then
                                .Item(vcntrl_index, flx_inw_items.Cols(vTotalColWidth).Name) = flx_inw_items.GetDataDisplay(vTotalColWidth2, flx_inw_items.Cols(vTotalColWidth).Name)
                            End If
                        Next
                        ' Each row is evaluated right after its cells are filled.
                        EvaluatateFormulaAndTotals(vcntrl_index)
                    End If
                Next
                SetGrdSrNos(flx_Entry)
                ' Closing the lister re-enables the form before focus moves into flx_Entry.
                ShowVoucherLister(False)
                If .Rows.Count > 1 Then
                    ' If both columns exist, conqty wins because it is set last.
                    If SearchColumns("conpcs") Then .Col = .Cols("conpcs").Index
                    If SearchColumns("conqty") Then .Col = .Cols("conqty").Index
                    .Row = 1
                    .Select()
                End If

                .Redraw = True
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SelectVhItems")
        End Try
    End Sub

    Private Sub ll_select_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_select.LinkClicked
        SelectVhItems()
    End Sub

    Private Sub flx_inw_vhers_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_vhers.AfterEdit
        With flx_inw_vhers
            ' Ticking a voucher loads its item lines into the item grid; unticking removes the
            ' lines of that bill id.
            If e.Col = grdcol.SEL Then

                If .GetCellCheck(e.Row, grdcol.SEL) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    GetVoucherItems(CInt(Val(.GetDataDisplay(e.Row, grdcol.BILL_ID))))
                Else
                    RemovevhListerItems(CInt(Val(.GetDataDisplay(e.Row, grdcol.BILL_ID))))
                End If
            End If
        End With
    End Sub

    Private Sub flx_inw_vhers_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_vhers.BeforeEdit
        ' An edit in any other column is cancelled and the cursor is moved to SEL, so only the
        ' tick box can be edited.
        If e.Col <> grdcol.SEL Then
            flx_inw_vhers.Col = grdcol.SEL : e.Cancel = True
        End If
    End Sub
End Class
