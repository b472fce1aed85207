' Prepares the environment when the application starts, before any form opens. The Startup handler
' sets the thread culture from a one-line file, reads command-line switches into shared flags, and
' on a first run (no my.ini yet) writes a MySQL server config and start/stop batch files. It then
' runs the start script and waits for it to finish. Each step catches its own exceptions and only
' shows a message box, so startup carries on after a failure. Option Compare Text makes the string
' matches below case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Threading
Imports System.Globalization

Namespace My
    ' The following events are availble for MyApplication:
    ' Startup: Raised when the application starts, before the startup form is created.
    ' Shutdown: Raised after all application forms are closed.  This event is not raised if the application terminates abnormally.
    ' UnhandledException: Raised if the application encounters an unhandled exception.
    ' StartupNextInstance: Raised when launching a single-instance application and the application is already active. 
    ' NetworkAvailabilityChanged: Raised when the network connection is connected or disconnected.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs in a fixed order: culture first, so later messages and formatting use it, then the
        ''' command-line flags, then the database setup. If ValidateApplication returns False, End
        ''' terminates the process at once.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                If ValidateApplication() Then

                    'Initiating GARRETRA Server
                    SetAppCulture()
                    ReadCommandLine(e.CommandLine)

                    ' Setup is keyed only on my.ini existing. Once it exists, on this or any later
                    ' run, the batch files are not rewritten and the server is not started from
                    ' here. If the mysql folder is missing, the StreamWriter throws and the outer
                    ' Catch reports it.
                    If Not File.Exists(My.Application.Info.DirectoryPath & "\mysql\my.ini") Then
                        'Create MySQL Config file
                        Dim line As StreamWriter = New StreamWriter(My.Application.Info.DirectoryPath & "\mysql\my.ini")
                        line.WriteLine("# GARRETRA database server config file.")
                        line.WriteLine("# DON'T MAKE ANY CHANGES IN THIS FILE.")
                        line.WriteLine("[client]")
                        ' Client and server use the same port, 3310, so local clients reach this
                        ' instance rather than one on another port.
                        line.WriteLine("port=3310")
                        line.WriteLine("[mysql]")
                        line.WriteLine("default-character-set=utf8")
                        line.WriteLine("[mysqld]")
                        line.WriteLine("port=3310")
                        ' Backslashes become forward slashes and the value is quoted. For example,
                        ' C:\Apps\Tix gives basedir="C:/Apps/Tix/mysql/", so a path with spaces
                        ' stays one value.
                        line.WriteLine("basedir=""" & My.Application.Info.DirectoryPath.Replace("\", "/") & "/mysql/""")
                        line.WriteLine("datadir=""" & My.Application.Info.DirectoryPath.Replace("\", "/") & "/mysql/Data/""")
                        line.WriteLine("socket=""" & My.Application.Info.DirectoryPath.Replace("\", "/") & "/mysql/mysql.sock""")
                        line.WriteLine("character-set-server=utf8")
                        line.WriteLine("default-storage-engine=INNODB")
                        line.WriteLine("sql-mode=""STRICT_TRANS_TABLES,NO_AUTO_CREATE_USER,NO_ENGINE_SUBSTITUTION""")
                        line.WriteLine("log-output=FILE")
                        line.WriteLine("general-log=0")
                        ' These log file names have no folder, so the server resolves them against
                        ' its own default location, not the application folder.
                        line.WriteLine("general_log_file=""garretra56.log""")
                        line.WriteLine("slow-query-log=1")
                        line.WriteLine("slow_query_log_file=""garretra56-slow.log""")
                        line.WriteLine("long_query_time=10")
                        line.WriteLine("log-error=""garretra56.err""")
                        line.WriteLine("server-id=1")
                        line.WriteLine("max_connections=100")
                        line.WriteLine("table_open_cache=2000")
                        line.WriteLine("tmp_table_size=130M")
                        line.WriteLine("thread_cache_size=10")
                        line.WriteLine("myisam_max_sort_file_size=100G")
                        line.WriteLine("myisam_sort_buffer_size=250M")
                        line.WriteLine("key_buffer_size=8M")
                        line.WriteLine("read_buffer_size=64K")
                        line.WriteLine("read_rnd_buffer_size=256K")
                        line.WriteLine("sort_buffer_size=256K")
                        line.WriteLine("innodb_additional_mem_pool_size=18M")
                        line.WriteLine("innodb_flush_log_at_trx_commit=2")
                        line.WriteLine("innodb_log_buffer_size=4M")
                        line.WriteLine("innodb_buffer_pool_size=1G")
                        line.WriteLine("innodb_log_file_size=256M")
                        line.WriteLine("innodb_thread_concurrency=8")
                        line.WriteLine("innodb_autoextend_increment=64")
                        line.WriteLine("innodb_buffer_pool_instances=8")
                        line.WriteLine("innodb_concurrency_tickets=5000")
                        line.WriteLine("innodb_old_blocks_time=1000")
                        line.WriteLine("innodb_open_files=300")
                        line.WriteLine("innodb_stats_on_metadata=0")
                        line.WriteLine("innodb_file_per_table=1")
                        line.WriteLine("innodb_checksum_algorithm=0")
                        line.WriteLine("back_log=80")
                        line.WriteLine("flush_time=0")
                        line.WriteLine("join_buffer_size=256K")
                        line.WriteLine("max_allowed_packet=4M")
                        line.WriteLine("max_connect_errors=100")
                        line.WriteLine("open_files_limit=4161")
                        line.WriteLine("sort_buffer_size=256K")
                        line.WriteLine("table_definition_cache=1400")
                        line.WriteLine("binlog_row_event_max_size=8K")
                        line.WriteLine("sync_master_info=10000")
                        line.WriteLine("sync_relay_log=10000")
                        line.WriteLine("sync_relay_log_info=10000")
                        line.WriteLine("query_cache_type=0")
                        line.WriteLine("query_cache_size=10M")
                        line.WriteLine("query_cache_limit=256k")
                        line.WriteLine("innodb_force_recovery=0")
                        ' Dispose flushes and closes my.ini before the same variable is reused for
                        ' the next writer.
                        line.Dispose()

                        line = New StreamWriter(My.Application.Info.DirectoryPath & "\START.bat")
                        ' The executable path is wrapped in quotes so an install folder with
                        ' spaces still runs. The service is registered first, then started by
                        ' name.
                        line.WriteLine("""" & My.Application.Info.DirectoryPath & "\mysql\bin\mysqld.exe"" --install SASERVER")
                        line.WriteLine("NET START SASERVER")
                        line.Dispose()

                        line = New StreamWriter(My.Application.Info.DirectoryPath & "\STOP.bat")
                        ' The stop script reverses the start script: it stops the service, then
                        ' unregisters it. It is only written here, never run.
                        line.WriteLine("NET STOP SASERVER")
                        line.WriteLine("""" & My.Application.Info.DirectoryPath & "\mysql\bin\mysqld.exe"" --remove SASERVER")
                        line.Dispose()

                        ' A hidden, windowless process runs START.bat.
                        Dim strt As New ProcessStartInfo(My.Application.Info.DirectoryPath & "\START.bat")
                        Dim proc As New Process
                        strt.CreateNoWindow = True
                        strt.WindowStyle = ProcessWindowStyle.Hidden
                        proc.StartInfo = strt
                        proc.Start()
                        ' Startup blocks until the batch file exits, so the server is installed
                        ' and started before any form opens. The exit code is not checked.
                        proc.WaitForExit()
                        strt = Nothing
                        proc.Dispose()
                    End If
                Else
                    End
                End If

            Catch ex As Exception
                ' The exception is only shown. e.Cancel is not set, so the application still goes
                ' on to its startup form.
                MessageBox.Show(ex.Message, My.Application.Info.Title & " - StartUp", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Sets the culture of the current (UI) thread only. "hi-IN" in the culture file selects
        ''' Hindi (India); a missing file, empty text or any other value gives en-GB.
        ''' </summary>
        Private Sub SetAppCulture()
            Dim sCultureFile As String = My.Application.Info.DirectoryPath & "\app_cul.garretra"
            Dim sReader As StreamReader = Nothing
            Dim sCultureText As String = ""
            Try
                If File.Exists(sCultureFile) Then
                    ' The loop keeps overwriting sCultureText, so only the last line of the file
                    ' counts. An empty file leaves it as "", which falls through to en-GB.
                    sReader = New StreamReader(sCultureFile)
                    While Not sReader.EndOfStream
                        sCultureText = sReader.ReadLine()
                    End While
                    sReader.Close() : sReader.Dispose()
                    If sCultureText.Trim().Length > 0 Then
                        ' With Option Compare Text the ToLower is redundant: "HI-IN" or "Hi-In"
                        ' match too. Surrounding spaces are not trimmed here, so " hi-in" gives
                        ' en-GB.
                        If sCultureText.ToLower = "hi-in" Then
                            ' Passing False for useUserOverride ignores the user's regional
                            ' settings, so number and date formats are exactly those of the chosen
                            ' culture.
                            Thread.CurrentThread.CurrentCulture = New CultureInfo("hi-IN", False)
                            Thread.CurrentThread.CurrentUICulture = New CultureInfo("hi-IN", False)
                        Else
                            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", False)
                            Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", False)
                        End If
                    Else
                        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", False)
                        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", False)
                    End If
                Else
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", False)
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", False)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetAppCulture", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Each argument is matched as a whole against the two switches, case-insensitively because
        ''' of Option Compare Text. Unknown arguments are ignored. Repeating a switch just sets the
        ''' same flag again, and no switch ever clears a flag.
        ''' </summary>
        Private Sub ReadCommandLine(ByVal cmdLine As System.Collections.ObjectModel.ReadOnlyCollection(Of String))
            Try
                For i As Integer = 0 To cmdLine.Count - 1
                    Select Case cmdLine(i)
                        Case "/nologin"
                            ' Sets a shared flag on InitializeApp that later code can read.
                            InitializeApp.gbl_NO_LOGIN = True
                            Exit Select
                        Case "/s"
                            InitializeApp.GBL_SCHOOL_ENABLED = True
                            Exit Select
                    End Select
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title & " - StartUp [CommandLine]", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Always returns True as written, so the End branch in Startup is never taken.
        ''' </summary>
        Private Function ValidateApplication() As Boolean
            Return True
        End Function

    End Class
End Namespace
