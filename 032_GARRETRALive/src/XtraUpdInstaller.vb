' Downloads and applies a live update for the installer, then launches the schema sync tool
' against the chosen database. Xshow first checks connectivity and asks whether a newer installer
' exists. If one does, StartDownload starts the background worker, whose DoWork streams the zip to
' disk and reports progress through ChangeTexts and DownloadComplete, marshalled to the UI thread
' by Invoke. DownloadComplete extracts the zip and, on success, RunLiveUpdate starts syncshema.exe
' from the liveupd folder; without a newer installer RunLiveUpdate runs at once. The cancel
' button's text doubles as the download state, and closing the form goes through CloseMe.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports GARRETRA.Core
Public Class XtraUpdInstaller

    Private current_selected_db As String

    ''' <summary>
    ''' Field initializers run in declaration order, so this path must come before destination_file,
    ''' which is built from it; the trailing backslash lets file names be appended directly.
    ''' </summary>
    Private destination_file_path As String = My.Application.Info.DirectoryPath + "\liveupd\"

    Private destination_file As String = destination_file_path + "liveupd.zip"

    ''' <summary>
    ''' The database name is passed unchanged after /a when syncshema.exe is launched.
    ''' </summary>
    Public Sub New(databasename As String)

        InitializeComponent()
        Me.current_selected_db = databasename

    End Sub
    Public Sub Xshow(parent As Form)

        Me.Text = My.Application.Info.Title + " - Live Installer Update"

        Me.PBAR.Position = 0

        ' Required so that CancelAsync from the cancel button or CloseMe sets CancellationPending,
        ' which DoWork polls between reads.
        Me.BCKGNDWRKR.WorkerSupportsCancellation = True
        If IsInternetConnected Then
            If InstallerVersionAvailable() Then
                StartDownload()
                ' StartDownload returns at once, so the modal dialog is shown while the worker
                ' downloads; the flow continues in DownloadComplete.
                MyBase.ShowDialog(parent)
            Else
                ' No newer installer: the syncshema.exe already in the liveupd folder is launched
                ' without downloading, and the dialog is never shown.
                RunLiveUpdate()
            End If
        Else
            XtraMessageBox.Show("This site can’t be reached. Check your internet connection.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CloseMe()
        End If


    End Sub

    ''' <summary>
    ''' Copies the upd folder and server.garretra into the liveupd folder, overwriting existing
    ''' copies, before asking Update whether an installer update exists.
    ''' </summary>
    Private Function InstallerVersionAvailable() As Boolean
        Dim available As Boolean = False
        Dim version As String = ""
        Dim currentAppPath As String = My.Application.Info.DirectoryPath

        Dim liveupda As New Update
        My.Computer.FileSystem.CopyDirectory(currentAppPath + "\upd", destination_file_path + "\upd", True)
        My.Computer.FileSystem.CopyFile(currentAppPath + "\server.garretra", destination_file_path + "\server.garretra", True)
        available = liveupda.IsInstallerUpdateAvailable(version, False)
        ' Moves instver.ini from the application folder into upd by a copy followed by a delete.
        My.Computer.FileSystem.CopyFile(currentAppPath + "\instver.ini", currentAppPath + "\upd\instver.ini", True)
        If File.Exists(currentAppPath + "\instver.ini") Then File.Delete(currentAppPath + "\instver.ini")

        If Not IsNothing(liveupda) Then liveupda.DisposeMe()
        liveupda = Nothing

        Return available
    End Function

    ''' <summary>
    ''' With UseShellExecute off, the executable path is started directly; for a database named shop
    ''' the arguments are " /a shop". On success the form closes; on failure the error is shown and
    ''' the form stays open. The finally block restores the cursor in both cases.
    ''' </summary>
    Private Sub RunLiveUpdate()
        Dim pinfo As ProcessStartInfo

        Try

            Me.Cursor = Cursors.WaitCursor

            pinfo = New ProcessStartInfo
            pinfo.UseShellExecute = False
            pinfo.FileName = destination_file_path + "syncshema.exe"

            pinfo.Arguments = " /a " + Me.current_selected_db

            pinfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
            Process.Start(pinfo)
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show("[RunLiveUpdate]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            pinfo = Nothing
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Cancels a running worker and disposes it; the form itself is disposed only when the worker
    ''' was idle at that moment. Exceptions are swallowed because this runs during FormClosing and
    ''' on Xshow's offline path.
    ''' </summary>
    Private Sub CloseMe()

        Try
            Dim busy As Boolean = False
            If Not IsNothing(BCKGNDWRKR) Then
                busy = BCKGNDWRKR.IsBusy
                If busy Then
                    BCKGNDWRKR.CancelAsync()

                End If
                BCKGNDWRKR.Dispose()
            End If

            If Not busy Then
                Dispose(True)
                GC.SuppressFinalize(Me)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Any failure to open the address, such as a DNS error or a timeout, counts as offline; the
    ''' stream is opened but never read.
    ''' </summary>
    Private Shared Function IsInternetConnected() As Boolean
        Try
            Using client As New WebClient()
                Using dataStream As Stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The button text is the state: while it reads Cancel, a click cancels the worker and switches
    ''' the text to Close, and a later click closes the form. DownloadComplete also sets it to
    ''' Close.
    ''' </summary>
    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        If BTN_CANCEL.Text = "Close" Then
            Me.Close()
        Else
            BTN_CANCEL.Text = "Close"
            If BCKGNDWRKR.IsBusy Then
                BCKGNDWRKR.CancelAsync()
            End If

        End If

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so every UI update goes through MyBase.Invoke, which waits until
    ''' the UI thread has run the delegate. A failed request shows the error and is reported through
    ''' DownloadComplete(True), the same as a cancellation.
    ''' </summary>
    Private Sub BCKGNDWRKR_DoWork(sender As Object, e As DoWorkEventArgs) Handles BCKGNDWRKR.DoWork

        Const URL As String = "https://updates.example/liveupd/liveupd.zip"
        Dim download As HttpWebResponse
        Dim outFile As System.IO.FileStream
        Dim totalbytesfetched As Long

        Try
            System.Net.ServicePointManager.Expect100Continue = True
            ' Restricts connections to TLS 1.1 or 1.2; the setting is process-wide.
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            Dim requestUri As Uri = New Uri(URL)
            Dim httpRequest As HttpWebRequest = CType(WebRequest.Create(requestUri), HttpWebRequest)
            download = DirectCast(httpRequest.GetResponse(), HttpWebResponse)
        Catch ex As Exception
            XtraMessageBox.Show("[Download]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim d As DownloadCompleteSafe = New DownloadCompleteSafe(AddressOf DownloadComplete)
            MyBase.Invoke(d, New Object() {True})
            Return
        End Try


        ' ContentLength is -1 when the server sends no length, and that keeps the percentage below
        ' at 0.
        Dim filesize As Long = CLng(download.ContentLength)
        Dim changetextssafely As ChangeTextsSafe = New ChangeTextsSafe(AddressOf ChangeTexts)

        Try
        MyBase.Invoke(changetextssafely, New Object() {filesize, 0, 0, 0})
        outFile = New System.IO.FileStream(Me.destination_file, IO.FileMode.Create)

        Dim downloadTimer As Stopwatch = New Stopwatch()
        Dim speed As Double = -1
        Dim counter As Integer = 0

        While (True)
            ' Cancellation is checked once per read, so a cancel takes effect within one more
            ' 4096-byte chunk.
            If BCKGNDWRKR.CancellationPending Then
                Exit While
            End If
            If download.StatusCode = HttpStatusCode.OK Then
                downloadTimer.Start()

                Dim buffer As Byte() = New Byte(4095) {}
                Dim length As Integer = download.GetResponseStream().Read(buffer, 0, 4096)
                totalbytesfetched += length

                ' For example, 2048 of 8192 bytes gives 25.
                Dim percentage As Short = If(filesize > 0, CShort((totalbytesfetched * 100) / filesize), CShort(0))

                MyBase.Invoke(changetextssafely, New Object() {filesize, totalbytesfetched, percentage, speed})
                ' A zero-byte read marks the end of the stream; progress is reported before this
                ' check, so the final percentage is still shown.
                If length = 0 Then

                    Exit While
                End If
                outFile.Write(buffer, 0, length)
                downloadTimer.Stop()
                counter += 1
                If counter >= 5 Then
                    ' The timer covers only the five read-and-write rounds. 20480 is five
                    ' 4096-byte buffers, so 500 elapsed ms gives 40960 bytes per second; speed
                    ' stays -1 until the fifth chunk.
                    speed = 20480 / (downloadTimer.ElapsedMilliseconds / 1000)
                    downloadTimer.Reset()
                    counter = 0
                End If

            End If
        End While

        Finally
            ' Runs even when the loop throws, so the zip file and the response are always
            ' released.
            If Not IsNothing(outFile) Then
                outFile.Close()
                outFile.Dispose()
            End If
            download.GetResponseStream().Close()
            download.Dispose()
        End Try

        ' A cancelled download leaves a partial zip, which is deleted before reporting.
        If BCKGNDWRKR.CancellationPending Then
            File.Delete(Me.destination_file)
            Dim d As DownloadCompleteSafe = New DownloadCompleteSafe(AddressOf DownloadComplete)
            MyBase.Invoke(d, New Object() {True})
        Else
            Dim d As DownloadCompleteSafe = New DownloadCompleteSafe(AddressOf DownloadComplete)
            MyBase.Invoke(d, New Object() {False})
        End If

    End Sub
    Public Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Long, ByVal percent As Integer, ByVal speed As Double)

    ''' <summary>
    ''' Called on the UI thread via Invoke from DoWork. syncshema.exe is launched only when
    ''' extraction succeeds; otherwise the form stays open showing Download complete.
    ''' </summary>
    Public Sub DownloadComplete(cancelled As Boolean)
        Me.BTN_CANCEL.Text = "Close"
        Me.PBAR.EditValue = 0
        If Not cancelled Then
            Me.LabelControl1.Text = "Download complete"
            If UpdateLiveInstaller() Then
                RunLiveUpdate()
            End If
        Else
            Me.LabelControl1.Text = "Download cancelled"
        End If
    End Sub

    ''' <summary>
    ''' Extracts liveupd.zip into the liveupd folder and lets Core drive the progress bar and label
    ''' with the given prefix. Success also requires server.garretra to exist there afterwards.
    ''' Errors are shown and count as failure, and Core is disposed in every case.
    ''' </summary>
    Private Function UpdateLiveInstaller() As Boolean
        Dim success As Boolean = False
        Dim zipCore As Core = Nothing
        Try
            zipCore = New Core("mysql")
            If zipCore.ExtractZipToFolder(destination_file_path, destination_file_path + "liveupd.zip", "Updating installer: ", Me.PBAR, Me.LabelControl1, Nothing) Then
                success = File.Exists(destination_file_path + "\server.garretra")
            End If
        Catch ex As Exception
            success = False

            XtraMessageBox.Show("[UpdateLiveInstaller]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(zipCore) Then zipCore.DisposeMe()
            zipCore = Nothing
        End Try

        Return success
    End Function
    Public Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)

    Public Sub ChangeTexts(ByVal length As Long, ByVal position As Long, ByVal percent As Integer, ByVal speed As Double)
        Me.PBAR.EditValue = percent

    End Sub

    ''' <summary>
    ''' Creates the liveupd folder if needed and removes any earlier zip. RunWorkerAsync is skipped
    ''' while the worker is busy, since it would throw.
    ''' </summary>
    Private Sub StartDownload()

        If Not Directory.Exists(destination_file_path) Then Directory.CreateDirectory(destination_file_path)
        If File.Exists(destination_file) Then File.Delete(destination_file)
        Me.BTN_CANCEL.Text = "Cancel"
        If Not BCKGNDWRKR.IsBusy Then BCKGNDWRKR.RunWorkerAsync()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Every close path, including the button and RunLiveUpdate, reaches CloseMe through this
    ''' handler.
    ''' </summary>
    Private Sub XtraUpdInstaller_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
End Class
