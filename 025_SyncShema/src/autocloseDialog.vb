''' <summary>
''' Shows a modal message whose OK button counts down once a second from five and then clicks itself
''' to close the dialog. ShowUI sets the caption and message and starts the timer before ShowDialog
''' blocks. Each tick lowers the counter and updates the button text. Closing disposes the timer and
''' the form, so each instance serves one showing.
''' </summary>
Public Class autocloseDialog

    Private close_counter As Int32

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        close_counter = 5
    End Sub
    Public Sub ShowUI(Caption As String, Message As String)
        Me.Text = Caption
        LBL_MSG.Text = Message
        TMR.Interval = 1000
        BTN_OK.Text = "OK (" + close_counter.ToString("00") + ")"
        TMR.Enabled = True
        Me.ShowDialog()
    End Sub
    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Me.Close()
    End Sub

    Private Sub autocloseDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        TMR.Dispose()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    Private Sub TMR_Tick(sender As Object, e As EventArgs) Handles TMR.Tick
        close_counter -= 1
        BTN_OK.Text = "OK [" + close_counter.ToString("00") + "]"
        If close_counter <= 0 Then BTN_OK.PerformClick()
    End Sub

  
End Class
