' Event handlers and helpers for the short receipt form. They look up an account as the user
' types, suggest the next cheque number, warn about a cheque that has already been received, and
' lay out the form's controls. GetChequeData and GetLastChequeNo run MySQL queries on the shared
' connection conn and write the results into labels or return strings. ShowChequeInfo opens a
' duplicate-cheque panel that locks the rest of the form, and calling it with False is what
' unlocks the form again. The Load handler starts the form with both the bill and cheque panels
' hidden.
Imports GARRETRA.Transactions.GeneralFunctions
Imports GARRETRA.Printing
Imports GARRETRA.Common
Imports GARRETRA.Users
Imports MySql.Data.MySqlClient
Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

#Region "Global "
    'Provider For Fetch 
    'Global Table 

#End Region

#Region "Data Initialization"

    ''' <summary>
    ''' Toggles the duplicate-cheque panel. While it is shown, every editing grid, the save and
    ''' print buttons and the bill panel are disabled, so the user can only act on the panel. The
    ''' labels and gp_cheque.Tag are cleared first, so a lookup that finds no row leaves them blank
    ''' and Tag at 0.
    ''' </summary>
    Private Sub ShowChequeInfo(ByVal mshow As Boolean, Optional ByVal ChequeNo As String = "", Optional ByVal transid As Integer = 0)
        Try
            GroupBox1.Enabled = Not mshow
            flx_main.Enabled = Not mshow
            flx_bills_entries.Enabled = Not mshow
            flx_rec_entry.Enabled = Not mshow
            flx_old_recipts.Enabled = Not mshow
            btn_Print.Enabled = Not mshow
            btn_Save.Enabled = Not mshow
            pnl_chbill.Enabled = Not mshow

            CompanyLabel.Text = ""
            AmountLabel.Text = "0.00"
            lbl_vher.Text = ""
            lbl_party.Text = ""
            gp_cheque.Tag = 0
            If mshow Then
                ' Centres the panel on the form. Width 1000 and panel width 400 give Left 300. The
                ' division yields a Double that is rounded when assigned, so 301 / 2 gives 150.
                gp_cheque.Left = (Me.Width - gp_cheque.Width) / 2
                gp_cheque.Top = (Me.Height - gp_cheque.Height) / 2
                gp_cheque.Text = "Duplicate Cheque Reference"
                lbl_chq_msg.Text = "The cheque, " & ChequeNo.Trim & " already been received." & _
                                   ControlChars.NewLine & "Beneficiary details as below:"
                ' Fills the labels before the panel becomes visible, so the user never sees empty
                ' details.
                Me.GetChequeData(transid)
                gp_cheque.Visible = True
                gp_cheque.BringToFront()
                ' Focus goes to the cancel link, so a stray Enter does not reach the disabled form
                ' behind.
                ll_cancel.Select()
            Else
                gp_cheque.Visible = False
                gp_cheque.SendToBack()
            End If


        Catch ex As Exception
            Exceptions(ex.Message, "ShowChequeInfo")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the party, company, amount, voucher and menu type of one recdtrn row, matched by its
    ''' TrnasID, and writes them into the cheque panel. Errors are reported through Exceptions and
    ''' leave the values set by ShowChequeInfo.
    ''' </summary>
    Private Sub GetChequeData(ByVal transid As Integer)
        Dim SQL_STR As String = ""
        Using dtble As New DataTable
            Try

                SQL_STR = "SELECT CONCAT(accountmaster.AcName, ' [', accountmaster.accode, '] ','[', accountmaster.AcFlatNo, ' ', accountmaster.CityName,']') AS PARTY, " & _
                          "companymaster.CoName AS COMPANY,companymaster.TrnasID as COID,recdtrn.`mnuType` as MENU_TYPE,recdtrn.Amount AS AMT,recdtrn.VoucherNo AS VH_NO " & _
                          "FROM recdtrn INNER JOIN accountmaster ON (recdtrn.AcTransID = accountmaster.TrnasID) " & _
                          "INNER JOIN companymaster ON (recdtrn.CompanyID = companymaster.TrnasID) " & _
                          "WHERE(recdtrn.TrnasID = " & transid.ToString & ");"


                Using Da As New MySqlDataAdapter(SQL_STR, conn)
                    Da.Fill(dtble)
                End Using

                ' The filter is on a single TrnasID, so this normally runs once. If there are
                ' several rows, the last one's values win.
                For Each DR As DataRow In dtble.Rows
                    CompanyLabel.Text = DR("COMPANY")
                    AmountLabel.Text = Val(DR("AMT")).ToString("0.00")
                    lbl_vher.Text = DR("VH_NO")
                    lbl_party.Text = DR("PARTY")
                    ' The open link is only offered when the cheque belongs to the company in
                    ' _coid.
                    ll_open.Visible = (Val(DR("COID")) = _coid)

                    ' Keeps the menu type of the original entry on the panel for later use.
                    gp_cheque.Tag = DR("MENU_TYPE")
                Next
            Catch ex As Exception
                Exceptions(ex.Message, "GetChequeData")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Suggests the next cheque number for the account in txt_mainac.Tag. It looks at recdtrn rows
    ''' with mnuType 301 to 399 and returns the last number plus one, or an empty string when there
    ''' is none.
    ''' </summary>
    Private Function GetLastChequeNo() As String
        Dim Last_chq_no As String = ""
        Dim SQLSTR As String = ""
        Using dble As New DataTable
            Try
                Using Opt As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                    ' When CO_PAY_COWISE_CHQ is "0", the search is limited to CompanyID = _coid
                    ' and takes the most recently inserted row. Otherwise all companies are
                    ' searched and the highest number wins.
                    If Opt.CO_PAY_COWISE_CHQ = "0" Then
                        SQLSTR = "SELECT IFNULL(LPAD(`recdtrn`.CHQ_NO,15,' '),SPACE(1)) as CHQE_NO FROM `recdtrn` WHERE (`recdtrn`.mnuAcTransID = " & Val(txt_mainac.Tag) & ")" & _
                                 " AND (CompanyID=" & _coid.ToString & ")" & _
                                 " AND (recdtrn.mnuType BETWEEN 301 AND 399) ORDER BY TrnasID DESC LIMIT 1;"

                    Else
                        ' LPAD to 15 characters makes the text sort by length before digits. "99"
                        ' pads with more leading spaces than "100", so "100" sorts higher, as it
                        ' would numerically.
                        SQLSTR = "SELECT IFNULL(LPAD(`recdtrn`.CHQ_NO,15,' '),SPACE(1)) as CHQE_NO FROM `recdtrn` WHERE (`recdtrn`.mnuAcTransID = " & Val(txt_mainac.Tag) & ")" & _
                                 " AND  (recdtrn.mnuType BETWEEN 301 AND 399) ORDER BY CHQE_NO DESC LIMIT 1;"
                    End If

                End Using
                Using Da As New MySqlDataAdapter(SQLSTR, conn)
                    Da.Fill(dble)
                End Using

                For Each Dr As DataRow In dble.Rows
                    ' A NULL cheque number becomes a single space, Val gives 0 and nothing is
                    ' suggested. For "000123", Val gives 123 and the result is "124".
                    If Val(Dr("CHQE_NO")) > 0 Then
                        Last_chq_no = (Val(Dr("CHQE_NO")) + 1).ToString
                    End If
                Next
            Catch ex As Exception
                ' Any failure yields an empty suggestion rather than a partial value.
                Last_chq_no = ""
                Exceptions(ex.Message, "GetLastChequeNo")
            End Try
        End Using
        Return Last_chq_no
    End Function

    Private Sub ReceiptShortForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts with the bill and duplicate-cheque panels hidden and the form enabled.
        ShowBillData(False, 0, "")
        ShowChequeInfo(False, "", 0)
    End Sub

