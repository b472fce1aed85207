Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

' The event handlers of the form and its controls that none of its pieces declared: the form's
' Load, Enter and keys, the navigation and print buttons, the head boxes, the entry, misc and
' add/less grids (as the sale return, salereturnfrm, handles the same controls) and the window of
' pending orders of the reference account (flx_purbills with the order lines in flx_taka_Entry).
Partial Public Class saleordercatlog

    Private _orderListMouseDown As Boolean
    Private _orderListMousePos As Point

#Region "Form"
    Private Sub saleordercatlog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        RefreshExistedBills()
    End Sub

    ''' <summary>Coming back to the form refreshes the item list.</summary>
    Private Sub saleordercatlog_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        RefreshAllData(EumRefresh.ItemList)
    End Sub

    ''' <summary>F9 closes the form; Ctrl+S saves and Ctrl+P prints as their buttons do.</summary>
    Private Sub saleordercatlog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 AndAlso Not e.Control AndAlso Not e.Shift AndAlso Not e.Alt Then
            Me.Close()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S AndAlso btn_Save.Enabled Then
            e.SuppressKeyPress = True
            btn_Save.PerformClick()
        ElseIf e.Control AndAlso e.KeyCode = Keys.P AndAlso btn_Print.Enabled Then
            e.SuppressKeyPress = True
            btn_Print.PerformClick()
        End If
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Next.Click
        MoveNext()
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Previous.Click
        MovePrevious()
    End Sub

    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Print.Click
        PrintCall(CInt(Val(txt_Bill.Tag)), False)
    End Sub
#End Region

