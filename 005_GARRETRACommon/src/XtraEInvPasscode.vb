' Modal passcode check that returns True only when the typed text matches a code built from the
' current date. xShow disables OK and opens the dialog, and typing turns OK on for non-blank text.
' Enter presses OK and Escape presses Cancel. ValidatePassword records True and closes on a match;
' on a miss it reports an error and keeps the dialog open for another try.
Imports DevEx = DevExpress.XtraEditors

Public Class xtraEInvPasscode
    Dim _RETURN As Boolean = False
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Shadows Function xShow(ByVal parant As Form) As Boolean
        Me.Text = "Passcode Required"

        BTN_OK.Enabled = False
        ShowDialog(parant)
        Return _RETURN
    End Function

    Private Sub xtraEInvPasscode_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If ((Not e.Control) And (Not e.Shift) And (Not e.Alt)) Then
            If e.KeyCode = Keys.Escape Then
                BTN_CANCEL.PerformClick()
            End If
        End If
    End Sub

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        _RETURN = False
        Me.Close()
    End Sub

    Private Sub ValidatePassword()
        Dim Pass4 As String
        ' The expected code is the two-digit day of the month, then the four-digit year, then a
        ' fixed suffix. For example, day 7 gives "07". It is rebuilt on each attempt, so it
        ' changes when the local day changes.
        Pass4 = Now.Day.ToString("00") & Now.Year.ToString("0000") & "@GARRETRA"

        Try
            ' The comparison is exact and not trimmed, unlike the check that enables OK, so
            ' leading or trailing spaces cause a mismatch.
            If TXT_PASS.Text = Pass4 Then
                _RETURN = True
                Me.Close()
            Else
                DevEx.XtraMessageBox.Show("Invalid password.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Selecting the text lets the next attempt overwrite it directly.
                TXT_PASS.SelectAll()
                TXT_PASS.Focus()
                _RETURN = False
            End If
        Catch ex As Exception
            DevEx.XtraMessageBox.Show("[ValidatePassword]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        ValidatePassword()
    End Sub

    Private Sub TXT_PASS_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_PASS.KeyDown
        If ((Not e.Control) And (Not e.Shift) And (Not e.Alt)) Then
            If e.KeyCode = Keys.Enter Then
                BTN_OK.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_PASS_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_PASS.EditValueChanged
        BTN_OK.Enabled = (TXT_PASS.Text.Trim.Length > 0)
    End Sub
End Class
