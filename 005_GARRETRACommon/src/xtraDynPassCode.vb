' Modal dialog that asks for a passcode built from today's date and reports whether it was entered
' correctly. xShow disables OK, shows the form over the given parent and, once it closes, returns
' the _RETURN flag. Only a matching ValidatePassword sets that flag to True, while Cancel and
' Escape set it to False.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Public Class xtraDynPassCode

    ''' <summary>
    ''' Result handed back by xShow; it becomes True only after a correct passcode.
    ''' </summary>
    Dim _RETURN As Boolean = False

    Public Function xShow(ByVal parant As Form) As Boolean
        Me.Text = "Passward Required"
        BTN_OK.Enabled = False
        ' This call blocks until the form closes, so the return below reads the final outcome.
        Me.ShowDialog(parant)

        Return _RETURN
    End Function

    Private Sub xtraDynPassCode_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Only an unmodified Escape acts as Cancel.
        If e.Control = False And e.Shift = False And e.Alt = False Then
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
        ' The expected code is the two-digit day, then the four-digit year, then a fixed suffix,
        ' rebuilt from the clock on each attempt; on day 5 it starts with "05".
        Dim DtNow As String = Now.Day.ToString("00") + Now.Year.ToString("0000") + "@YOUR_PASSCODE_SUFFIX"
        Try
            ' This is an exact, case-sensitive match on the untrimmed text.
            If TXT_PASS.Text = DtNow Then
                _RETURN = True
                Me.Close()
            Else
                XtraMessageBox.Show("Invalid password.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' On failure the text is selected so the next attempt overwrites it.
                TXT_PASS.SelectAll()
                TXT_PASS.Focus()
                _RETURN = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ValidatePassword]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        ValidatePassword()
    End Sub

    Private Sub TXT_PASS_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_PASS.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            ' Only an unmodified Enter submits, through the OK button's click handler.
            If e.KeyCode = Keys.Enter Then
                BTN_OK.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_PASS_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_PASS.EditValueChanged
        ' Whitespace-only input keeps OK disabled.
        BTN_OK.Enabled = TXT_PASS.Text.Trim.Length > 0
    End Sub

End Class