#Region "Head"
    ''' <summary>Enter moves on to the next box.</summary>
    Private Sub txt_Account_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Account.KeyPress, txt_MainAc.KeyPress, txt_delivery.KeyPress, txt_pslipno.KeyPress, CMB_RATE_LVL.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Account_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Account.LostFocus, txt_MainAc.LostFocus
        ShowAccountInf(False, 0)
    End Sub

    ''' <summary>The catalogue pieces and quantity take digits and one decimal point; Enter moves on.</summary>
    Private Sub TXT_PCS_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_PCS.KeyPress, TXT_QTY.KeyPress
        Dim box As TextBox = CType(sender, TextBox)
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        ElseIf Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse (e.KeyChar = "."c AndAlso box Is TXT_QTY AndAlso Not box.Text.Contains("."))) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>Leaving the catalogue pieces or quantity writes them as numbers (pieces whole, quantity in the company's decimals).</summary>
    Private Sub TXT_PCS_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TXT_PCS.Leave, TXT_QTY.Leave
        If sender Is TXT_PCS Then
            TXT_PCS.Text = CInt(Val(TXT_PCS.Text)).ToString
        Else
            TXT_QTY.Text = Val(TXT_QTY.Text).ToString(COMPANY_DESIMALS_FORMAT)
        End If
    End Sub

    ''' <summary>Another rate level prices the order's lines again (an order without lines has nothing to price).</summary>
    Private Sub CMB_RATE_LVL_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_RATE_LVL.SelectedIndexChanged
        If LOADING Then Exit Sub
        Dim priced As Boolean = False
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            If Val(flx_Entry.GetDataDisplay(r, "ITEMCODE")) > 0 Then EvaluatateFormulaAndTotals(r) : priced = True
        Next
        If priced Then CalculateNETAmount(True)
    End Sub
#End Region

#Region "Entry, misc and add/less grids"
    ''' <summary>An edited line is worked out again, with the net amount; the cursor moves to the next editable column.</summary>
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.AfterEdit
        Try
            If e.Row < 1 Then Exit Sub
            EvaluatateFormulaAndTotals(e.Row)
            CalculateNETAmount(True)
        Catch ex As Exception
            Exceptions(ex.Message, "flx_Entry_AfterEdit")
        End Try
    End Sub

    ''' <summary>Enter steps to the next editable column, and past the last one to the next line (a new one after the last).</summary>
    Private Sub flx_Entry_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles flx_Entry.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        With flx_Entry
            If .Row < .Rows.Fixed Then Exit Sub
            Dim icol As Integer = FindNextEditableCol(flx_Entry, .Row, .Col)
            If icol >= 0 Then
                .Col = icol
            ElseIf .Row < .Rows.Count - 1 Then
                .Row += 1
                FocusToColumn()
            Else
                InsertNewRowAtLast(flx_Entry)
            End If
        End With
    End Sub

    ''' <summary>Only the value column of the misc grid is typed in.</summary>
    Private Sub flx_Misc_Defalt_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc_Defalt.BeforeEdit
        If e.Col <> 1 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' The broker (row 0) and delivery account (row 4) chosen keep their account id in the row's
    ''' UserData; after the last row focus goes to Save, otherwise to the next row.
    ''' </summary>
    Private Sub flx_Misc_Defalt_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Misc_Defalt.AfterEdit
        With flx_Misc_Defalt
            Try
                If e.Row = 0 Then
                    .Rows(0).UserData = GetBrokerID(.GetDataDisplay(0, 1))
                ElseIf e.Row = 4 Then
                    Dim id As Object = Nothing
                    Using cmd As New MySqlCommand("select trnasid from accountmaster where (acname=@n) limit 1;", conn)
                        cmd.Parameters.AddWithValue("@n", .GetDataDisplay(4, 1).Trim)
                        id = cmd.ExecuteScalar()
                    End Using
                    .Rows(4).UserData = CInt(Val("" & id))
                End If
                If e.Row >= .Rows.Count - 1 Then
                    btn_Save.Focus()
                Else
                    .Row = e.Row + 1
                End If
            Catch ex As Exception
                Exceptions(ex.Message, "flx_Misc_Defalt_AfterEdit")
            End Try
        End With
    End Sub

    ''' <summary>Delete clears a misc value (and the account kept with it); Escape goes to Save.</summary>
    Private Sub flx_Misc_Defalt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_Misc_Defalt.KeyDown
        With flx_Misc_Defalt
            If e.KeyCode = Keys.Delete AndAlso .Col = 1 AndAlso .Row >= 0 Then
                .Item(.Row, 1) = If(.Row = 2 OrElse .Row = 3, CObj(0), "")
                .Rows(.Row).UserData = 0
            ElseIf e.KeyCode = Keys.Escape Then
                btn_Save.Focus()
            End If
        End With
    End Sub

    Private Sub mitm_InsertLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_InsertLast.Click
        InsertNewRowAtLast(flx_AddLess)
    End Sub

    Private Sub mitm_Inserthere_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Inserthere.Click
        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
    End Sub

    Private Sub mitm_Removerow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Removerow.Click
        RemoveSelectedRows(flx_AddLess)
        CalculateNETAmount(True)
    End Sub
#End Region

#Region "Pending orders window"
    Private Sub lnklbl_msg_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnklbl_msg.LinkClicked
        ShowOrderListWindow(True)
    End Sub

    Private Sub btn_o_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_o_close.Click
        ShowOrderListWindow(False)
    End Sub

    ''' <summary>The window is dragged by its panel or its title.</summary>
    Private Sub pnl_odr_lst_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_odr_lst.MouseDown, pnl_title.MouseDown
        _orderListMouseDown = True
        _orderListMousePos = New Point(e.X, e.Y)
    End Sub

    Private Sub pnl_odr_lst_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_odr_lst.MouseMove, pnl_title.MouseMove
        If Not _orderListMouseDown Then Exit Sub
        Dim p As Point = CType(sender, Control).PointToScreen(New Point(e.X - _orderListMousePos.X, e.Y - _orderListMousePos.Y))
        If sender Is pnl_title Then p.Offset(-pnl_title.Left, -pnl_title.Top)
        pnl_odr_lst.Location = Me.PointToClient(p)
    End Sub

    Private Sub pnl_odr_lst_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_odr_lst.MouseUp, pnl_title.MouseUp
        _orderListMouseDown = False
    End Sub

    ''' <summary>Only the select box of an order is ticked; the other columns are read only.</summary>
    Private Sub flx_purbills_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_purbills.BeforeEdit
        If e.Col <> grdOrderVh.selects Then e.Cancel = True
    End Sub

    ''' <summary>Ticking an order lists its lines below; unticking takes them away.</summary>
    Private Sub flx_purbills_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_purbills.AfterEdit
        If e.Col <> grdOrderVh.selects OrElse e.Row < 1 Then Exit Sub
        Dim billid As Integer = CInt(Val(flx_purbills.GetDataDisplay(e.Row, grdOrderVh.billid)))
        If flx_purbills.GetCellCheck(e.Row, grdOrderVh.selects) = CheckEnum.Checked Then
            LoadOrderLines(billid, flx_purbills.GetDataDisplay(e.Row, grdOrderVh.challan))
        Else
            For r As Integer = flx_taka_Entry.Rows.Count - 1 To 1 Step -1
                If Val(flx_taka_Entry.GetDataDisplay(r, grdOrderitem.billid)) = billid Then flx_taka_Entry.Rows.Remove(r)
            Next
        End If
        SetItemsSerials()
    End Sub

    ''' <summary>
    ''' The lines of the order billid (from the table the menu reads, ctrans unless set) into the
    ''' order line grid, ticked, with their ordered pieces and quantity to take.
    ''' </summary>
    Private Sub LoadOrderLines(ByVal billid As Integer, ByVal order As String)
        Try
            Dim table As String = If(DATA_GETTING_TABLE.Trim.ToUpper = "BTRANS", "btrans", "ctrans")
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter("select t.trnasid, t.itemcode, ifnull(i.itemname, t.desc1) as itemname, t.pcs, t.qty, t.rate, t.per, t.cut from " & table & " t left join itemmaster i on (i.trnasid=t.itemcode) where (t.billtransid=@b) order by t.srno;", conn)
                da.SelectCommand.Parameters.AddWithValue("@b", billid)
                da.Fill(dt)
            End Using
            With flx_taka_Entry
                For Each dr As DataRow In dt.Rows
                    Dim r As Integer = .Rows.Add().Index
                    .SetCellCheck(r, grdOrderitem.selects, CheckEnum.Checked)
                    .Item(r, grdOrderitem.challan) = order
                    .Item(r, grdOrderitem.items) = dr("itemname")
                    .Item(r, grdOrderitem.billid) = billid
                    .Item(r, grdOrderitem.uid) = dr("trnasid")
                    .Item(r, grdOrderitem.bpcs) = Val("" & dr("pcs"))
                    .Item(r, grdOrderitem.bqty) = Val("" & dr("qty"))
                    .Item(r, grdOrderitem.pcs) = Val("" & dr("pcs"))
                    .Item(r, grdOrderitem.qty) = Val("" & dr("qty"))
                    .Item(r, grdOrderitem.rate) = Val("" & dr("rate"))
                    .Item(r, grdOrderitem.itemcode) = dr("itemcode")
                    .Item(r, grdOrderitem.PER) = dr("per")
                    .Item(r, grdOrderitem.CUT) = dr("cut")
                    .Item(r, grdOrderitem.PUR_BILL_ID) = billid
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadOrderLines")
        End Try
    End Sub

    ''' <summary>Only the select box, pieces and quantity of an order line are typed in.</summary>
    Private Sub flx_taka_Entry_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_taka_Entry.BeforeEdit
        If e.Col <> grdOrderitem.selects AndAlso e.Col <> grdOrderitem.pcs AndAlso e.Col <> grdOrderitem.qty Then e.Cancel = True
    End Sub

    ''' <summary>A line cannot take more pieces or quantity than was ordered.</summary>
    Private Sub flx_taka_Entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_taka_Entry.AfterEdit
        With flx_taka_Entry
            If e.Col = grdOrderitem.pcs AndAlso Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, grdOrderitem.bpcs)) Then
                .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, grdOrderitem.bpcs))
            ElseIf e.Col = grdOrderitem.qty AndAlso Val(.GetDataDisplay(e.Row, e.Col)) > Val(.GetDataDisplay(e.Row, grdOrderitem.bqty)) Then
                .Item(e.Row, e.Col) = Val(.GetDataDisplay(e.Row, grdOrderitem.bqty))
            End If
        End With
    End Sub

    ''' <summary>
    ''' The ticked order lines become lines of this entry (item, pieces, quantity, rate, unit, cut
    ''' and the order they came from, where the entry grid has such columns); the window
    ''' closes and the amounts are worked out.
    ''' </summary>
    Private Sub btn_o_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_o_ok.Click
        Try
            Dim map As String()() = {New String() {"desc1", CStr(grdOrderitem.items)}, New String() {"itemcode", CStr(grdOrderitem.itemcode)},
                                     New String() {"pcs", CStr(grdOrderitem.pcs)}, New String() {"qty", CStr(grdOrderitem.qty)},
                                     New String() {"rate", CStr(grdOrderitem.rate)}, New String() {"per", CStr(grdOrderitem.PER)},
                                     New String() {"cut", CStr(grdOrderitem.CUT)}, New String() {"colorcode", CStr(grdOrderitem.COLORCODE)},
                                     New String() {"uid", CStr(grdOrderitem.uid)}, New String() {"pur_bill_id", CStr(grdOrderitem.PUR_BILL_ID)}}
            With flx_Entry
                ' A blank last line is filled first instead of adding another after it.
                Dim r As Integer = .Rows.Count - 1
                If r < 1 OrElse Val(.GetDataDisplay(r, "ITEMCODE")) > 0 Then r = -1
                For t As Integer = 1 To flx_taka_Entry.Rows.Count - 1
                    If flx_taka_Entry.GetCellCheck(t, grdOrderitem.selects) <> CheckEnum.Checked Then Continue For
                    If r < 0 Then r = .Rows.Add().Index
                    For Each m As String() In map
                        Dim c As Integer = FindColumn(m(0))
                        If c >= 0 Then .Item(r, c) = flx_taka_Entry.Item(t, CInt(m(1)))
                    Next
                    EvaluatateFormulaAndTotals(r)
                    r = -1
                Next
            End With
            SetGrdSrNos(flx_Entry)
            ShowOrderListWindow(False)
            CalculateNETAmount(True)
            FocusToColumn()
        Catch ex As Exception
            Exceptions(ex.Message, "btn_o_ok_Click")
        End Try
    End Sub
#End Region

End Class
