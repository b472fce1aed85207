Public Class ParamDlg
    'This Screen is the Parameter Dailog that Will Encompass All Reports To Be "Run" (Or Generated)
    Public Event ReportOK()
    Public Event ReportCancel()

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' OK only notifies and leaves the dialog open.
        RaiseEvent ReportOK()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        RaiseEvent ReportCancel()
        ' ReportCancel handlers run before Close, so the dialog's controls are still usable
        ' inside them.
        Me.Close()
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ParamDlg_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Public Sub ResetProg()
        opBar.Value = 0
    End Sub
End Class
