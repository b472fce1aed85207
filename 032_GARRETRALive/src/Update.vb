' Checks a remote server for new database and installer versions, and downloads an update archive
' in the background while reporting progress to DevExpress controls supplied by the caller. The
' constructor derives the working path and every local file name from the executable's location.
' IsUpdateAvailable and IsInstallerUpdateAvailable download a version file next to the application
' and compare its first line with the local copy under the upd folder. DownloadUpdateFile starts
' the BackgroundWorker, whose DoWork handler streams the archive to disk and calls ChangeTexts
' after each read; RunWorkerCompleted then sets the flag read through GetProcessCompletedStatus.
' The progress controls are optional, and they must be set before a download starts for them to be
' updated.
Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.DragDrop
Imports C1.Win.C1FlexGrid
Imports C1.C1Zip
Imports System.ComponentModel

Public Class Update
    Dim Control_ProgressBar As ProgressBarControl
    Dim Control_Progress_Msg As LabelControl
    Dim Control_Speed As LabelControl
    ''' <summary>
    ''' Reset to False when each download starts and set only by the worker's completion handler, so
    ''' callers can poll it through GetProcessCompletedStatus.
    ''' </summary>
    Dim Control_Process_Completed As Boolean = False
    Dim Control_File_Size As LabelControl
    Dim Control_File_Downloaded As LabelControl
    Dim Control_Percentage As LabelControl
    Dim Bck_Worker As BackgroundWorker
    Private app_working_path, source_version_file, download_file_link, destination_folder As String
    Private destination_version_file, update_download_link As String
    Private update_file, downloaded_file, destination_instaler_ver_file, instaler_ver_download_link As String
    Private source_instaler_ver_file As String

    ''' <summary>
    ''' When the executable runs from a liveupd folder, the working path is the folder above it; for
    ''' example, "C:\App\LiveUpd\" gives index 6 and a working path of "C:\App". Any other location,
    ''' or a match at index 0, uses the executable's own folder.
    ''' </summary>
    Public Sub New()
        Dim tmp As String = My.Application.Info.DirectoryPath & "\"
        Dim idx As Integer = tmp.ToLower.IndexOf("\liveupd\")
        If idx > 0 Then
            app_working_path = tmp.ToString.Substring(0, idx)
        Else
            app_working_path = My.Application.Info.DirectoryPath
        End If

        destination_folder = app_working_path & "\"
        destination_version_file = destination_folder & "dbver.ini"
        destination_instaler_ver_file = destination_folder & "instver.ini"
        source_version_file = app_working_path & "\upd\dbver.ini"
        source_instaler_ver_file = app_working_path & "\upd\instver.ini"
        download_file_link = "https://updates.example/liveupd/dbver.ini"
        instaler_ver_download_link = "https://updates.example/liveupd/instver.ini"
        update_download_link = "https://updates.example/download/updsas_47.zip"
        ' Uses a 12-hour clock with an AM/PM designator, so the name changes once a minute. The
        ' same name appears in the progress message.
        downloaded_file = "updsas_" & Now.ToString("dd_MM_yyyy_hh_mm_tt") & ".zip"
        update_file = app_working_path & "\" & downloaded_file

        Bck_Worker = New BackgroundWorker
        Bck_Worker.WorkerSupportsCancellation = True
        AddHandler Bck_Worker.DoWork, AddressOf Bck_Worker_DoWork
        AddHandler Bck_Worker.RunWorkerCompleted, AddressOf Bck_Worker_RunWorkerCompleted
    End Sub

    Public ReadOnly Property GetApplicationWorkingPath() As String
        Get
            Return app_working_path
        End Get
    End Property

    Public ReadOnly Property GetDownloadedFile() As String
        Get
            Return update_file
        End Get
    End Property

    Public WriteOnly Property SetProgressBarControl() As ProgressBarControl
        Set(value As ProgressBarControl)
            Control_ProgressBar = value
        End Set
    End Property

    Public WriteOnly Property SetProgressMessageControl() As LabelControl
        Set(value As LabelControl)
            Control_Progress_Msg = value
        End Set
    End Property

    Public WriteOnly Property SetSpeedControl() As LabelControl
        Set(value As LabelControl)
            Control_Speed = value
        End Set
    End Property

    Public WriteOnly Property SetFileSizeControl() As LabelControl
        Set(value As LabelControl)
            Control_File_Size = value
        End Set
    End Property

    Public WriteOnly Property SetFileDownloadedControl() As LabelControl
        Set(value As LabelControl)
            Control_File_Downloaded = value
        End Set
    End Property

    Public WriteOnly Property SetProcessPercentage() As LabelControl
        Set(value As LabelControl)
            Control_Percentage = value
        End Set
    End Property

    Public ReadOnly Property GetProcessCompletedStatus() As Boolean
        Get
            Return Control_Process_Completed
        End Get
    End Property

    ''' <summary>
    ''' Reads the downloaded version file, which GetVersion has already trimmed and upper-cased, and
    ''' keeps the text between the first and second "%"; for a line "a % b" the result is "B".
    ''' Returns an empty string when the file is absent, for example after DownloadUpdateFile has
    ''' deleted it.
    ''' </summary>
    Public ReadOnly Property GetNewVersion() As String
        Get
            GetNewVersion = ""
            GetNewVersion = GetVersion(destination_version_file)
            If GetNewVersion.Contains("%") Then GetNewVersion = GetNewVersion.Split("%"c)(1).Trim
        End Get
    End Property

    Public ReadOnly Property GetInstallerNewVersion() As String
        Get
            GetInstallerNewVersion = ""
            GetInstallerNewVersion = GetVersion(destination_instaler_ver_file)
            If GetInstallerNewVersion.Contains("%") Then GetInstallerNewVersion = GetInstallerNewVersion.Split("%"c)(1).Trim
        End Get
    End Property

    ''' <summary>
    ''' Any failure to open a stream to the public web page, including timeouts and proxy errors, is
    ''' treated as no connection.
    ''' </summary>
    Public Function IsInternetConnected() As Boolean
        Try
            Using client = New WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads the remote version file, then compares its first line with the local one under
    ''' upd. Any difference counts as an update, not only a higher value, and a missing local file
    ''' reads as an empty string, which also counts as a difference. NewVersion is left empty when
    ''' offline or when the download fails.
    ''' </summary>
    Public Function IsUpdateAvailable(ByRef NewVersion As String, Optional FrequentCheck As Boolean = False) As Boolean
        IsUpdateAvailable = False
        Dim source_ver As String = ""
        Dim destination_ver As String = ""
        Try
            ' FrequentCheck skips the wait cursor so that background polling does not change the
            ' pointer.
            If Not FrequentCheck Then Cursor.Current = Cursors.WaitCursor
            NewVersion = ""
            If IsInternetConnected() Then
                If DownloadVersionFile() Then
                    source_ver = GetVersion(source_version_file)
                    destination_ver = GetVersion(destination_version_file)
                    ' Needs at least one "%" in the downloaded line. Without one, index 1 is out
                    ' of range, and the catch below reports the exception and returns False.
                    NewVersion = destination_ver.Split("%"c)(1).Trim
                    IsUpdateAvailable = (source_ver <> destination_ver)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[IsUpdateAvailable]" & vbNewLine & ex.Message, "Product Live Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
            IsUpdateAvailable = False
        Finally
            If Not FrequentCheck Then Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Runs the same sequence as IsUpdateAvailable on the installer version files. Here a failed
    ''' download is reported with a message box by DownloadInstallerVersionFile.
    ''' </summary>
    Public Function IsInstallerUpdateAvailable(ByRef NewInstallerVersion As String, Optional FrequentCheck As Boolean = False) As Boolean
        IsInstallerUpdateAvailable = False
        Dim source_ver As String = ""
        Dim destination_ver As String = ""
        Try
            If Not FrequentCheck Then Cursor.Current = Cursors.WaitCursor
            NewInstallerVersion = ""
            If IsInternetConnected() Then
                If DownloadInstallerVersionFile() Then
                    source_ver = GetVersion(source_instaler_ver_file)
                    destination_ver = GetVersion(destination_instaler_ver_file)
                    NewInstallerVersion = destination_ver.Split("%"c)(1).Trim
                    IsInstallerUpdateAvailable = (source_ver <> destination_ver)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[IsInstallerUpdateAvailable]" & vbNewLine & ex.Message, "Product Live Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
            IsInstallerUpdateAvailable = False
        Finally
            If Not FrequentCheck Then Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns only the first line, trimmed and upper-cased, so comparisons ignore case and
    ''' surrounding spaces. A missing, empty or unreadable file gives an empty string.
    ''' </summary>
    Private Function GetVersion(VersionFile As String) As String
        GetVersion = ""
        Dim sr As StreamReader = Nothing
        Try
            If File.Exists(VersionFile) Then
                sr = New StreamReader(VersionFile)
                GetVersion = If(sr.ReadLine, "")
                sr.Close()
            End If
        Catch ex As Exception
            GetVersion = ""
        Finally
            If IsNothing(sr) = False Then sr.Dispose()
        End Try
        Return GetVersion.Trim.ToUpper
    End Function

    Private Function DownloadVersionFile() As Boolean
        DownloadVersionFile = False
        Try
            If Not Directory.Exists(destination_folder) Then Directory.CreateDirectory(destination_folder)
            ' The old copy is deleted first, so a failed download leaves no stale file to compare
            ' against. Failures return False without any message.
            If File.Exists(destination_version_file) Then File.Delete(destination_version_file)
            Using hhfile = New WebClient
                hhfile.UseDefaultCredentials = True
                hhfile.Credentials = CredentialCache.DefaultCredentials
                hhfile.DownloadFile(download_file_link, destination_version_file)
            End Using
            DownloadVersionFile = True
        Catch ex As Exception
            DownloadVersionFile = False
        End Try
    End Function

    Private Function DownloadInstallerVersionFile() As Boolean
        DownloadInstallerVersionFile = False
        Try
            If Not Directory.Exists(destination_folder) Then Directory.CreateDirectory(destination_folder)
            If File.Exists(destination_instaler_ver_file) Then File.Delete(destination_instaler_ver_file)
            My.Computer.Network.DownloadFile(instaler_ver_download_link, destination_instaler_ver_file)
            DownloadInstallerVersionFile = True
        Catch ex As Exception
            XtraMessageBox.Show("[DownloadInstallerVersionFile]" & vbNewLine & ex.Message, "Product Live Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DownloadInstallerVersionFile = False
        End Try
    End Function

    Public Sub DownloadUpdateFile()
        Control_Process_Completed = False
        Try
            ' Removing the downloaded version file makes GetNewVersion return an empty string
            ' until the next check. The old archive is removed so it cannot be mistaken for a
            ' fresh one. If the worker is already busy nothing starts, but the completion flag has
            ' still been reset.
            If File.Exists(destination_version_file) Then File.Delete(destination_version_file)
            If File.Exists(update_file) Then File.Delete(update_file)
            If Not Bck_Worker.IsBusy Then Bck_Worker.RunWorkerAsync()
        Catch ex As Exception
            XtraMessageBox.Show("[DownloadUpdateFile - 1]" & vbNewLine & ex.Message, "Product Live Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the link and output path in fields, so later calls of the parameterless overload
    ''' reuse them. The version file is left untouched here.
    ''' </summary>
    Public Sub DownloadUpdateFile(download_link As String, output_file As String)
        Control_Process_Completed = False
        Try
            update_download_link = download_link
            update_file = output_file
            If File.Exists(update_file) Then File.Delete(update_file)
            If Not Bck_Worker.IsBusy Then Bck_Worker.RunWorkerAsync()
        Catch ex As Exception
            XtraMessageBox.Show("[DownloadUpdateFile - 2]" & vbNewLine & ex.Message, "Product Live Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Bck_Worker_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim address = update_download_link
        Dim response As System.Net.HttpWebResponse
        Dim request As Net.HttpWebRequest
        Try
            ' These ServicePointManager settings apply to the whole process, not only to this
            ' request.
            System.Net.ServicePointManager.Expect100Continue = True
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Dim url As New Uri(address)
            request = System.Net.HttpWebRequest.Create(url)
            response = request.GetResponse
        Catch ex As Exception
            ' On a failed request the user is told, cancellation is flagged, and nothing is
            ' written to disk.
            XtraMessageBox.Show("[Downloading]" & vbNewLine & ex.Message, "Product Live Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CancelDownload()
            Exit Sub
        End Try

        Dim sourceStream As Stream = Nothing
        Dim localStream As FileStream = Nothing
        Try
        sourceStream = response.GetResponseStream()

        Dim currentDownload = 0L
        ' ContentLength is -1 when the server sends no length; the percentage then stays at 0.
        Dim totalDownload = response.ContentLength
        ChangeTexts(totalDownload, 0, 0, 0)

        localStream = New FileStream(update_file, FileMode.Create)
        Dim totalWrite = 0L
        Dim localStopWatch = New Stopwatch()
        Dim speed = -1.0
        Dim speedCounter = 0

        Do
            ' Cancellation is checked once per 4 KB read, so CancelDownload takes effect only
            ' after the current read returns.
            If Bck_Worker.CancellationPending Then
                Exit Do
            End If

            localStopWatch.Start()

            Dim buffer = New Byte(4095) {}
            Dim thisWrite = sourceStream.Read(buffer, 0, buffer.Length)
            totalWrite += thisWrite
            ' For example, 2,097,152 of 8,388,608 bytes gives 25. Progress is reported before the
            ' end-of-stream check, so the final zero-byte read still reports the full total.
            Dim perc = If(totalDownload > 0, CShort(totalWrite * 100 / totalDownload), 0S)
            ChangeTexts(totalDownload, totalWrite, perc, speed)

            If thisWrite = 0 Then Exit Do
            localStream.Write(buffer, 0, thisWrite)

            localStopWatch.Stop()

            speedCounter += 1
            ' The stopwatch runs only across the read, report and write steps, and it accumulates
            ' over five reads, which are counted as 20,480 bytes. Five reads taking 40 ms give
            ' 20480 / 0.04 = 512,000 bytes per second, shown as 0.49 MB/s. Until the first five
            ' reads finish, speed stays at -1, which is shown as 0.00 MB/s.
            If speedCounter >= 5 Then
                speed = 20 * 1024 / (localStopWatch.ElapsedMilliseconds / 1000)
                localStopWatch.Reset()
                speedCounter = 0
            End If
        Loop
        Finally
            ' The streams and the response are closed even if a read or write throws. That
            ' exception then ends DoWork and reaches RunWorkerCompleted as e.Error.
            If sourceStream IsNot Nothing Then sourceStream.Close()
            response.Dispose()
            If localStream IsNot Nothing Then localStream.Close()
            If localStream IsNot Nothing Then localStream.Dispose()
        End Try

        ' A cancelled download deletes the partial archive, so no incomplete file is left at the
        ' path returned by GetDownloadedFile.
        If Bck_Worker.CancellationPending Then
            File.Delete(update_file)
            CancelDownload()
        End If
    End Sub

    ''' <summary>
    ''' Runs after DoWork ends. Only a run with no error and no cancellation marks the process as
    ''' completed.
    ''' </summary>
    Private Sub Bck_Worker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If Not IsNothing(e.Error) Then
            Control_Process_Completed = False
        ElseIf e.Cancelled Then
            Control_Process_Completed = False
        Else
            Control_Process_Completed = True
        End If
    End Sub

    ''' <summary>
    ''' Sizes are shown in whole megabytes, so 8,388,608 bytes reads as 8 MB. Speed is converted
    ''' from bytes per second to MB/s with two decimals. Each control is optional and is updated
    ''' through Invoke on its own thread. A control changes only when InvokeRequired is true, which
    ''' holds for calls made from the worker thread.
    ''' </summary>
    Public Sub ChangeTexts(length As Long, position As Long, percent As Integer, speed As Double)
        Dim _msg As String = "File: " & downloaded_file
        Dim _size As String = Math.Round(length / (1024 * 1024), 0) & " MB"
        Dim _downloaded As String = Math.Round(position / (1024 * 1024), 0) & " MB"
        Dim _speed As String = ""
        If speed = -1 Then
            _speed = "0.00 MB/s"
        Else
            _speed = Math.Round(speed / (1024 * 1024), 2) & " MB/s"
        End If

        If Not IsNothing(Control_Progress_Msg) Then
            If Control_Progress_Msg.InvokeRequired Then
                Control_Progress_Msg.Invoke(Sub()
                                                Control_Progress_Msg.Text = _msg
                                            End Sub)
            End If
        End If
        If Not IsNothing(Control_File_Size) Then
            If Control_File_Size.InvokeRequired Then
                Control_File_Size.Invoke(Sub()
                                             Control_File_Size.Text = _size
                                         End Sub)
            End If
        End If
        If Not IsNothing(Control_File_Downloaded) Then
            If Control_File_Downloaded.InvokeRequired Then
                Control_File_Downloaded.Invoke(Sub()
                                                   Control_File_Downloaded.Text = _downloaded
                                               End Sub)
            End If
        End If
        If Not IsNothing(Control_Speed) Then
            If Control_Speed.InvokeRequired Then
                Control_Speed.Invoke(Sub()
                                         Control_Speed.Text = _speed
                                     End Sub)
            End If
        End If

        If Not IsNothing(Control_ProgressBar) Then
            If Control_ProgressBar.InvokeRequired Then
                Control_ProgressBar.Invoke(Sub()
                                               Control_ProgressBar.EditValue = percent
                                           End Sub)
            End If
        End If
        If Not IsNothing(Control_Percentage) Then
            If Control_Percentage.InvokeRequired Then
                Control_Percentage.Invoke(Sub()
                                              Control_Percentage.Text = percent.ToString & "%"
                                          End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only sets the cancellation flag. The download loop notices it before its next read and then
    ''' removes the partial file.
    ''' </summary>
    Public Sub CancelDownload()
        Bck_Worker.CancelAsync()
    End Sub

    ''' <summary>
    ''' Requests cancellation before disposing the worker. A download in progress still stops only
    ''' at its next loop check, and errors here are ignored.
    ''' </summary>
    Public Sub DisposeMe()
        Try
            If Not IsNothing(Bck_Worker) Then
                Bck_Worker.CancelAsync()
                Bck_Worker.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
