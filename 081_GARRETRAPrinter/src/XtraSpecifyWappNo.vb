Imports DevExpress.XtraEditors

''' <summary>
''' Asks for the WhatsApp number (and the name) to send a report to, when the preview control's
''' "send to" is an alternative number.
''' </summary>
Public Class XtraSpecifyWappNo
    Inherits XtraForm

    Friend WithEvents TXT_NAME As New TextEdit
    Friend WithEvents TXT_MOBILE As New TextEdit
    Friend WithEvents BTN_OK As New SimpleButton
    Friend WithEvents BTN_CANCEL As New SimpleButton

    Public Sub New()
        Me.Text = "WhatsApp number"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New System.Drawing.Size(320, 120)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Dim l1 As New LabelControl With {.Text = "Name", .Location = New System.Drawing.Point(12, 15)}
        Dim l2 As New LabelControl With {.Text = "Mobile", .Location = New System.Drawing.Point(12, 45)}
        TXT_NAME.SetBounds(80, 12, 228, 22)
        TXT_MOBILE.SetBounds(80, 42, 228, 22)
        BTN_OK.Text = "OK"
        BTN_OK.SetBounds(152, 82, 75, 26)
        BTN_CANCEL.Text = "Cancel"
        BTN_CANCEL.SetBounds(233, 82, 75, 26)
        BTN_CANCEL.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {l1, l2, TXT_NAME, TXT_MOBILE, BTN_OK, BTN_CANCEL})
        Me.AcceptButton = BTN_OK
        Me.CancelButton = BTN_CANCEL
    End Sub

    ''' <summary>
    ''' Shows the dialog. Returns one row (recipientname, recipientmobile) when a number was given
    ''' and OK pressed, Nothing when cancelled.
    ''' </summary>
    Public Function XShow(ByVal pParent As Form) As DataTable
        If Me.ShowDialog(pParent) <> DialogResult.OK Then Return Nothing
        Dim t As New DataTable("RECIPIENT")
        t.Columns.Add("recipientname", GetType(String))
        t.Columns.Add("recipientmobile", GetType(String))
        t.Rows.Add(CStr(TXT_NAME.EditValue & ""), CStr(TXT_MOBILE.EditValue & "").Trim)
        Return t
    End Function

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        If CStr(TXT_MOBILE.EditValue & "").Trim.Length = 0 Then
            XtraMessageBox.Show("Enter the WhatsApp number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TXT_MOBILE.Select()
            Return
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
