Imports DevExpress.XtraEditors

Public Class XtraReleaseNote

    Private pdf_file As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pdf_file = My.Application.Info.DirectoryPath & "\DOCS\chngs.pdf"
    End Sub

    Public Sub XShow(parent As Form)
        If (IO.File.Exists(pdf_file) = True) Then
            Me.Text = "Release Note"
            pdf_view.LoadDocument(pdf_file)
            ' Blocks until the user closes it.
            Me.ShowDialog(parent)
        Else
            XtraMessageBox.Show("File not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Without the file the dialog is never shown and the form is disposed at once.
            CloseMe()
        End If
    End Sub

    Private Sub CloseMe()
        Try
            If Not IsNothing(pdf_view) Then pdf_view.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub


    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing disposes the viewer and the form, so an instance cannot be shown again.
    ''' </summary>
    Private Sub XtraPDFView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
End Class
