''' <summary>A small window that tells what the program is busy with (connecting, checking...).</summary>
Public Class FrmAction
    Inherits Form

    Friend WithEvents lblStatus As New Label

    Public Sub New()
        MyBase.New()
        ClientSize = New Size(292, 62)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ControlBox = False
        lblStatus.Dock = DockStyle.Fill
        lblStatus.TextAlign = ContentAlignment.MiddleCenter
        Controls.Add(lblStatus)
    End Sub

    ''' <summary>Shows the window with a message and lets it paint before the caller goes on.</summary>
    Public Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Me.Show()
        Application.DoEvents()
    End Sub

    Public Sub SetCaption(Optional ByVal cCaption As String = "")
        Me.Text = cCaption
        Application.DoEvents()
    End Sub
End Class
