' Shows an image in a modal dialog over a parent form, closes on the button or a bare Escape key,
' and disposes itself once the dialog returns.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Public Class XtraImgZoom

    Sub XShowMe(parent As Form, img As Image)
        Me.Text = "Zoom Image"
        picEdit.Image = img
        ShowDialog(parent)

        ' ShowDialog blocks until the form closes, so disposal runs only afterwards.
        Dispose(True)

        GC.SuppressFinalize(Me)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub XtraImgZoom_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        picEdit = Nothing
    End Sub

    Private Sub XtraImgZoom_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape pressed with Shift, Alt or Control held is ignored.
        If Not e.Shift And Not e.Alt And Not e.Control And e.KeyCode = Keys.Escape Then
            btnClose.PerformClick()
        End If
    End Sub
End Class
