' Derives the second and third day boxes as twice and four times the first box's value, or zero,
' on each change and at load.
Partial Public Class frmAgeningRpt180Days
    Inherits System.Windows.Forms.Form

    Private Sub TXT_DAY1_TextChanged(sender As Object, e As EventArgs) Handles TXT_DAY1.TextChanged
        Try


            ' Val gives 0 for empty or non-numeric text, so these zero both boxes.
            If Val(TXT_DAY1.Text) <= 0 Then
                TXT_DAY2.Text = 0
                TXT_DAY3.Text = 0

            Else
                ' 30 yields 60 and 120.
                TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
                TXT_DAY3.Text = Val(TXT_DAY1.Text) * 4

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Day One Change")

        End Try
    End Sub

    Private Sub frmAgeningRpt90Days_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Val(TXT_DAY1.Text) <= 0 Then
            TXT_DAY2.Text = 0
            TXT_DAY3.Text = 0

        Else
            TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
            TXT_DAY3.Text = Val(TXT_DAY1.Text) * 4

        End If

    End Sub

End Class
