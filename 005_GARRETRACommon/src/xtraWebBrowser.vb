' Modal dialog that opens the given address in an embedded browser with script error prompts
' suppressed.
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils

Public Class xtraWebBrowser
    Sub New()
        InitializeComponent()
    End Sub

    Public Sub xShow(ByVal parent As Form, ByVal searchString As String)
        ' Building the Uri first makes a malformed address throw before anything is shown.
        Dim thisURI As Uri = New Uri(searchString)
        Me.Text = "Search Over Web"
        webView.ScriptErrorsSuppressed = True
        webView.Navigate(searchString)
        Me.ShowDialog(parent)

        thisURI = Nothing
    End Sub

End Class
