' Handles the payment voucher form's closing, keyboard shortcuts, screen layout and main-account
' entry. Typing the first character in the main account box opens an account lister. The chosen
' account's name and ID go into that box's Text and Tag, and the Tag then drives the balance
' query, the account master reload and validation. Closing the form releases what is held under
' the form Tag and _DSerial, disposes the cached tables and closes the shared connection.
' AlignCtrls places each control relative to one placed before it, so its steps must keep their
' order.
Imports GARRETRA.Printing
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports System.Windows.Forms

Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

#Region "Decleration Section"

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Both release calls use conn, so they run before the Finally block closes it. Any exception
    ''' is caught with no action, so the rest of the cleanup is skipped but the connection is still
    ''' closed.
    ''' </summary>
    Private Sub recshrtfrm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            'RELEASES SPECIFIC NUMBER Bound IN FORM TAG
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            'Release edit acquired mode
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            'Clear Evaluator
            EvaluatEv = Nothing
            validator = Nothing
            'Clear All datatable references. Both main & referential
            DTABLE_BILLS.Dispose()
            DTBLE_COMPANY.Dispose()
            DTBLE_ACMASTER.Dispose()
            TABLE_NARATIONS.Dispose()
            DTBLE_ADDLESS.Dispose()
            DTBLE_RECENT_BILL_PAY.Dispose()
            DTBLE_PAYMENTS.Dispose()

            ALIST_BILLS = Nothing

            _ComnFnc = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally
            ' Runs whether or not the cleanup above threw, so the form never leaves the shared
            ' connection open.
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Ctrl+PageUp goes to the next voucher and Ctrl+PageDown to the previous one. Each check is
    ''' independent, so one key event can trigger more than one action.
    ''' </summary>
    Private Sub recshrtfrm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = True AndAlso e.KeyCode = Keys.F1 Then ShowPartyChangeWind(True)
        If e.Alt = True AndAlso e.KeyCode = Keys.V Then txt_vno.Focus()
        If e.KeyCode = Keys.F9 Then Me.Close()
        If e.KeyCode = Keys.S And e.Control = True Then btn_Save.PerformClick()
        If e.KeyCode = Keys.P And e.Control = True Then btn_Print.PerformClick()
        'Cheq General Screen
        If gp_cheque.Visible = True Then
            If e.KeyCode = Keys.Escape Then CancelCheqInfo()
            If e.Control = True And e.KeyCode = Keys.G Then GenerateCheqInfo()
            If e.Control = True And e.KeyCode = Keys.O Then OpenCheqInfo()
        End If
        If e.KeyCode = Keys.PageUp And e.Control = True Then btn_next.PerformClick()
        If e.KeyCode = Keys.PageDown And e.Control = True Then btn_prev.PerformClick()
    End Sub

    Private Sub recshrtfrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called with False, empty text and zero, so the form opens with cheque info in that
        ' state.
        ShowChequeInfo(False, "", 0)
    End Sub

    ''' <summary>
    ''' Returns True only if every step completes. On an exception it reports through Exceptions and
    ''' returns False, leaving controls partly moved.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        AlignCtrls = False
        Try
            'Align FORM
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            ' For a 1920 x 1080 screen the form is 1915 wide and 947 high, placed 78 pixels below
            ' the screen top.
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133
            'Align GROUP BOX
            GroupBox1.Width = Me.Width - GroupBox1.Left - 10
            'Align OLD RECEIPTS GRID
            flx_old_recipts.Width = 430
            'Align Masters FLEX
            flx_main.Left = GroupBox1.Left
            flx_main.Width = GroupBox1.Width
            flx_main.Height = 200
            'Align BILLS FLEX
            flx_bills_entries.Left = flx_main.Left
            lbl_bills.Left = flx_bills_entries.Left
            lbl_bills.Top = flx_main.Top + flx_main.Height + 5
            flx_bills_entries.Top = lbl_bills.Top + lbl_bills.Height + 5
            flx_bills_entries.Width = flx_main.Width
            gb_bill_info.Left = lbl_bills.Left + 10
            gb_bill_info.Top = lbl_bills.Top - gb_bill_info.Height
            'Align LABEL PREV
            lbl_previous.Left = flx_bills_entries.Left
            lbl_previous.Top = flx_bills_entries.Top + flx_bills_entries.Height + 5
            'Align OLD RECEIPTS GRID
            flx_old_recipts.Left = flx_bills_entries.Left
            flx_old_recipts.Top = lbl_previous.Top + lbl_previous.Height + 5
            'Align lbl_receips
            lbl_receips.Left = flx_old_recipts.Left + flx_old_recipts.Width + 3
            lbl_receips.Top = lbl_previous.Top
            'Align PAY ENTRY GRID
            flx_pay_entry.Left = lbl_receips.Left
            flx_pay_entry.Top = flx_old_recipts.Top
            ' flx_pay_entry starts 433 pixels right of flx_main (430 grid width plus 3). This
            ' width puts its right edge at flx_main.Width + 5.
            flx_pay_entry.Width = flx_main.Width - flx_pay_entry.Left + 5
            flx_pay_entry.Height = flx_old_recipts.Height
            'Align CLOSE Button
            btn_Close.Left = flx_main.Width - btn_Close.Width + 5
            btn_Close.Top = flx_pay_entry.Top + flx_pay_entry.Height + 3
            btn_Save.Top = btn_Close.Top
            btn_Save.Left = btn_Close.Left - btn_Save.Width - 2
            btn_Print.Top = btn_Close.Top
            btn_Print.Left = btn_Save.Left - btn_Print.Width - 2
            btn_next.Left = btn_Print.Left - btn_next.Width - 2
            btn_next.Top = btn_Close.Top
            btn_prev.Left = btn_next.Left - btn_prev.Width - 2
            btn_prev.Top = btn_Close.Top

            chk_movparty.Left = flx_main.Left
            chk_movparty.Top = btn_prev.Top + 6
            lblTotalTDS.Left = chk_movparty.Left + chk_movparty.Width + 10
            lblTotalTDS.Top = chk_movparty.Top
            ' The TDS total label starts empty each time the layout is applied.
            lblTotalTDS.Text = ""
            AlignCtrls = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try

    End Function
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
#End Region

    Private Sub txt_mainac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_mainac.KeyPress, DateMaskedTextBox2.KeyPress
        ' Enter (character code 13, the same value as Keys.Enter) becomes a Tab, so the focus
        ' moves on. DateMaskedTextBox2 shares this handler.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_mainac_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_mainac.TextChanged
        Dim dta As New DataTable
        Dim lst As accountLister.listerfrm = Nothing
        Try
            ' Opens the lister only when the text is exactly one character. Setting Text to the
            ' chosen name below fires this event again, but a longer name does not reopen the
            ' lister.
            If txt_mainac.Text.Length = 1 Then
                Me.Cursor = Cursors.WaitCursor
                lst = New accountLister.listerfrm
                dta = lst.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Account_lister, txt_mainac.Text, _
                        COMPANY_DESIMALS_FORMAT, _coid, conn, Nothing, "", False, "", Nothing, False, False, _AcYear, False, False, False)
                If dta.Rows.Count > 0 Then
                    _mnuAcName = dta.Rows(0).Item("Account")
                    _mnuAcTransID = dta.Rows(0).Item("TrnasID")
                    ' Tag must hold the account ID before SetAcBalance runs, because the balance
                    ' query reads the ID from Tag.
                    txt_mainac.Text = _mnuAcName
                    txt_mainac.Tag = _mnuAcTransID
                    ChangeMenuAccount()
                    SetAcBalance()
                    DTBLE_ACMASTER.Clear()
                    ' The account master cache is cleared and then replaced by the first table for
                    ' the new account.
                    DTBLE_ACMASTER = Services.GetAccountMaster(_mnuAcTransID, _coid, conn).Tables(0)
                    SendKeys.Send("{TAB}")
                ElseIf Val(txt_mainac.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If
                lst.Dispose()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "txt_mainac_TextChanged")
            If lst IsNot Nothing Then lst.Dispose()
            Me.Cursor = Cursors.Default
        Finally
            dta.Dispose()
        End Try
    End Sub

    Private Sub SetAcBalance()
        Dim ndta As New DataTable
        Dim fiche As String
        Try
            If Val(txt_mainac.Tag) > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ' Balance is the sum of debits minus the sum of credits for this account and
                ' company. For example, debits of 5000 and credits of 1200 show 3800. ifnull makes
                ' an account with no entries give 0.
                fiche = "SELECT (ifnull(sum(garretra.DrAmount), 0) - ifnull(sum(garretra.CrAmount), 0)) AS balance " & _
                        "FROM garretra WHERE garretra.AcTrnasID = " & Val(txt_mainac.Tag) & " and garretra.`CompanyID`=" & _coid & ";"
                ndta = Services.ExecuteQuery(fiche, conn).Tables(0)
                If ndta.Rows.Count > 0 Then
                    ' If several rows came back, the last one would set the text.
                    For Each dr As DataRow In ndta.Rows
                        txt_bal.Text = Format(Val(dr.Item("balance")), COMPANY_DESIMALS_FORMAT)
                    Next
                Else
                    txt_bal.Text = Format(0, COMPANY_DESIMALS_FORMAT)
                End If
            Else
                txt_bal.Text = Format(0, COMPANY_DESIMALS_FORMAT)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAcBalance")
        Finally
            ndta.Dispose()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Only sets the error icon. e.Cancel is not set, so the focus can still leave with an empty or
    ''' unresolved account.
    ''' </summary>
    Private Sub txt_mainac_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_mainac.Validating
        If txt_mainac.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_mainac, "Invalid Account reference.")
        ElseIf Val(txt_mainac.Tag) = 0 Then
            ErrProvdr.SetError(txt_mainac, "Invalid Account Key.")
        Else
            ErrProvdr.SetError(txt_mainac, "")
        End If
    End Sub

    Private Sub txt_voucher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Slip.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Slip_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Slip.Validating
        If txt_Slip.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Slip, "Invalid Slip Number.")
        Else
            ' Slip data loads only when the slip box is not blank.
            LoadSlipData(True)
            ErrProvdr.SetError(txt_Slip, "")
        End If
    End Sub
End Class