#End Region

#Region "Control Aligment"

    ''' <summary>
    ''' Sizes the form to the screen and stacks the controls from top to bottom. Each control is
    ''' positioned from the one placed before it, so the order of the steps matters. Returns True
    ''' only if every step completes.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        AlignCtrls = False
        Try


            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133

            flx_main.Top = GroupBox1.Top + GroupBox1.Height + 2
            flx_main.Height = 160

            flx_bills_entries.Height = 150
            flx_billdata.Height = 60

            flx_pre_addless.Height = flx_billdata.Height

            GroupBox1.Left = 2
            GroupBox1.Width = Me.Width - GroupBox1.Left

            ''' Older Recipts tree 
            flx_old_recipts.Width = 430

            ''' Cheque Info Alignment
            lbl_acno.Left = txt_vno.Left + txt_vno.Width + 5
            lbl_acno.Top = Label5.Top
            txt_acno.Left = lbl_acno.Left + lbl_acno.Width + 2
            txt_acno.Top = txt_vno.Top
            txt_acno.Width = 130

            lbl_bal.Left = txt_acno.Left + txt_acno.Width + 5
            lbl_bal.Top = lbl_acno.Top
            txt_bal.Left = lbl_bal.Left + lbl_bal.Width + 2
            txt_bal.Top = txt_acno.Top
            ' Adds 30 to the current width, so each call widens the box again.
            txt_bal.Width += 30

            flx_main.Left = GroupBox1.Left
            flx_main.Width = GroupBox1.Width

            flx_bills_entries.Left = flx_main.Left

            lbl_bills.Left = flx_main.Left
            lbl_bills.Top = flx_main.Top + flx_main.Height + 5

            lbl_lstbillal.Top = lbl_bills.Top
            flx_billdata.Top = lbl_bills.Top + lbl_bills.Height + 5
            flx_billdata.Left = flx_main.Left
            flx_billdata.Width = 710
            lbl_lstbillal.Left = flx_billdata.Left + flx_billdata.Width + 2

            flx_pre_addless.Left = lbl_lstbillal.Left
            flx_pre_addless.Width = Me.Width - flx_pre_addless.Left
            flx_pre_addless.Top = flx_billdata.Top
            flx_bills_entries.Top = flx_billdata.Top + flx_billdata.Height + 2
            flx_bills_entries.Width = flx_main.Width

            lbl_previous.Left = flx_bills_entries.Left
            lbl_previous.Top = flx_bills_entries.Top + flx_bills_entries.Height + 5

            flx_old_recipts.Left = flx_bills_entries.Left
            flx_old_recipts.Top = lbl_previous.Top + lbl_previous.Height + 5

            lbl_receips.Left = flx_old_recipts.Left + flx_old_recipts.Width + 3
            lbl_receips.Top = lbl_previous.Top

            flx_rec_entry.Left = lbl_receips.Left
            flx_rec_entry.Top = flx_old_recipts.Top
            flx_rec_entry.Width = Me.Width - flx_rec_entry.Left
            flx_rec_entry.Height = flx_old_recipts.Height

            ' The buttons are chained from right to left, starting at btn_Close: Save, Print,
            ' Next, then Prev, each 2 pixels apart.
            btn_Close.Left = flx_main.Width - btn_Close.Width + 5
            btn_Close.Top = flx_rec_entry.Top + flx_rec_entry.Height + 3

            btn_Save.Top = btn_Close.Top
            btn_Save.Left = btn_Close.Left - btn_Save.Width - 2

            btn_Print.Top = btn_Close.Top
            btn_Print.Left = btn_Save.Left - btn_Print.Width - 2

            btn_next.Left = btn_Print.Left - btn_next.Width - 2
            btn_next.Top = btn_Close.Top
            btn_prev.Left = btn_next.Left - btn_prev.Width - 2
            btn_prev.Top = btn_Close.Top

            rb_movslips.Left = flx_main.Left
            rb_movslips.Top = btn_prev.Top + 5
            MoveVouchersRadio.Left = rb_movslips.Left + rb_movslips.Width + 5
            MoveVouchersRadio.Top = rb_movslips.Top

            chk_movparty.Left = MoveVouchersRadio.Left + MoveVouchersRadio.Width + 10
            chk_movparty.Top = MoveVouchersRadio.Top + 1

            AlignCtrls = True

        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try
        Return AlignCtrls
    End Function

