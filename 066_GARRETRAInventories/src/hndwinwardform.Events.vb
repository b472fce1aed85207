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
    ''' checked vouchers (rows of the read table by BILLTRANSID), each item checked.
    ''' </summary>
    Private Sub flx_inw_vhers_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_vhers.AfterEdit
        Try
            flx_inw_items.Rows.Count = 1
            Dim selCol As Integer = flx_inw_items.Cols("SEL").Index
            For r As Integer = flx_inw_vhers.Rows.Fixed To flx_inw_vhers.Rows.Count - 1
                If IsChecked(flx_inw_vhers.Item(r, grdcol.SEL)) Then
                    Dim items As New DataTable
                    Using da As New MySqlDataAdapter("SELECT * FROM " & IIf(_READ_TABLE = "BTRANS", "btrans", "ctrans").ToString & " WHERE BILLTRANSID=@id", CONN)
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
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.Enter
        txt_GrdEditor.SelectAll()
    End Sub

    ''' <summary>Typing refreshes and shows the item list under the editor.</summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.TextChanged
        If LOADING OrElse Not txt_GrdEditor.Focused Then Exit Sub
        RefreshItemList()
        pnl_ItemList.Visible = True
        pnl_ItemList.BringToFront()
    End Sub

    ''' <summary>Down moves into the item list, Escape closes it.</summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_GrdEditor.KeyDown
        If e.KeyCode = Keys.Down AndAlso pnl_ItemList.Visible Then
            e.Handled = True
            flx_ItemList.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            pnl_ItemList.Visible = False
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.Leave
        If Not flx_ItemList.Focused Then pnl_ItemList.Visible = False
    End Sub
#End Region
End Class
