''' <summary>
''' A status window: Show writes the message into lblStatus, displays the form and pumps pending
''' messages so the text paints while the caller keeps working.
''' </summary>
Public Class FrmAction

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Me.Show()
        Application.DoEvents()
    End Sub

    Sub SetCaption(Optional ByVal cCaption As String = "")
        Me.Text = cCaption
    End Sub

    Private Sub lblStatus_Click(sender As Object, e As EventArgs) Handles lblStatus.Click

    End Sub
End Class
