' Handles the screen events and grid helpers for an interest report laid out as debit and credit
' columns side by side in one grid (flx), with separate grand-total and net-balance grids beneath
' it. The user picks a company, which sets the shared COMPANY_ID. The account text boxes open a
' lister on their first keystroke and keep the chosen account key in their Tag. The Show button
' validates the inputs, clears the grids and rebuilds the report through SetComapnyHead and
' GetEstimate, and only a successful build enables printing and journal generation. The Journal
' button then checks the interest and TDS account Tags and amounts before calling SaveJournals.
Imports MySql.Data.MySqlClient
Imports accountLister
Partial Public Class intrep2Sform
    Inherits Form
#Region "Grid Functions.."
    ''' <summary>
    ''' Writes one summary row per distinct side-days value found in the debit side-days column,
    ''' starting at counterRow. For example, data rows with side days 15, 30 and 15 and amounts 100,
    ''' 50 and 200 produce "Side 15 Total:" 300.00 and then "Side 30 Total:" 50.00 on the next row.
    ''' counterRow is passed by value, so the caller's index does not move. Any exception is shown
    ''' in a message box rather than raised.
    ''' </summary>
    Private Sub SetDaysTotal(ByVal dTble As DataTable, ByVal lastRow As Integer, ByVal counterRow As Integer)
        Dim dtGetDist As New DataTable
        Dim dblBal As Double = 0
        Dim arrDist As New ArrayList
        Dim strSideBox As String = ""
        Try
            With flx
                ' The scan covers data rows from the first non-fixed row up to lastRow - 1; rows
                ' at and after lastRow are not read.
                For i As Integer = .Rows.Fixed To lastRow - 1
                    dblBal = 0
                    strSideBox = .GetDataDisplay(i, grdcol.dr_sdays)
                    ' Rows with a blank side-days cell are skipped and are never counted in any
                    ' total.
                    If strSideBox.Trim.Length > 0 Then
                        ' Distinctness is tested on the exact displayed text, while the inner sum
                        ' below matches rows by their numeric Val value.
                        If arrDist.Contains(strSideBox) = False Then
                            arrDist.Add(strSideBox)
                            ' Inner pass over the same row range that adds up the amount of every
                            ' row whose side-days value equals the current one.
                            For j As Integer = .Rows.Fixed To lastRow - 1
                                If .GetDataDisplay(j, grdcol.dr_sdays).Trim.Length > 0 AndAlso Val(.GetDataDisplay(j, grdcol.dr_sdays)) = Val(strSideBox) Then
                                    dblBal += Val(.GetDataDisplay(j, grdcol.dr_amt))
                                End If
                            Next
                            ' A side-days value of -1 is labelled "Other Amount:" instead of "Side
                            ' n Total:".
                            If strSideBox = -1 Then
                                flx(counterRow, grdcol.cr_dt) = "Other Amount:"
                                flx(counterRow, grdcol.cr_cqno) = "Other Amount:"
                                flx(counterRow, grdcol.cr_amt) = dblBal.ToString("0.00")
                                flx(counterRow, grdcol.cr_amt) = dblBal.ToString("0.00")
                            Else
                                ' The label goes into both the credit date and cheque-number cells
                                ' so the two identical cells can display as one merged caption.
                                flx(counterRow, grdcol.cr_dt) = "Side " & strSideBox & " Total:"
                                flx(counterRow, grdcol.cr_cqno) = "Side " & strSideBox & " Total:"
                                flx(counterRow, grdcol.cr_amt) = dblBal.ToString("0.00")
                                flx(counterRow, grdcol.cr_amt) = dblBal.ToString("0.00")
                            End If
                            ' The summary row has its borders removed and is allowed to merge,
                            ' which sets it apart from the bordered data rows.
                            flx.GetCellRange(counterRow, 0, counterRow, flx.Cols.Count() - 1).StyleNew.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                            .Rows(counterRow).AllowMerging = True
                            ' Each distinct value uses exactly one row, so the number of summary
                            ' rows equals the number of distinct non-blank side-days texts.
                            counterRow += 1
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetDaysTotal]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtGetDist.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the column caption row to flx and returns its index through pLastRow, so the caller
    ''' knows where the data rows begin.
    ''' </summary>
    Private Sub SetColHeaders(ByRef pLastRow As Integer)
        Try
            With flx
                ' The checkbox choices are saved to user settings before the grid is touched, so
                ' they persist even if building the header fails later.
                My.Settings.SHOW_PRODCT = CHK_SHOW_PRODUCT.Checked
                My.Settings.SHOW_REFRMK = CHK_SHOW_REFACRMK.Checked
                My.Settings.ADD_EXDYSWSIDEDYS = CHK_ADD_EXDYSWSIDEDYS.Checked
                My.Settings.Save()

                ' The header is appended as a new row, not into the fixed rows, so it is printed
                ' together with the data.
                pLastRow = .Rows.Add.Index
                .Item(pLastRow, grdcol.dr_dt) = "Date"
                .Item(pLastRow, grdcol.dr_bno) = "Bill"
                .Item(pLastRow, grdcol.dr_refac) = "Reference Account"
                .Item(pLastRow, grdcol.dr_sdays) = "S.Days"
                .Item(pLastRow, grdcol.dr_days) = "Days"
                .Item(pLastRow, grdcol.dr_amt) = "Amount"
                .Item(pLastRow, grdcol.dr_ank) = "Product"
                .Item(pLastRow, grdcol.dr_int) = "Interest"
                .Item(pLastRow, grdcol.dr_rmk) = "Remarks"

                ' The blank column separates the debit half, whose columns are prefixed dr_, from
                ' the credit half, whose columns are prefixed cr_.
                .Item(pLastRow, grdcol.blnk) = ""
                .Item(pLastRow, grdcol.cr_dt) = "Date"
                .Item(pLastRow, grdcol.cr_cqno) = "Chq.No"
                .Item(pLastRow, grdcol.cr_refac) = "Reference Account"
                .Item(pLastRow, grdcol.cr_days) = "Days"
                .Item(pLastRow, grdcol.cr_amt) = "Amount"
                .Item(pLastRow, grdcol.cr_ank) = "Product"
                .Item(pLastRow, grdcol.cr_int) = "Interest"
                .Item(pLastRow, grdcol.cr_rmk) = "Remarks"
                ' Reference-account and remarks columns on both sides share one checkbox, and the
                ' product columns share another.
                .Cols(grdcol.dr_refac).Visible = CHK_SHOW_REFACRMK.Checked
                .Cols(grdcol.dr_rmk).Visible = CHK_SHOW_REFACRMK.Checked
                .Cols(grdcol.cr_refac).Visible = CHK_SHOW_REFACRMK.Checked
                .Cols(grdcol.cr_rmk).Visible = CHK_SHOW_REFACRMK.Checked
                .Cols(grdcol.dr_ank).Visible = CHK_SHOW_PRODUCT.Checked
                .Cols(grdcol.cr_ank).Visible = CHK_SHOW_PRODUCT.Checked

                ' Styles only the caption row: horizontal borders, centred text and a 9 pt bold
                ' version of the form's font family.
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count() - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count() - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count() - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetColHeaders]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "Screen Event Functions.."

    Private Sub intrep2Sform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub chk_sday_fm_bill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_sday_fm_bill.CheckedChanged
        ' The first = assigns and the second compares, so the label is enabled exactly when the
        ' checkbox is unchecked. Fixed side days and bill-based extra days are never both
        ' editable.
        lbl_sdays.Enabled = chk_sday_fm_bill.Checked = False
        txt_sdays.Enabled = chk_sday_fm_bill.Checked = False
        Label1.Enabled = chk_sday_fm_bill.Checked
        txt_extradays.Enabled = chk_sday_fm_bill.Checked
    End Sub

    Private Sub txt_sdays_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_days.Enter, txt_sdays.Enter, txt_Rate.Enter
        ' Selecting the existing text on entry lets a typed value replace it instead of being
        ' appended.
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub txt_account_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_days.KeyPress, txt_sdays.KeyPress, txt_Rate.KeyPress, txt_to_dt.KeyPress, txt_frm_dt.KeyPress, txtTDS_perc.KeyPress, chk_sday_fm_bill.KeyPress
        ' Pressing Enter moves focus to the next control, as Tab would, so the form can be filled
        ' in from the keyboard.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_frm_dt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_to_dt.Enter, txt_frm_dt.Enter
        ' Puts the caret at the start of the masked date field when it gains focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub cmb_comp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_type.KeyDown, cmb_comp.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_frm_dt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_frm_dt.Validating, txt_to_dt.Validating
        ' The validator's return value is not used here and e.Cancel is never set, so focus can
        ' still leave the field. btn_show_Click repeats this check for both dates before building
        ' the report.
        validator.ValidateTrasactionDate(sender.Text, COMPANY_ID, CONN, 0, True, False, True)
    End Sub

    Private Sub txt_sdays_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_sdays.Validating
        ' Val treats text that is not a number as 0, which passes this check. Only a negative
        ' value disables the Show button, and the next valid entry enables it again.
        If Val(txt_sdays.Text) < 0.0 Then
            btn_show.Tag = 0
            btn_show.Enabled = False
            MessageBox.Show("Invalid Side Days value.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            btn_show.Enabled = True
        End If

    End Sub

    Private Sub txt_frm_dt_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles txt_frm_dt.MaskInputRejected
    End Sub

    Private Sub cmb_comp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_comp.SelectedIndexChanged
        Dim itm As ItemData2
        itm = cmb_comp.Items(cmb_comp.SelectedIndex)
        ' COMPANY_ID is shared state: the date validation, account lister and voucher-number
        ' lookup in this form all read it. It is therefore set before GetCompanyData runs.
        COMPANY_ID = itm.itemId
        Call GetCompanyData()
    End Sub

    Private Sub btn_show_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_show.Click
        ' A Tag of 0 means no account was picked from the lister, because the text handlers reset
        ' it to 0 whenever the box is emptied or the lookup finds nothing.
        If Val(txt_account.Tag) = 0 Then
            MessageBox.Show("Invalid Account Key. Reselect the Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_account.Select()
            Exit Sub
        End If

        If txt_account.Text.Trim.Length = 0 Then
            MessageBox.Show("Invalid Account reference. Account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_account.Select()
            Exit Sub
        End If

        ' The to-date is checked before the from-date, so focus returns to whichever invalid field
        ' comes first in that order.
        If validator.ValidateTrasactionDate(txt_to_dt.Text, COMPANY_ID, CONN, 0, True, False, True) = False Then
            txt_to_dt.Select()
            Exit Sub
        End If

        If validator.ValidateTrasactionDate(txt_frm_dt.Text, COMPANY_ID, CONN, 0, True, False, True) = False Then
            txt_frm_dt.Select()
            Exit Sub
        End If

        ' The rate must lie in the range (0, 100]. For example, 0 and 100.01 are rejected and 100
        ' is accepted. Text that is not numeric gives Val 0 and is rejected.
        If Val(txt_Rate.Text) <= 0 Or Val(txt_Rate.Text) > 100.0 Then
            MessageBox.Show("Invalid Interest Rate.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_Rate.Select()
            Exit Sub
        End If

        If Val(txt_days.Text) <= 0 Then
            MessageBox.Show("Invalid Number of Days.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_days.Select()
            Exit Sub
        End If

        Dim lstRow As Integer = 0
        ' Removing every row, fixed rows included, lets SetComapnyHead rebuild the grid from row
        ' 0.
        flx.Rows.Count = 0
        ' The total grids are reset to blank figures so that a failed build does not leave totals
        ' from the previous report on screen.
        flx_gnd_tot.Item(0, grdcol.dr_dt) = "Gnd. Total"
        flx_gnd_tot.Item(0, grdcol.dr_amt) = ""
        flx_gnd_tot.Item(0, grdcol.dr_ank) = ""
        flx_gnd_tot.Item(0, grdcol.dr_int) = ""
        flx_gnd_tot.Item(0, grdcol.cr_amt) = ""
        flx_gnd_tot.Item(0, grdcol.cr_ank) = ""
        flx_gnd_tot.Item(0, grdcol.cr_int) = ""

        flx_net_tot.Item(0, grdcol.dr_dt) = "Net Balance"
        flx_net_tot.Item(0, grdcol.dr_amt) = ""
        flx_net_tot.Item(0, grdcol.dr_ank) = ""
        flx_net_tot.Item(0, grdcol.dr_int) = ""

        Call SetComapnyHead(lstRow)
        ' Print and Journal are enabled only when GetEstimate reports success. Otherwise they are
        ' disabled, so neither can act on a stale or partial report.
        If GetEstimate(lstRow) Then
            btn_print.Enabled = True
            btnJournal.Enabled = True
            flx.Row = flx.Rows.Fixed
            flx.Col = grdcol.blnk
            flx.Select()
        Else
            btn_print.Enabled = False
            btnJournal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the account lister only when the box holds exactly one character, so the first
    ''' keystroke starts the search. When a selection writes the full account name back into Text,
    ''' this handler runs again with a longer length and does nothing.
    ''' </summary>
    Private Sub txt_account_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_account.TextChanged
        Dim d As New DataTable
        Try
            If DirectCast(sender, TextBox).Text.Length = 0 Then
                DirectCast(sender, TextBox).Tag = 0
            ElseIf DirectCast(sender, TextBox).Text.Length = 1 Then
                d = New listerfrm().LoadLister(MdiParent, _
                                               listerfrm.ListerEnum.ForReports, _
                                               DirectCast(sender, TextBox).Text, _
                                               , _
                                               COMPANY_ID, _
                                               CONN)
                If d.Rows.Count > 0 Then
                    ' Keeps the account key in Tag for btn_show_Click and shows the account name
                    ' as the text.
                    DirectCast(sender, TextBox).Tag = d.Rows(0)("TrnasID")
                    DirectCast(sender, TextBox).Text = d.Rows(0)("Account")
                    ' An account with no stored interest rate falls back to 24.00.
                    If Val(d.Rows(0)("int_perc")) = 0 Then
                        txt_Rate.Text = "24.00"
                    Else
                        txt_Rate.Text = Val(d.Rows(0)("int_perc")).ToString("0.00")
                    End If

                    ' Builds the party address line and appends "  Ph.: " and the phone number
                    ' only when a phone number is present.
                    PARTY_ADDRESS = d.Rows(0)("ACAddress").ToString.Trim & _
                                                IIf(d.Rows(0)("ACPhone").ToString.Trim.Length = 0, "", "  Ph.: " & d.Rows(0)("ACPhone").ToString.Trim)
                    SendKeys.Send("{TAB}")
                Else
                    ' An empty lister result leaves Tag at 0, so Show will reject the account
                    ' until one is picked.
                    DirectCast(sender, TextBox).Tag = 0
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            d.Dispose()
        End Try
    End Sub

    Private Sub btn_show_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show.Enter, btn_close.Enter, btn_print.Enter
        ' The focused button is highlighted in red, and the Leave handler below restores black.
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_show_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show.Leave, btn_close.Leave, btn_print.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub flx_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterResizeColumn
        ' Copies the new width to the same column index in both total grids so their figures stay
        ' under the matching columns of flx.
        flx_gnd_tot.Cols(e.Col).Width = flx.Cols(e.Col).Width
        flx_net_tot.Cols(e.Col).Width = flx.Cols(e.Col).Width
    End Sub

    Private Sub btn_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_print.Click
        ' Answering No hides the first two grid rows, which hold the company header, for this
        ' print only. Cancelling the dialog counts as No.
        If MessageBox.Show("Do you want to Print Company Header?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            flx.Rows(0).Visible = False
            flx.Rows(1).Visible = False
        End If
        flx.PrintGrid("INT2S", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog)
        ' Both rows are shown again after PrintGrid returns, whatever was chosen, so the on-screen
        ' report stays complete.
        flx.Rows(0).Visible = True
        flx.Rows(1).Visible = True
    End Sub
    ''' <summary>
    ''' Uses the same first-character lister pattern as the main account box for the interest
    ''' account. It also copies the account's AcLimit into the TDS limit box, shown to two decimals.
    ''' </summary>
    Private Sub txtIntAcc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIntAcc.TextChanged
        Dim d As New DataTable
        Try
            If DirectCast(sender, TextBox).Text.Length = 0 Then
                DirectCast(sender, TextBox).Tag = 0
            ElseIf DirectCast(sender, TextBox).Text.Length = 1 Then
                d = New listerfrm().LoadLister(MdiParent, _
                                               listerfrm.ListerEnum.ForReports, _
                                               DirectCast(sender, TextBox).Text, _
                                               , _
                                               COMPANY_ID, _
                                               CONN)
                If d.Rows.Count > 0 Then
                    DirectCast(sender, TextBox).Tag = d.Rows(0)("TrnasID")
                    DirectCast(sender, TextBox).Text = d.Rows(0)("Account")
                    txtTDSLimit.Text = Val(d.Rows(0)("AcLimit")).ToString("0.00")
                    SendKeys.Send("{TAB}")
                Else
                    DirectCast(sender, TextBox).Tag = 0
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            d.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same lister pattern for the TDS account and fills the TDS percentage from the
    ''' account's int_perc field.
    ''' </summary>
    Private Sub txtTDSAC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTDSAC.TextChanged
        Dim d As New DataTable
        Try
            If DirectCast(sender, TextBox).Text.Length = 0 Then
                DirectCast(sender, TextBox).Tag = 0
            ElseIf DirectCast(sender, TextBox).Text.Length = 1 Then
                d = New listerfrm().LoadLister(MdiParent, _
                                               listerfrm.ListerEnum.ForReports, _
                                               DirectCast(sender, TextBox).Text, _
                                               , _
                                               COMPANY_ID, _
                                               CONN)
                If d.Rows.Count > 0 Then
                    DirectCast(sender, TextBox).Tag = d.Rows(0)("TrnasID")
                    DirectCast(sender, TextBox).Text = d.Rows(0)("Account")
                    txtTDS_perc.Text = Val(d.Rows(0)("int_perc")).ToString("0.00")
                    SendKeys.Send("{TAB}")
                Else
                    DirectCast(sender, TextBox).Tag = 0
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            d.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Journals need a picked interest account. When _TDS_AMT is non-zero, a TDS account and a
    ''' positive TDS percentage are also required. With no TDS amount, a non-zero _INT_AMT is
    ''' enough. If both amounts are zero, nothing is saved.
    ''' </summary>
    Private Sub btnJournal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJournal.Click
        If Val(txtIntAcc.Tag) > 0 Then
            If Not _TDS_AMT = 0 Then
                If Val(txtTDSAC.Tag) > 0 Then
                    If Val(txtTDS_perc.Text) > 0 Then
                        If SaveJournals() Then
                            MessageBox.Show("Journal vouchers have been generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Disabling the button after a successful save stops a second set of
                            ' vouchers for the same report until Show rebuilds the report and
                            ' enables it again.
                            btnJournal.Enabled = False
                        End If
                    Else
                        MessageBox.Show("TDS percentage not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtTDS_perc.Focus()
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("TDS account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtTDSAC.Focus()
                    Exit Sub
                End If
            ElseIf Not _INT_AMT = 0 Then
                If SaveJournals() Then
                    MessageBox.Show("Journal vouchers have been generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btnJournal.Enabled = False
                End If
            Else
                MessageBox.Show("Interest amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_Rate.Focus()
                Exit Sub
            End If
        Else
            MessageBox.Show("Interest account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtIntAcc.Focus()
            Exit Sub
        End If
    End Sub
#End Region

#Region "Server Side.."
    ''' <summary>
    ''' Returns the highest VoucherNo in journaltrn for the current company and this form's menu
    ''' type, as computed by Services.GetMaxNo. If the lookup throws, the error is shown and 0 is
    ''' returned.
    ''' </summary>
    Private Function GetLastVoucherNo() As Integer
        Dim iLastNo As Integer = 0
        Try
            ' The filter is built by joining text with COMPANY_ID and _MENU_TYPE, so both must
            ' already be set when this is called.
            iLastNo = Services.GetMaxNo("journaltrn", "VoucherNo", "CompanyID=" & COMPANY_ID & " AND mnuType=" & _MENU_TYPE, CONN)
        Catch ex As Exception
            iLastNo = 0
            MessageBox.Show("[GetLastVoucherNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return iLastNo
    End Function

#End Region
End Class
