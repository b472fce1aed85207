' Validates and saves the configuration form and keeps dependent inputs in step with their
' checkboxes. OK saves through SaveTags and closes only when saving succeeds, but first blocks
' saving if detailed purchase is checked without an Entry Pad Template.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraAgConfig
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        If CHK_DET_PUCH.Checked = True Then

            ' Val returns 0 for an empty or non-numeric Tag, so an unset template is rejected
            ' before anything is saved.
            If Val(CMB_EPT.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Entry Pad Template. You should set EPT, if purchase in detail.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' When SaveTags returns False the form stays open and no message is shown here.
            If SaveTags() = True Then
                XtraMessageBox.Show("Configurations have been set.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If


        Else
            If SaveTags() = True Then
                XtraMessageBox.Show("Configurations have been set.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If


    End Sub

    Private Sub CHK_DHARA_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_DHARA.CheckedChanged
        TXT_DHARA_DAYS.Enabled = CHK_DHARA.Checked
    End Sub

    Private Sub CHK_SMS_PAYMENT_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SMS_PAYMENT.CheckedChanged
        RB_PAY_SMS.Enabled = CHK_SMS_PAYMENT.Checked

        If CHK_SMS_PAYMENT.Checked = True Then
            ' Selecting the first option on enable ensures a payment SMS choice always exists once
            ' turned on.
            If RB_PAY_SMS.SelectedIndex = -1 Then
                RB_PAY_SMS.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub BTN_SMS_FORMATS_Click(sender As Object, e As EventArgs) Handles BTN_SMS_FORMATS.Click
        Dim xObj As New GARRETRA.Core.xtraSMSFormat

        ' The checkbox states are read at click time, so unsaved toggles are passed along.
        xObj.xShow(_PARANTFRM, _CONN, CHK_SMS_PAYMENT.Checked, CHK_SMS_PURCHASE.Checked, _DATABASE)
    End Sub

End Class
