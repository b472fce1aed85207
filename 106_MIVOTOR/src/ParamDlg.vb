Public Class ParamDlg
    Public Event ReportOK()
    Public Event ReportCancel()
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' OK leaves the form open; whoever handles ReportOK must close it.
        RaiseEvent ReportOK()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Handlers run before the form is closed, so they can still read its controls.
        RaiseEvent ReportCancel()
        MyBase.Close()
    End Sub
    Public Sub New()

        ' This call is required by the Win Form Designer.
        InitializeComponent()

    End Sub

    Private Sub ParamDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub ResetProg()
        opBar.Value = 0
    End Sub
End Class
