Imports System.ComponentModel
Imports MySql.Data.MySqlClient

''' <summary>
''' Handlers of hndwinwardform named in EVENTS.md that the checkout lacks: the pending voucher
''' lister (search, selection), the item name editor of the entry grid and the party boxes.
''' </summary>
Partial Public Class hndwinwardform

    ''' <summary>Hides the lister rows whose challan and design do not contain the search texts.</summary>
    Private Sub TXT_SRCH_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TXT_SRCH_CHALN.TextChanged, TXT_SRCH_DESG.TextChanged
        Dim ch As String = TXT_SRCH_CHALN.Text.Trim.ToUpper, ds As String = TXT_SRCH_DESG.Text.Trim.ToUpper
        For r As Integer = flx_inw_vhers.Rows.Fixed To flx_inw_vhers.Rows.Count - 1
            flx_inw_vhers.Rows(r).Visible = flx_inw_vhers.GetDataDisplay(r, grdcol.CHALLNNO).ToUpper.Contains(ch) AndAlso
                                            flx_inw_vhers.GetDataDisplay(r, grdcol.DESIGN).ToUpper.Contains(ds)
        Next
    End Sub

    Private Sub TXT_SRCH_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_SRCH_CHALN.KeyPress, TXT_SRCH_DESG.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            flx_inw_vhers.Focus()
        End If
    End Sub

    ''' <summary>Only the Select column of the voucher lister is editable.</summary>
    Private Sub flx_inw_vhers_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_vhers.BeforeEdit
        e.Cancel = (e.Col <> grdcol.SEL)
    End Sub

    Private Shared Function IsChecked(ByVal v As Object) As Boolean
        If v Is Nothing OrElse IsDBNull(v) Then Return False
        Return CStr(v).Trim.ToUpper = "TRUE" OrElse Val(v) <> 0
    End Function

    ''' <summary>
    ''' A voucher (un)checked in the lister: the item lister is filled again with the items of all
    ''' checked vouchers (rows of the read table by BILLTRANSID, the voucher's id as PUR_BILL_ID),
    ''' each item checked.
    ''' </summary>
    Private Sub flx_inw_vhers_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_vhers.AfterEdit
        Try
            flx_inw_items.Rows.Count = 1
            Dim selCol As Integer = flx_inw_items.Cols("SEL").Index
            For r As Integer = flx_inw_vhers.Rows.Fixed To flx_inw_vhers.Rows.Count - 1
                If IsChecked(flx_inw_vhers.Item(r, grdcol.SEL)) Then
                    Dim items As New DataTable
                    Using da As New MySqlDataAdapter("SELECT T.BILLTRANSID AS PUR_BILL_ID, T.* FROM " & IIf(_READ_TABLE = "BTRANS", "btrans", "ctrans").ToString & " T WHERE BILLTRANSID=@id", CONN)
                        da.SelectCommand.Parameters.AddWithValue("@id", CInt(Val(flx_inw_vhers.Item(r, grdcol.BILL_ID))))
                        da.Fill(items)
                    End Using
                    For Each ir As DataRow In items.Rows
                        Dim nr As Integer = flx_inw_items.Rows.Add().Index
                        flx_inw_items.Item(nr, selCol) = True
                        For c As Integer = 0 To flx_inw_items.Cols.Count - 1
                            If c <> selCol AndAlso items.Columns.Contains(flx_inw_items.Cols(c).Name) Then flx_inw_items.Item(nr, c) = ir(flx_inw_items.Cols(c).Name)
                        Next
                    Next
                End If
            Next
            ll_select.Enabled = flx_inw_items.Rows.Count > 1
        Catch ex As Exception
            Exceptions(ex.Message, "flx_inw_vhers_AfterEdit")
        End Try
    End Sub

    ''' <summary>Select stays enabled while at least one item of the lister is checked.</summary>
    Private Sub flx_inw_items_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_items.AfterEdit
        Dim selCol As Integer = flx_inw_items.Cols("SEL").Index
        ll_select.Enabled = False
        For r As Integer = 1 To flx_inw_items.Rows.Count - 1
            If IsChecked(flx_inw_items.Item(r, selCol)) Then ll_select.Enabled = True : Exit For
        Next
    End Sub

    ''' <summary>The add/less grid always offers a row to type in.</summary>
    Private Sub flx_AddLess_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles flx_AddLess.Enter
        If flx_AddLess.Rows.Count <= flx_AddLess.Rows.Fixed Then InsertNewRowAtLast(flx_AddLess)
    End Sub

    ''' <summary>A box cleared by the user no longer keeps the id of the account it showed.</summary>
    Private Sub txt_Party_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_broker.TextChanged, txt_delivto.TextChanged
        If CType(sender, TextBox).Text.Trim.Length = 0 Then CType(sender, TextBox).Tag = 0
    End Sub

    ''' <summary>A reference voucher number opens the pending voucher lister.</summary>
    Private Sub txt_ref_vhno_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_ref_vhno.Validating
        If Val(txt_ref_vhno.Text) > 0 AndAlso REF_ACCOUNT > 0 Then ShowVoucherLister(True, False, True, "")
    End Sub

#Region "Item name editor of the entry grid"
    ' As the twin handwork outward's (067 hndwoutform): the item list is filled once (RefreshItemList)
    ' and stays disabled; the editor keeps the focus, typing finds the item in the list, Up and Down
    ' move in it, Enter takes the item into the line (SelectItem), Escape and leaving close it.
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.Enter
        If txt_GrdEditor.TextLength > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub

    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.TextChanged
        If txt_GrdEditor.Text.Trim.Length <= 0 Then Exit Sub
        With txt_GrdEditor
            ' A leading comma searches the code column (1), plain text the item name (0); text that
            ' matches nothing loses its last character.
            If Mid(.Text.Trim, 1, 1) = "," Then
                If flx_ItemList.Visible = False Then ShowItemLister(True)
                flx_ItemList.Row = flx_ItemList.FindRow(.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                If flx_ItemList.Row < 0 Then
                    .Text = Mid(.Text, 1, .Text.Length - 1)
                    .SelectionStart = .Text.Length
                Else
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            Else
                If flx_ItemList.Visible = False Then ShowItemLister(True)
                flx_ItemList.Row = flx_ItemList.FindRow(.Text, 1, 0, False, False, False)
                If flx_ItemList.Row < 0 Then
                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) = 0 Then
                        .Text = Mid(.Text, 1, .Text.Length - 1)
                        .SelectionStart = .Text.Length
                    End If
                Else
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            End If
        End With
    End Sub

    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_ItemList.Row > 1 Then flx_ItemList.Row -= 1
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then flx_ItemList.Row += 1
            Case Keys.Enter
                If flx_ItemList.Row > 0 Then
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                        SelectItem()
                    Else
                        e.Handled = True
                        ShowItemLister(True)
                    End If
                End If
            Case Keys.PageDown
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>Shows the item list under the current cell of the item column (half the grid high), or hides it.</summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                pnl_ItemList.Height = flx_Entry.Height / 2
                With flx_Entry
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + 4 + .GetCellRect(.Row, .Col).Height
                    pnl_ItemList.Left = .Cols.Item("desc1").Left + .Left + gp_entry.Left
                End With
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

    ''' <summary>Takes the item of the list's current row into the current line of the entry grid.</summary>
    Private Sub SelectItem()
        Try
            With flx_ItemList
                If .Rows.Count < 1 Then Exit Sub
                Dim prevItemCode As Double = Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode"))
                For i As Integer = 0 To flx_Entry.Cols.Count - 1
                    Select Case flx_Entry.Cols(i).Name.ToUpper
                        Case "desc1".ToUpper
                            txt_GrdEditor.Text = .Item(.Row, "ItemName")
                            flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                        Case "desc2".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                        Case "RateIncVat".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                        Case "VATPercentage".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.000")
                        Case "Rate".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "Rate") = GetLastRate(.Item(.Row, "TrnasID"), .Item(.Row, "SaleRate"))
                        Case "ItemCode".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                        Case "cut".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                        Case "per".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                        Case "itcode".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(.Row, "code")
                        Case "pack".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "pack") = .Item(.Row, "pack")
                        Case "BATCHNO"
                            flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")
                        Case "HSNCODE"
                            flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")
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
                    End Select
                Next
                Select Case Mid(.Item(.Row, "per"), 1, 1).ToUpper
                    Case "P"
                        If Not FindColumn("PCS") < 0 Then
                            If prevItemCode = 0 Then flx_Entry.Item(flx_Entry.Row, FindColumn("PCS")) = .Item(.Row, "pack")
                        End If
                    Case Else
                        If prevItemCode = 0 Then flx_Entry.Item(flx_Entry.Row, FindColumn("QTY")) = .Item(.Row, "pack")
                End Select
                If SearchColumns("DESG") Then flx_Entry.Item(flx_Entry.Row, "DESG") = TXT_LOT_DESG.Text
                If SearchColumns("LOTNO") Then flx_Entry.Item(flx_Entry.Row, "LOTNO") = TXT_LOT_DESG.Text
                ShowItemLister(False)
                flx_Entry.Focus()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub

    ''' <summary>
    ''' The newest rate above zero of the item on a handwork outward bill (menu types 5201-5299) of
    ''' the party in txt_Account; the item's list rate when there is none.
    ''' </summary>
    Private Function GetLastRate(ByVal itemcode As Integer, ByVal currentrate As Double) As Double
        Dim pRate As Double = currentrate
        Try
            Using cmd As New MySqlCommand("select btrans.`RATE` from billmaster left join btrans on (btrans.`BILLTRANSID`=billmaster.`TrnasID`) where (btrans.`ITEMCODE`=@item) and (billmaster.`MenuType` between 5201 and 5299) and (btrans.`RATE`>0) and (billmaster.`AcTrnasID`=@ac) order by billmaster.`BillDate` desc limit 1;", CONN)
                cmd.Parameters.AddWithValue("@item", itemcode)
                cmd.Parameters.AddWithValue("@ac", CInt(Val(txt_Account.Tag)))
                Dim r As Object = cmd.ExecuteScalar()
                If r IsNot Nothing AndAlso Not IsDBNull(r) Then pRate = CDbl(r)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetLastRate")
        End Try
        Return pRate
    End Function
#End Region
End Class
