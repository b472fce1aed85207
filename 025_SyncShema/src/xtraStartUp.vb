''' <summary>
''' SyncShema's main form. It shows while it picks the job from the command line (InitializeApp)
''' and closes when that job is over, which ends the program:
''' - without /a: the manual schema update from the upd folder (syncform);
''' - /a /o (Help > Check for Updates): the installer check, which brings the live installer in
'''   liveupd up to date and starts it as "syncshema.exe /a database";
''' - /a alone (that started copy): the product check; a newer release opens xtraLiveUpdate.
''' </summary>
Public Class xtraStartUp

    Private Sub xtraStartUp_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Text = My.Application.Info.Title
        Application.DoEvents()
        Try
            If Not InitializeApp.AUTO_UPDATE_MODE Then
                LblStatus.Text = "Update Database Schema"
                Application.DoEvents()
                Dim frm As New syncform
                If Not frm.IsDisposed Then frm.ShowDialog(Me)
            ElseIf InitializeApp.UPDATE_ONLINE Then
                LblStatus.Text = "Checking for installer updates..."
                Application.DoEvents()
                Dim installer As New GARRETRA.Live.XtraUpdInstaller(InitializeApp.CURRENT_DATABASE)
                installer.Xshow(Me)
            Else
                LblStatus.Text = "Checking for updates..."
                Application.DoEvents()
                CheckForUpdate()
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[StartUp]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Close()
        End Try
    End Sub

    Private Sub CheckForUpdate()
        Dim new_version As String = ""
        Dim live_update As New GARRETRA.Live.Update
        Try
            If live_update.IsUpdateAvailable(new_version) Then
                Dim frm As New xtraLiveUpdate(InitializeApp.CURRENT_DATABASE)
                If Not frm.IsDisposed Then frm.XShow()
            ElseIf new_version.Length > 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("You are using the latest version " & new_version & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Update information could not be read. Check your internet connection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Finally
            live_update.DisposeMe()
        End Try
    End Sub
End Class
