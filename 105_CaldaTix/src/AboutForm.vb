''' <summary>
''' Help > About: the program's name, version and copyright, read from the assembly
''' (My.Application.Info). The main window shows it through My.Forms.AboutForm.
''' </summary>
Public Class AboutForm
    Inherits System.Windows.Forms.Form

    Private ReadOnly LBL_INFO As New Label
    Private WithEvents BTN_OK As New Button

    Public Sub New()
        Text = "About " & My.Application.Info.Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 150)
        LBL_INFO.SetBounds(12, 12, 336, 90)
        LBL_INFO.Text = My.Application.Info.Title & vbCrLf & "Version " & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.Copyright
        BTN_OK.SetBounds(273, 115, 75, 23)
        BTN_OK.Text = "OK"
        AcceptButton = BTN_OK
        CancelButton = BTN_OK
        Controls.AddRange(New Control() {LBL_INFO, BTN_OK})
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Close()
    End Sub

End Class