#End Region

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub txt_mainac_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_mainac.KeyPress, DateMaskedBox.KeyPress
        ' Enter (code 13) moves focus to the next control, as Tab would.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

#Region " Account Filter "

    ''' <summary>
    ''' Opens the account lister only when the text is exactly one character long, which is the
    ''' first key typed. Setting the chosen name back into the box raises this event again, but the
    ''' longer text skips the lister.
    ''' </summary>
    Private Sub txt_mainac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_mainac.TextChanged
        Dim dtble As New DataTable
        Dim lstr As accountLister.listerfrm = Nothing
        Try

            If txt_mainac.Text.Length = 1 Then
                Me.Cursor = Cursors.WaitCursor
                lstr = New accountLister.listerfrm
                dtble = lstr.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Searchby_Name, txt_mainac.Text, COMPANY_DESIMALS_FORMAT, _coid, conn, 0, "", , "", , False, False, _AcYear, False, False, False)
                If dtble.Rows.Count > 0 Then
                    _mnuAcName = dtble.Rows(0).Item("Account")
                    _mnuAcTransID = dtble.Rows(0).Item("TrnasID")

                    ' The text is set before the Tag. The re-entrant TextChanged it triggers does
                    ' nothing for names longer than one character.
                    txt_mainac.Text = _mnuAcName
                    txt_mainac.Tag = _mnuAcTransID
                    ' Bank number, balance and DTBLE_ACMASTER are refreshed only after a new
                    ' account has been chosen.
                    SetBankAcNo()
                    SetAcBalance()
                    DTBLE_ACMASTER.Clear()

                    DTBLE_ACMASTER = Services.GetAccountMaster(_mnuAcTransID, _coid, conn).Tables(0)

                    ' In edit mode focus jumps to the date box. Otherwise it tabs to the next
                    ' field.
                    If EditMode Then
                        DateMaskedBox.Select()
                        DateMaskedBox.Focus()

                    Else
                        SendKeys.Send("{TAB}")

                    End If

                ElseIf Val(txt_mainac.Tag) > 0 Then
                    SendKeys.Send("{TAB}")

                End If
                lstr.Dispose()
                Me.Cursor = Cursors.Default

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "txt_mainac_TextChanged")
            If lstr IsNot Nothing Then lstr.Dispose()
            Me.Cursor = Cursors.Default
        Finally
            ' The lister's result table is disposed either way.
            dtble.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows an error marker but never sets e.Cancel, so focus may still leave. Empty text is
    ''' checked before a missing account key.
    ''' </summary>
    Private Sub txt_mainac_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_mainac.Validating
        If (txt_mainac.Text.Trim.Length = 0) Then
            ErrProvdr.SetError(txt_mainac, "Invalid Account reference.")
        ElseIf Val(txt_mainac.Tag) = 0 Then
            ErrProvdr.SetError(txt_mainac, "Invalid Account Key.")
        Else
            ErrProvdr.SetError(txt_mainac, "")
        End If
    End Sub

#End Region

    Private Sub txt_voucher_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Slip.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' A non-empty slip number loads that slip's data before the error marker is cleared. An empty
    ''' one only shows the marker.
    ''' </summary>
    Private Sub txt_Slip_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Slip.Validating
        If txt_Slip.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Slip, "Invalid Slip Number.")
        Else
            LoadSlipData(True)
            ErrProvdr.SetError(txt_Slip, "")
        End If
    End Sub

End Class
