Imports C1.Win.C1FlexGrid

' The event handlers of the form's controls that none of its pieces declared, written as its
' twin, the garment sales order screen (SalesOrderEntryForm), and the catalogue sales order
' (saleordercatlog) handle the same controls.
Partial Public Class porderform

    ''' <summary>
    ''' Ticking the post-in-accounts box, choosing a description or changing a rate or base amount
    ''' works the add/less rows and the net amount out again. A rate must be above zero, and a
    ''' percentage at most 100.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 OrElse e.Row = 0 Then Exit Sub
                Select Case e.Col
                    Case flxALCols.Description
                        If ("" & .Item(e.Row, e.Col)).Trim.Length = 0 Then
                            MessageBox.Show("Invalid Add/Less Description.  Refer from listed Descriptions only.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                        If CheckDuplicateALDesc(.Item(e.Row, e.Col).ToString, e.Row) = False Then
                            SearchAddLessDescription(.Item(e.Row, e.Col).ToString, e.Row)
                        End If
                    Case flxALCols.RateAmount
                        If Val("" & .Item(e.Row, e.Col)) <= 0 Then
                            MessageBox.Show("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If ("" & .Item(e.Row, flxALCols.Kind)).ToUpper = "PERCENTAGE" AndAlso Val("" & .Item(e.Row, e.Col)) > 100 Then
                            .Item(e.Row, e.Col) = 0
                            MessageBox.Show("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Case flxALCols.PostInAC, flxALCols.OnAmount
                    Case Else
                        Exit Sub
                End Select
                If CalculateNETAmount(True) = False Then .Col = flxALCols.Description
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "flx_AddLess_AfterEdit")
        End Try
    End Sub

    ''' <summary>Ticking lines of the referenced voucher makes the select link usable.</summary>
    Private Sub flx_inw_items_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_inw_items.AfterEdit
        If flx_inw_items.Cols(e.Col).Name.ToUpper = "SEL" Then ll_select.Enabled = IsItemSelected()
    End Sub

    ''' <summary>The chosen haste or transporter keeps its master id in the box's Tag.</summary>
    Private Sub cmb_haste_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_haste.SelectedIndexChanged, cmb_transport.SelectedIndexChanged
        Dim cmb As ComboBox = CType(sender, ComboBox)
        If TypeOf cmb.SelectedItem Is ItemData1 Then cmb.Tag = CType(cmb.SelectedItem, ItemData1).ItemDataID
    End Sub

    ''' <summary>Enter moves on; Delete on the whole text empties the box.</summary>
    Private Sub cmb_haste_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_haste.KeyDown, cmb_transport.KeyDown
        Dim cmb As ComboBox = CType(sender, ComboBox)
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = Keys.Delete AndAlso cmb.SelectionLength = cmb.Text.Length Then
            cmb.SelectedIndex = -1 : cmb.Text = "" : cmb.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the next box; the number boxes (cases, dhara, pay days, freight, weight)
    ''' take only digits and one decimal point.
    ''' </summary>
    Private Sub txt_lrno_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_lrno.KeyPress, txt_case_no.KeyPress, txt_cases.KeyPress, txt_weight.KeyPress,
                                   txt_freight.KeyPress, txt_desti.KeyPress, txt_dhara.KeyPress, txt_pdays.KeyPress, txt_remarks.KeyPress, txt_delivto.KeyPress, txt_broker.KeyPress, txt_msk_lrdate.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
            Exit Sub
        End If
        If sender Is txt_cases OrElse sender Is txt_dhara OrElse sender Is txt_pdays OrElse sender Is txt_freight OrElse sender Is txt_weight Then
            Dim box As TextBox = CType(sender, TextBox)
            If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse (e.KeyChar = "."c AndAlso Not box.Text.Contains("."))) Then e.Handled = True
        End If
    End Sub

    ''' <summary>A broker or delivery account typed over or cleared is no longer the one chosen.</summary>
    Private Sub txt_broker_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_broker.TextChanged, txt_delivto.TextChanged
        If LOADING Then Exit Sub
        Dim box As TextBox = CType(sender, TextBox)
        If box.Text.Trim.Length = 0 Then box.Tag = 0
    End Sub

    Private Sub txt_msk_lrdate_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_msk_lrdate.Enter
        ' Puts the caret at the start of the masked date.
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>Enter on a referenced voucher number opens the lister on that voucher.</summary>
    Private Sub txt_ref_vhno_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_ref_vhno.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            If Val(txt_ref_vhno.Text) > 0 Then ShowVoucherLister(True, CInt(Val(txt_ref_vhno.Text))) Else SendKeys.Send("{TAB}")
        ElseIf Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>A referenced voucher number must be a whole number above zero, or empty.</summary>
    Private Sub txt_ref_vhno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_ref_vhno.Validating
        If txt_ref_vhno.Text.Trim.Length > 0 AndAlso Val(txt_ref_vhno.Text) <= 0 Then
            ErrProvdr.SetError(txt_ref_vhno, "Invalid referred voucher number.")
        Else
            ErrProvdr.SetError(txt_ref_vhno, "")
        End If
    End Sub

End Class
