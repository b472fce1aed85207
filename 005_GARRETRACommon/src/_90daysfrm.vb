''' <summary>
''' The warning that a sale order shows when the party has bills pending longer than allowed:
''' the user confirms (Yes) to go on with the order or stops it (No).
''' </summary>
Public Class _90daysfrm
    Inherits System.Windows.Forms.Form

    Private ReadOnly lblMessage As New Label With {.AutoSize = False, .Dock = DockStyle.Top, .Height = 60, .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly btnYes As New Button With {.Text = "&Yes", .DialogResult = DialogResult.Yes, .Width = 80}
    Private ReadOnly btnNo As New Button With {.Text = "&No", .DialogResult = DialogResult.No, .Width = 80}

    Public Sub New()
        Text = My.Application.Info.Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        ClientSize = New Size(340, 110)
        btnYes.Location = New Point(80, 70) : btnNo.Location = New Point(180, 70)
        Controls.AddRange(New Control() {lblMessage, btnYes, btnNo})
        AcceptButton = btnNo : CancelButton = btnNo
    End Sub

    ''' <summary>Shows the warning for bills pending pDays days; True when the user goes on.</summary>
    Public Function xShow(ByVal pParent As Form, ByVal pDays As Integer) As Boolean
        lblMessage.Text = "This party has bills pending for more than " & pDays & " days." & vbCrLf & "Do you want to continue?"
        Using Me
            Return ShowDialog(pParent) = DialogResult.Yes
        End Using
    End Function
End Class
