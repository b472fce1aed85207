' Handles agency DD/LR return vouchers on this form. Typing a voucher number and pressing Enter
' looks up the ddretmst_ag row for the current company, fills every field and switches the form to
' edit mode with delete and print enabled. ValidateEntries checks the payment link, voucher
' number, date and uniqueness. Text boxes keep display values in Text and database ids in Tag;
' TXT_VHNO.Tag holds the loaded row's TrnasID, which delete, print and the duplicate check depend
' on. ManageSaleChallan removes a payment slip's linked bill when commission is unpaid.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Partial Public Class xtraDDR
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Checks run in order. The first failure shows a message, focuses the offending control and
    ''' leaves the result False. An exception also returns False after its message.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ValidateEntries = False
        Try
            If Val(TXT_PAY_VH.Tag) = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Payment Voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_PAY_VH.Focus()
            ElseIf Val(TXT_VHNO.Text) <= 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid DD Return Voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_VHNO.Focus()
            ElseIf IsDate(TXT_DATE.Text) = False Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_DATE.Focus()
            ElseIf Val(TXT_VHNO.Text) > 0 Then
                ' The duplicate check skips the row whose TrnasID equals TXT_VHNO.Tag. For
                ' example, when voucher 15 is loaded with TrnasID 42, only other rows with VHNO 15
                ' in the same company count, so saving an edit does not clash with itself. A new
                ' entry with Tag 0 excludes nothing.
                If _Services.EntryExist("ddretmst_ag", "(VHNO=" & Val(TXT_VHNO.Text) & ") and (COID=" & Val(TXT_COMPANY.Tag) & ") and (TrnasID<>" & Val(TXT_VHNO.Tag) & ")", Nothing, False) > 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Voucher number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    TXT_VHNO.Focus()
                Else
                    ValidateEntries = True
                End If
            Else
                ValidateEntries = True
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub TXT_VHNO_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_VHNO.KeyPress
        ' Character 13 is Enter. Delete and print are disabled first and re-enabled only after a
        ' successful load. A number with no matching voucher clears the form instead.
        If Asc(e.KeyChar) = 13 Then
            BTN_DELETE.Enabled = False
            BTN_PRINT.Enabled = False
            If Val(TXT_VHNO.Text) > 0 Then
                Dim iDDRid As Integer = _Services.EntryExist("ddretmst_ag", "VHNO=" & Val(TXT_VHNO.Text) & " and COID=" & _COMPNAYID, _CONN, False)
                If iDDRid > 0 Then
                    If LoadDDRVoucher(iDDRid) = True Then
                        BTN_DELETE.Enabled = True
                        BTN_PRINT.Enabled = True
                        BTN_SAVE.Enabled = True
                        BTN_CLOSE.Text = "Cancel [F9]"
                        Me.Text = "DD/LR Return [Agency] - EDIT"
                    End If
                Else
                    Call ClearValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A single query joins customer, supplier, salesman and company names onto the voucher row.
    ''' The loop copies each returned row into the controls, so if several came back the last would
    ''' win. The function returns True even when no row matched, and False only on an exception.
    ''' </summary>
    Private Function LoadDDRVoucher(ByVal iVhid As Integer) As Boolean
        LoadDDRVoucher = False
        Dim strSQL As String = ""
        Dim DT As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            ' IFNULL turns a missing salesman into a single space, so an unlinked salesman still
            ' gives text instead of DBNull.
            strSQL = "SELECT CUST.AcName AS CUST,CUST.CityName AS CUST_CITY,SUPP.AcName AS SUPP,SUPP.CityName AS SUPP_CITY,`companymaster`.CoName AS COMP,ddretmst_ag.*, IFNULL(SMAN.AcName,SPACE(1)) AS SMAN,IFNULL(SMAN.CityName,SPACE(1)) AS SMAN_CITY FROM `ddretmst_ag` LEFT JOIN `accountmaster` CUST ON (`ddretmst_ag`.CUSTID = CUST.TrnasID) LEFT JOIN `accountmaster` SUPP ON (`ddretmst_ag`.SUPPID = SUPP.TrnasID) LEFT JOIN `accountmaster` SMAN ON (`ddretmst_ag`.SMANAC = SMAN.TrnasID) LEFT JOIN `companymaster` ON (`ddretmst_ag`.COID = `companymaster`.TrnasID) WHERE (ddretmst_ag.`TrnasID`=" & iVhid & ");"
            DT = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
            For Each r As DataRow In DT.Rows
                TXT_VHNO.Text = r.Item("VHNO")
                TXT_VHNO.Tag = r.Item("TrnasID")
                TXT_DATE.Value = Date.Parse(r.Item("TDATE")).ToShortDateString
                TXT_PAY_VH.Text = r.Item("PAYVHNO")
                TXT_PAY_VH.Tag = r.Item("PAYVHID")
                TXT_BIL_NO.Text = r.Item("BNO")
                TXT_BIL_NO.Tag = r.Item("BILID")
                TXT_COMPANY.Text = r.Item("COMP")
                TXT_COMPANY.Tag = r.Item("COID")
                TXT_CUSTOMER.Text = r.Item("CUST")
                TXT_CUSTOMER.Tag = r.Item("CUSTID")
                TXT_CUST_CITY.Text = r.Item("CUST_CITY")
                TXT_SUPPLER.Text = r.Item("SUPP")
                TXT_SUPPLER.Tag = r.Item("SUPPID")
                TXT_SUPP_CITY.Text = r.Item("SUPP_CITY")
                TXT_SMAN.Text = r.Item("SMAN")
                TXT_SMAN.Tag = r.Item("SMANAC")
                TXT_SMAN_CITY.Text = r.Item("SMAN_CITY")
                TXT_DD_NO.Text = r.Item("DDNO")
                TXT_DD_NO.Tag = r.Item("PAYRECD_ID")
                TXT_DDDT.Text = Date.Parse(r.Item("DDDT")).ToShortDateString
                TXT_BANK.Text = r.Item("BANK")
                TXT_DD_AMT.Text = Val(r.Item("DDAMT")).ToString("0.00")
                TXT_REASONS.Text = r.Item("REASON")
                TXT_REMARK.Text = r.Item("REMARK")
                ' Any nonzero flag value shows as checked.
                CHK_BILL_PAID.Checked = If(Val(r.Item("UPD")) = 0, False, True)
                CHK_COMM_PAID.Checked = If(Val(r.Item("COMMPAID")) = 0, False, True)
                CHK_DD_RET.Checked = If(Val(r.Item("DDTOPARTY")) = 0, False, True)
                ' Setting CHK_COMM_PAID above fires its CheckedChanged handler, which copies the
                ' DD amount or resets the field to 0.00. This line must run after that to restore
                ' the stored commission amount.
                TXT_COMM_PAID_AMT.Text = Val(r.Item("COM_PAID_AMT")).ToString("0.00")
                ' ETYPE is stored as the combo's index, so the database values must match the
                ' order of the combo's items.
                CMB_ETYPE.SelectedIndex = r.Item("ETYPE")
                ' A cleared voucher shows the status label, and the timer blinks it between two
                ' colours.
                If Val(r.Item("CLEAR")) = 1 Then
                    LBL_STATUS.Visible = True
                    TMR.Enabled = True
                Else
                    LBL_STATUS.Visible = False
                    TMR.Enabled = False
                End If
                Call TXT_SMAN.Select()
                Call TXT_SMAN.Focus()
            Next
            LoadDDRVoucher = True
        Catch ex As Exception
            LoadDDRVoucher = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadDDRVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    Private Sub TXT_DATE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DATE.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Call TXT_REASONS.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As System.Object, e As System.EventArgs) Handles BTN_PRINT.Click
        Call PrintCall(Val(TXT_VHNO.Tag))
    End Sub

    Private Sub BTN_DELETE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_DELETE.Click
        Dim strSQL As String = ""
        If Val(TXT_VHNO.Tag) > 0 Then
            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this DD Return?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Cursor = Cursors.WaitCursor
                ' Runs only when a voucher has been loaded, because Tag is above 0 only after
                ' LoadDDRVoucher. The delete and its commit go in one batch.
                strSQL = "delete from ddretmst_ag where (TrnasID=" & Val(TXT_VHNO.Tag) & "); commit;"
                If _Services.ExecuteQuery(strSQL, True, _CONN) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(CMB_ETYPE.Text & " has been deleted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Call ClearValues()
                End If
                Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub TXT_REASONS_Enter(sender As System.Object, e As System.EventArgs) Handles TXT_REASONS.Enter
        ' GetInputLanguage maps the combo's text to an input language, and that language becomes
        ' active while the reason field has focus.
        _LastLanguage = _COMNFNC.GetInputLanguage(CMB_LANG_REASON.Text)
        InputLanguage.CurrentInputLanguage = _LastLanguage
    End Sub

    Private Sub TXT_REMARK_Enter(sender As System.Object, e As System.EventArgs) Handles TXT_REMARK.Enter
        _LastLanguage = _COMNFNC.GetInputLanguage(CMB_LANG_REMARK.Text)
        InputLanguage.CurrentInputLanguage = _LastLanguage
    End Sub

    Private Sub TXT_REMARK_Leave(sender As System.Object, e As System.EventArgs) Handles TXT_REASONS.Leave, TXT_REMARK.Leave
        ' Leaving either text field restores the system default input language.
        _LastLanguage = InputLanguage.DefaultInputLanguage
        InputLanguage.CurrentInputLanguage = _LastLanguage
    End Sub

    Private Sub CMB_LANG_REASON_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_LANG_REASON.SelectedIndexChanged
        ' The setting is saved right away, so the chosen language is used again the next time the
        ' form opens.
        My.Settings.LNG_AGDDR_RESON = CMB_LANG_REASON.Text
        Call My.Settings.Save()
    End Sub

    Private Sub CMB_LANG_REMARK_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_LANG_REMARK.SelectedIndexChanged
        My.Settings.LNG_AGDDR_REMARK = CMB_LANG_REMARK.Text
        Call My.Settings.Save()
    End Sub

    Private Sub TMR_Tick(sender As System.Object, e As System.EventArgs) Handles TMR.Tick
        If LBL_STATUS.BackColor = System.Drawing.Color.RoyalBlue Then
            Me.LBL_STATUS.BackColor = System.Drawing.Color.Red
        Else
            Me.LBL_STATUS.BackColor = System.Drawing.Color.RoyalBlue
        End If
    End Sub

    Private Sub CHK_COMM_PAID_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CHK_COMM_PAID.CheckedChanged
        ' Checking the box offers the full DD amount as the default commission. Unchecking it
        ' disables the field and zeroes it.
        If CHK_COMM_PAID.Checked = True Then
            TXT_COMM_PAID_AMT.Enabled = True
            TXT_COMM_PAID_AMT.Text = TXT_DD_AMT.Text
        Else
            TXT_COMM_PAID_AMT.Enabled = False
            TXT_COMM_PAID_AMT.Text = "0.00"
        End If
    End Sub

    Private Sub TXT_SMAN_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_SMAN.KeyPress
        ' A full stop clears the salesman. An uppercase letter opens the lister seeded with that
        ' letter, while space opens it seeded with the current text. The lister is filtered by
        ' company and by the selected customer's id. Lowercase letters fall through and are typed
        ' normally.
        Select Case Asc(e.KeyChar)
            Case 46 '.
                TXT_SMAN.Text = ""
                TXT_SMAN.Tag = 0
                TXT_SMAN_CITY.Text = ""
            Case 65 To 90 'A - Z
                e.Handled = True
                Dim lst As New xtraLister(_CONN, False)
                Dim dT As DataTable
                dT = lst.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.AC, 0, _COMPNAYID, True, Val(TXT_CUSTOMER.Tag))
                ' A Nothing result leaves the current salesman unchanged.
                If IsNothing(dT) = False Then
                    TXT_SMAN.Text = dT.Rows(0).Item("PARTY")
                    TXT_SMAN.Tag = dT.Rows(0).Item("P_ID")
                    TXT_SMAN_CITY.Text = dT.Rows(0).Item("PGRP_CITY")
                End If
                Call lst.Dispose()
                ' The form moves to the next field only once a valid account id has been picked.
                If Val(TXT_SMAN.Tag) > 0 Then System.Windows.Forms.SendKeys.Send("{TAB}")
            Case 32 'Space(Search)
                e.Handled = True
                Dim LST As New xtraLister(_CONN, False)
                Dim DT As DataTable
                DT = LST.xShow(Me.MdiParent, TXT_SMAN.Text, ACCOUNTTYPES.AC, 0, _COMPNAYID, True, Val(TXT_CUSTOMER.Tag))
                If IsNothing(DT) = False Then
                    TXT_SMAN.Text = DT.Rows(0).Item("PARTY")
                    TXT_SMAN.Tag = DT.Rows(0).Item("P_ID")
                    TXT_SMAN_CITY.Text = DT.Rows(0).Item("PGRP_CITY")
                End If
                Call LST.Dispose()
                If Val(TXT_SMAN.Tag) > 0 Then System.Windows.Forms.SendKeys.Send("{TAB}")
            Case 13 'ENTER
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub TXT_SMAN_TextChanged(sender As System.Object, e As System.EventArgs) Handles TXT_SMAN.TextChanged
        ' Blank or whitespace-only text also resets the id, so no stale salesman id survives.
        If TXT_SMAN.Text.Trim.Length = 0 Then
            TXT_SMAN.Text = ""
            TXT_SMAN.Tag = 0
            TXT_SMAN_CITY.Text = ""
        End If
    End Sub

    Private Sub ManageSaleChallan()
        Dim Str As String = ""
        Dim dt As New DataTable
        Dim iBillId As Integer = 0
        Try
            ' Runs only when commission is not paid and the payment slip has no recdtrn_trans_ag
            ' rows with typeid -1. In that case the bill linked from recdtrn_ag is deleted.
            If CHK_COMM_PAID.Checked = False Then
                Str = "select * from recdtrn_trans_ag where (slipid=" & Val(TXT_PAY_VH.Tag) & ") and (typeid=-1);"
                dt = _COMNFNC.GetData(Str, _CONN, False)
                If dt.Rows.Count <= 0 Then
                    dt.Reset()
                    Str = "select brkchlnid from recdtrn_ag where (trnasid=" & Val(TXT_PAY_VH.Tag) & ");"
                    dt = _COMNFNC.GetData(Str, _CONN, False)
                    ' If no recdtrn_ag row exists, Rows(0) throws, and the Catch block reports it
                    ' without deleting anything.
                    iBillId = Val(dt.Rows(0).Item("brkchlnid"))
                    Str = "delete from billmaster where (trnasid=" & iBillId & "); commit;"
                    Str = Str & "delete from ctrans where (billtransid=" & iBillId & "); commit;"
                    ' The bill header and its ctrans lines are deleted in one batch. The link on
                    ' the payment row is reset to 0 only if that batch succeeds, so it is never
                    ' cleared while the bill still exists.
                    If _COMNFNC.ExecuteQry(Str, _CONN) Then
                        Str = "update recdtrn_ag set brkchlnid=0 where (trnasid=" & Val(TXT_PAY_VH.Tag) & "); commit;"
                        Call _COMNFNC.ExecuteQry(Str, _CONN)
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ManageSaleChallan]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' dt is reassigned by each GetData call, so only the last table is disposed here.
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
    End Sub

End Class
