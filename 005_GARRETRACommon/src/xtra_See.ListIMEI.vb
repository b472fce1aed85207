''' <summary>
''' Lets the user edit an item name in a modal dialog and returns the result trimmed. xShow preloads
''' the original into both the label and the text box, then waits for OK or Cancel to set _RETURNTXT
''' and close.
''' </summary>
Public Class xtraTextChange
    Private _RETURNTXT As String = ""
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Function xShow(ByVal parant As Form, ByVal ItemName As String) As String
        Me.Text = "Change Item Name"
        _RETURNTXT = ItemName
        LBL_TXT.Text = ItemName
        ' The trailing space and the queued END key leave the caret after the name once the dialog
        ' runs; Trim on return drops the space.
        TXT_NEW.Text = ItemName & " "
        SendKeys.Send("{END}")
        Me.ShowDialog(parant)
        ' Closing with the window's X keeps the original name set above.
        Return _RETURNTXT.Trim
    End Function
    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        _RETURNTXT = LBL_TXT.Text
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        ' A blank or whitespace-only entry falls back to the original name.
        If TXT_NEW.Text.Trim.Length > 0 Then
            _RETURNTXT = TXT_NEW.Text
        Else
            _RETURNTXT = LBL_TXT.Text
        End If
        Me.Close()
    End Sub

    Private Sub xtraTextChange_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            Me.BTN_OK.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            Me.BTN_CANCEL.PerformClick()
        End If
    End Sub
End Class
