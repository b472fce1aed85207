' Modal prompt that makes the user enter a reason and returns it trimmed. ShowMeNow labels and
' opens the dialog, and the text box's change handler turns on OK only when the text is not blank.
' The closing handler refuses to close while the text is blank, so the returned string is never
' empty.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Public Class XtraActionReason
    Dim returnValue As String = ""
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Shadows Function ShowMeNow(ByVal parent As Form, ByVal titletext As String) As String
        Me.Text = "Reason"
        LblTitle.Text = titletext & " [Max 5000 chars]"
        BtnOK.Enabled = False
        Me.ShowDialog(parent)
        Return returnValue
    End Function


    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        returnValue = TxtReason.Text.Trim
        Me.Close()
    End Sub

    Private Sub TxtReason_EditValueChanged(sender As Object, e As EventArgs) Handles TxtReason.EditValueChanged
        BtnOK.Enabled = TxtReason.Text.Trim.Length > 0
    End Sub

    Private Sub XtraActionReason_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If TxtReason.Text.Trim.Length > 0 Then
            returnValue = TxtReason.Text.Trim
        Else
            ' Cancelling here also stops the window's close box until some non-blank text exists.
            e.Cancel = True
        End If
    End Sub

    Private Sub XtraActionReason_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If ((Not e.Control) And (Not e.Shift) And (Not e.Alt)) Then
            ' Escape is routed to OK, not to cancel, so it can still only close the dialog once a
            ' reason is present.
            If e.KeyCode = Keys.Escape Then
                BtnOK.PerformClick()
            End If
        End If
    End Sub
End Class
