Namespace Global.millout

    ''' <summary>
    ''' The range dialog the carton print opens (as millout.frmBetween): a From and a To number,
    ''' both shown with the values given. OK hands them back in dtBetween, one column SRNO with the
    ''' From in row 0 and the To in row 1; Cancel leaves dtBetween without rows.
    ''' </summary>
    Public Class frmBetween
        Inherits System.Windows.Forms.Form

        Public ReadOnly dtBetween As New DataTable
        Private ReadOnly txtFrom As New TextBox With {.Left = 60, .Top = 12, .Width = 120}
        Private ReadOnly txtTo As New TextBox With {.Left = 60, .Top = 40, .Width = 120}
        Private WithEvents btnOK As New Button With {.Text = "&OK", .Left = 24, .Top = 72, .Width = 75}
        Private WithEvents btnCancel As New Button With {.Text = "&Cancel", .Left = 105, .Top = 72, .Width = 75}

        Public Sub New(ByVal pFrom As String, ByVal pTo As String)
            Text = "Between"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False : MinimizeBox = False
            ClientSize = New Size(200, 106)
            txtFrom.Text = pFrom : txtTo.Text = pTo
            Controls.AddRange(New Control() {New Label With {.Text = "From", .Left = 12, .Top = 15, .Width = 45}, txtFrom,
                                             New Label With {.Text = "To", .Left = 12, .Top = 43, .Width = 45}, txtTo, btnOK, btnCancel})
            AcceptButton = btnOK : CancelButton = btnCancel
            dtBetween.Columns.Add("SRNO")
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            dtBetween.Rows.Clear()
            dtBetween.Rows.Add(txtFrom.Text.Trim)
            dtBetween.Rows.Add(txtTo.Text.Trim)
            DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
            dtBetween.Rows.Clear()
            DialogResult = DialogResult.Cancel
        End Sub
    End Class
End Namespace
