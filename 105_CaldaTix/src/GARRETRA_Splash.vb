' Runs at startup as a splash form whose BackgroundWorker, started on Load, checks that the MySQL
' server answers before the main MDI window is shown. When it does not answer, StartDiagnosis
' tries to bring up a stopped local mysqld Windows service itself. It finds that service and its
' my.ini through the registry and checks the connection settings against the file. It then starts
' the service with net start, falling back to rewriting innodb_force_recovery in my.ini and
' restarting. The service name and my.ini path found early are kept in fields for the later steps,
' and every step reports through ShowProgress. UI changes from the worker go through Invoke
' wrappers, and findings are appended to sasadmin.log beside the executable.
Option Compare Text

Imports MySql.Data.MySqlClient
Imports System.ServiceProcess
Imports System.Threading

Public NotInheritable Class GARRETRA_Splash
    ''' <summary>
    ''' These three fields are filled through ByRef by GetServiceInfo: the service's bin folder with
    ''' a trailing backslash, the Windows service name later passed to net start and net stop, and
    ''' the my.ini path read by the port check and rewritten by the recovery steps.
    ''' </summary>
    Private service_path As String
    Private service_name As String
    Private my_ini_file As String

    ''' <summary>
    ''' Path of sasadmin.log in the program directory; the constructor resets it and Loging appends
    ''' to it.
    ''' </summary>
    Private log_file As String

    ''' <summary>
    ''' StartDiagnosis returns OK, CONFIG_FILE_VALUE_NOT_VALID or DIAGNOSIS_FAILED; Worker_DoWork
    ''' launches on OK, shows the name of CONFIG_FILE_VALUE_NOT_VALID as progress text, and treats
    ''' any other value as a fatal connection failure.
    ''' </summary>
    Public Enum ServerDiagnosisResult
        OK = 0
        CONFIG_FILE_VALUE_NOT_VALID
        SERVICE_STOPPED
        DIAGNOSIS_FAILED
        DIAGNOSIS_RECOVERED
    End Enum
    Public Sub New()
        InitializeComponent()
        log_file = My.Application.Info.DirectoryPath & "\sasadmin.log"
        ' Shared Fetch object read by the Check methods and ShowForm; OpenConnection builds its
        ' own instead.
        InitializeApp.service_fetch = New RaldaDor.Services.Fetch("mysql")
        ' Deletes a log left by an earlier run or creates an empty one, so each run starts a fresh
        ' log; File.AppendAllText in Loging recreates the file when it is missing, and errors here
        ' are ignored so startup goes on.
        Try
            If System.IO.File.Exists(log_file) Then
                System.IO.File.Delete(log_file)
            Else
                System.IO.File.Create(log_file).Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Signature shared by the three parameterless wrappers below, each of which re-invokes itself
    ''' on the UI thread when called from the worker; Control.Invoke blocks the worker until the UI
    ''' thread has run it.
    ''' </summary>
    Private Delegate Sub ShowHideCloseFormDelegate()
    Sub HideForm()
        If (Me.InvokeRequired) Then
            Me.Invoke(New ShowHideCloseFormDelegate(AddressOf HideForm)) 'invoke itself
        Else
            Me.Hide()
        End If
    End Sub
    Sub CloseForm()
        If (Me.InvokeRequired) Then
            Me.Invoke(New ShowHideCloseFormDelegate(AddressOf CloseForm)) 'invoke itself
        Else
            Me.Close()
        End If
    End Sub
    Sub ShowForm()
        If (Me.InvokeRequired) Then
            Me.Invoke(New ShowHideCloseFormDelegate(AddressOf ShowForm)) 'invoke itself
        Else
            ' Opens the connection the rest of the application shares through
            ' InitializeApp.mysql_conn and leaves it open, takes the table prefix from the shared
            ' Fetch, prepares the menu strip through a throwaway MDIForm helper, then shows
            ' MDI_frm_Main; exceptions are swallowed, so the worker goes on to hide the splash
            ' even when this fails.
            Try
                InitializeApp.gbl_DatabaseState = True
                InitializeApp.gbl_DB_PREFIX = InitializeApp.service_fetch.GetDBPrefix
                InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
                InitializeApp.mysql_conn.Open()

                Dim mdi As New Utilities.MDIForm()
                mdi.SetMenuStrip(False, "")
                mdi = Nothing
                MDI_frm_Main.Show()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Delegate Sub ShowProgressDelegate(ProcessMessage As String)
    Private Sub ShowProgress(ProcessMessage As String)
        ' Checks the panel's thread but invokes through the form, which lives on the same UI
        ' thread.
        If (ProgressPanel.InvokeRequired) Then
            Me.Invoke(New ShowProgressDelegate(AddressOf ShowProgress), ProcessMessage) 'invoke itself
        Else
            ProgressPanel.Visible = ProcessMessage.Trim.Length > 0 'hide progress panel when process is ended (process text will be an empty string)
            ProgressPanel.Description = ProcessMessage
        End If
    End Sub
    ''' <summary>
    ''' Runs on the BackgroundWorker thread, so every UI change here goes through the Invoke
    ''' wrappers; on OK the main window is shown before the splash is hidden, on
    ''' CONFIG_FILE_VALUE_NOT_VALID only that text stays on the panel and the splash stays open, and
    ''' any other result or an exception closes the splash and ends the UI thread's message loop.
    ''' </summary>
    Private Sub Worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        Try
            Dim Result As ServerDiagnosisResult
            Result = StartDiagnosis()
            Select Case Result
                Case ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
                    ShowProgress("CONFIG_FILE_VALUE_NOT_VALID")
                Case ServerDiagnosisResult.OK
                    ShowProgress("Launching. Please wait...")
                    ShowForm()
                    HideForm()
                    Worker.CancelAsync()
                Case Else
                    ShowProgress("")
                    ' The panel is cleared first, then the worker blocks until the user dismisses
                    ' the error box.
                    MessageBox.Show(My.Application.Info.Title & " failed to connect to the database server." & vbNewLine & "Please contact to the software vendor on this number +91 55501 23456", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Worker.CancelAsync()
                    CloseForm()
                    Application.ExitThread()
            End Select

        Catch ex As Exception
            CloseForm()
            Application.ExitThread()
        End Try

    End Sub

    ''' <summary>
    ''' Called from FormClosing: disposes the form and its components, then disposes the progress
    ''' panel in Finally so the panel is released even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch
        Finally
            If (Not IsNothing(ProgressPanel)) Then
                ProgressPanel.Dispose()
            End If
        End Try
    End Sub

    Private Sub GARRETRA_Splash_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
    Private Sub GARRETRA_Splash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Cancellation support must be on before the worker runs, because Worker_DoWork calls
        ' CancelAsync, which throws InvalidOperationException when WorkerSupportsCancellation is
        ' False.
        Worker.WorkerSupportsCancellation = True
        Worker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' A first successful test connection returns OK at once. Otherwise the settings are checked in
    ''' order: a stopped local mysqld service must be found, the host must not be empty, the port
    ''' must match my.ini, the user must be root and the prefix empty. The first failure gives
    ''' CONFIG_FILE_VALUE_NOT_VALID. With all checks passed the service is started and the
    ''' connection retried. If the start itself fails, recovery is tried with innodb_force_recovery
    ''' 2 and then 6, and DIAGNOSIS_FAILED comes only when both attempts fail.
    ''' </summary>
    Public Function StartDiagnosis() As ServerDiagnosisResult
        Dim result As ServerDiagnosisResult = ServerDiagnosisResult.OK
        Dim open_success As Boolean = False
        Dim start_success As Boolean = False
        open_success = OpenConnection()
        If open_success Then
            result = ServerDiagnosisResult.OK
        Else
            If GetServiceInfo(service_path, service_name, my_ini_file) Then
                If Not CheckHost() Then
                    result = ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
                Else
                    If Not CheckPort() Then
                        result = ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
                    Else
                        If Not CheckUser() Then
                            result = ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
                        Else
                            If Not CheckBatabasePrefix() Then
                                result = ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
                            Else
                                If Not CheckBatabasePrefix() Then
                                    result = ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
                                Else
                                    ' A service that starts while the connection still fails
                                    ' counts as a settings problem, not a diagnosis failure.
                                    start_success = StartService(service_name)
                                    If start_success Then
                                        open_success = OpenConnection()
                                        If open_success Then 'operation completed
                                            result = ServerDiagnosisResult.OK
                                        Else
                                            result = ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
                                        End If
                                    Else
                                        If TryForceRecovery("2") = ServerDiagnosisResult.OK Then
                                            result = ServerDiagnosisResult.OK
                                        Else
                                            If TryForceRecovery("6") = ServerDiagnosisResult.OK Then
                                                result = ServerDiagnosisResult.OK
                                            Else
                                                result = ServerDiagnosisResult.DIAGNOSIS_FAILED
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                result = ServerDiagnosisResult.CONFIG_FILE_VALUE_NOT_VALID
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Only requires a non-empty server name; the host is not resolved or contacted, and an
    ''' exception from the Fetch object counts as failure.
    ''' </summary>
    Private Function CheckHost() As Boolean
        Dim result As Boolean = False
        Try
            ShowProgress("Checking server host...")
            If InitializeApp.service_fetch.GetServer.Length > 0 Then
                result = True
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
    Private Function CheckPort() As Boolean
        Dim result As Boolean = False
        Try
            ShowProgress("Checking server port...")
            ' Val parses the leading digits of the Fetch port string, for example "3306" gives
            ' 3306, which must equal the port read from my.ini; an unreadable my.ini makes
            ' GetMysqlConfigFilePort return 0.
            If GetMysqlConfigFilePort() = Val(InitializeApp.service_fetch.GetPort) Then
                result = True
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
    Private Function CheckUser() As Boolean
        Dim result As Boolean = False
        Try
            ShowProgress("Checking server user...")
            ' Passes only for the root user, compared after trimming and lowercasing, so " Root "
            ' passes.
            If InitializeApp.service_fetch.GetUser.Trim.ToLower = "root" Then
                result = True
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
    Private Function CheckBatabasePrefix() As Boolean
        Dim result As Boolean = False
        Try
            ShowProgress("Checking database prefix...")
            ' Passes only when the configured prefix is empty or whitespace.
            If InitializeApp.service_fetch.GetDBPrefix.Trim.Length = 0 Then
                result = True
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Walks the installed services and takes the first one whose registry ImagePath, with quotes
    ''' removed, contains mysql\bin\mysqld.exe, that is stopped, and whose mysql folder sits
    ''' directly in this program's directory. On a match the ByRef arguments receive the bin path,
    ''' the service name and the my.ini path, and True is returned. Any exception while reading the
    ''' registry shows a message box and returns False.
    ''' </summary>
    Private Function GetServiceInfo(ByRef service_path As String, ByRef service_name As String, ByRef my_ini_file As String) As Boolean
        Dim result As Boolean = False

        Dim key As Microsoft.Win32.RegistryKey
        Dim service_dir As String = ""
        Dim service_img_path As String = ""

        Dim dirInfo As IO.DirectoryInfo

        Dim current_dir As String = My.Application.Info.DirectoryPath & "\"
        Dim base_dir As String = ""
        Dim pos As Integer = 0
        Try
            ShowProgress("Getting server service info...")
            Thread.Sleep(2500)
            'Create a registry key
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services")

            'check if exists 
            If Not IsNothing(key) Then

                For Each srvController As System.ServiceProcess.ServiceController In System.ServiceProcess.ServiceController.GetServices()
                    service_name = ""
                    ' ImagePath comes from the service's key under
                    ' HKLM\SYSTEM\CurrentControlSet\Services; stripping double quotes lets the
                    ' path checks below match quoted executable paths.
                    service_img_path = CStr(key.OpenSubKey(srvController.ServiceName).GetValue("ImagePath")).Replace(Chr(34), "")
                    If service_img_path.ToLower.Contains("mysql\bin\mysqld.exe") Then
                        If srvController.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                            Loging("service_img_path", service_img_path)
                            service_dir = service_img_path.Replace(Chr(34), " ").Trim()
                            Loging("service_dir", service_dir)
                            ' Anything after a forward slash is dropped before searching for
                            ' mysqld.exe, so switches written with a slash do not take part in
                            ' that search.
                            If service_dir.Contains("/") Then
                                service_dir = service_dir.Split("/"c)(0).Trim
                            End If
                            ' InStr is 1-based, hence the minus one before Substring: for
                            ' C:\App\mysql\bin\mysqld.exe, \mysqld.exe starts at 17, pos becomes
                            ' 16 and service_path is C:\App\mysql\bin\.
                            pos = InStr(1, service_dir.ToLower, "\mysqld.exe", CompareMethod.Text)
                            If pos > 0 Then
                                pos = pos - 1
                                service_path = service_img_path.Substring(0, pos) & "\"
                                Loging("service_path", service_path)
                                ' In C:\App\mysql\bin\ the text \mysql\ starts at 7, so base_dir
                                ' is C:\App\, which must equal the program directory plus a
                                ' trailing backslash, compared without case.
                                pos = InStr(1, service_path.ToLower, "\mysql\", CompareMethod.Text)
                                If pos > 0 Then
                                    pos = pos - 1
                                    base_dir = service_path.Substring(0, pos) & "\"
                                    Loging("app_dir", current_dir)
                                    Loging("base_dir", base_dir)
                                    If current_dir.Trim.ToLower = base_dir.Trim.ToLower Then
                                        ' With a --defaults-file switch, the path is the
                                        ' lowercased text after the first '=' in ImagePath up to
                                        ' the next space, for example c:\app\mysql\my.ini.
                                        If service_img_path.ToLower.Contains("--defaults-file=") Then
                                            my_ini_file = service_img_path.ToLower.Split("="c)(1).Trim.Split(" "c)(0)
                                            Loging("my_ini_file", my_ini_file)
                                        Else
                                            ' Without the switch my.ini is taken from the folder
                                            ' above bin, for example C:\App\mysql\my.ini.
                                            pos = InStr(1, service_img_path.ToLower, "bin\mysqld.exe", CompareMethod.Text)
                                            If pos > 0 Then
                                                pos = pos - 1
                                                my_ini_file = service_img_path.Substring(0, pos)
                                                my_ini_file = my_ini_file & "my.ini"
                                                Loging("my_ini_file", my_ini_file)
                                            End If
                                        End If
                                        service_name = srvController.ServiceName
                                        Loging("service_name", service_name)
                                        result = True  'return success (matched service found) 
                                        Exit For
                                    Else
                                        ' A stopped mysqld service belonging to another
                                        ' installation clears all three outputs before the search
                                        ' continues.
                                        service_path = ""
                                        service_name = ""
                                        my_ini_file = ""
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            result = False
            MessageBox.Show("[GetServiceInfo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            key = Nothing
            dirInfo = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Probe only: builds a fresh Fetch, opens a connection from its connection string and closes
    ''' it again in Finally, while the shared application connection is opened later in ShowForm;
    ''' any exception from the Fetch object or the open yields False.
    ''' </summary>
    Private Function OpenConnection() As Boolean
        Dim result As Boolean = False
        Dim connection As MySqlConnection = Nothing
        Dim SCM_fetch As RaldaDor.Services.Fetch = Nothing
        Try
            ShowProgress("Contacting to the database server...")
            Thread.Sleep(1000)
            SCM_fetch = New RaldaDor.Services.Fetch("mysql")
            connection = New MySqlConnection(SCM_fetch.GetConnectionString)
            connection.Open()
            result = True
        Catch ex As Exception
            result = False
        Finally

            If Not IsNothing(connection) Then
                If connection.State <> ConnectionState.Closed Then
                    connection.Close()
                    connection.Dispose()
                End If
            End If
            SCM_fetch = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Runs net start through cmd and judges success only by the service status read afterwards,
    ''' because DOSShell returns True whenever cmd ran, whatever net returned; RecoveryMode only
    ''' changes the progress text.
    ''' </summary>
    Private Function StartService(ByVal ServiceName As String, Optional RecoveryMode As Boolean = False) As Boolean
        Dim result As Boolean = False
        Dim ServiceList As ServiceController = Nothing
        Dim CurrentServiceState As ServiceControllerStatus
        Try
            If Not RecoveryMode Then
                ShowProgress("Starting service " & ServiceName.ToUpper & " in normal mode...")
            Else
                ShowProgress("Starting service " & ServiceName.ToUpper & " in recovery mode...")
            End If
            If DOSShell("net start " & Chr(34) & ServiceName & Chr(34)) Then
                ServiceList = New ServiceController(ServiceName)
                ServiceList.Refresh()
                If ServiceList.Status = ServiceControllerStatus.Running Then
                    result = True
                End If
                Thread.Sleep(500)
            End If
        Catch ex As Exception
            result = False
        Finally
            If Not IsNothing(ServiceList) Then
                ServiceList.Dispose()
            End If
            CurrentServiceState = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Counterpart of StartService: True only when the service reports Stopped after net stop.
    ''' </summary>
    Private Function StopService(ByVal ServiceName As String) As Boolean
        Dim result As Boolean = False
        Dim ServiceList As ServiceController = Nothing
        Try
            ShowProgress("Stopping service " & ServiceName.ToUpper & "...")
            If DOSShell("net stop " & Chr(34) & ServiceName & Chr(34)) Then
                ServiceList = New ServiceController(ServiceName)
                ServiceList.Refresh()
                If ServiceList.Status = ServiceControllerStatus.Stopped Then
                    result = True
                End If
                Thread.Sleep(500)
            End If
        Catch ex As Exception
            result = False
        Finally

            ServiceList.Refresh()
            If Not IsNothing(ServiceList) Then
                ServiceList.Dispose()
            End If
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Runs the command through cmd /c with no window and waits for it to exit; True means the
    ''' process started and finished, since the exit code is not inspected, and a failure to start
    ''' cmd shows a warning box and returns False.
    ''' </summary>
    Private Function DOSShell(ByVal arg As String) As Boolean
        Dim result As Boolean = False
        Dim ProcIdentity As New Process
        Dim DosProcess As New Process
        Try
            DosProcess.StartInfo.FileName = "cmd.exe"
            DosProcess.StartInfo.Arguments = " /c " & arg
            DosProcess.StartInfo.UseShellExecute = False
            DosProcess.StartInfo.CreateNoWindow = True
            DosProcess.StartInfo.RedirectStandardOutput = False
            DosProcess.Start()
            DosProcess.WaitForExit()
            result = True
        Catch ex As System.ComponentModel.Win32Exception
            result = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Win32Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DosProcess.Dispose()
        End Try
        Return result

    End Function
    ''' <summary>
    ''' Returns the number after '=' on the first line of my.ini that contains port anywhere,
    ''' without regard to case or section; for example port = 3306 gives 3306, and a missing or
    ''' unreadable file, or reaching the end with no such line, lands in the Catch and returns 0.
    ''' </summary>
    Private Function GetMysqlConfigFilePort() As Integer
        Dim result As Integer = 0
        Dim srdIniFile As System.IO.StreamReader = Nothing
        Dim curr_line As String = ""
        Try
            srdIniFile = New IO.StreamReader(my_ini_file, System.Text.Encoding.Default)
            Do
                curr_line = srdIniFile.ReadLine()
                If curr_line.ToLower.Contains("port") Then
                    result = CInt(Val(curr_line.Split("="c)(1)))
                    Exit Do
                End If
            Loop Until curr_line Is Nothing
        Catch ex As Exception
            result = 0
        Finally
            If Not IsNothing(srdIniFile) Then
                srdIniFile.Close()
                srdIniFile.Dispose()
            End If
        End Try
        Return result

    End Function
    ''' <summary>
    ''' The steps run in order: write the value to my.ini, start the service, connect to prove the
    ''' server answers, stop it, write 0 back, then start it again in normal mode. If any step
    ''' fails, the result is DIAGNOSIS_FAILED and my.ini keeps the value written in the first step
    ''' (0 when only the last start fails).
    ''' </summary>
    Private Function TryForceRecovery(ByVal recovery_value As String) As ServerDiagnosisResult
        Dim result As ServerDiagnosisResult = ServerDiagnosisResult.DIAGNOSIS_FAILED
        Dim change_success As Boolean = False
        Dim start_success As Boolean = False
        Dim open_success As Boolean = False
        Dim stop_success As Boolean = False
        Try
            change_success = ChangeRecoveryValue(recovery_value)
            If change_success Then
                ' A value other than "0" only switches StartService to its recovery-mode progress
                ' text.
                start_success = StartService(service_name, recovery_value <> "0")
                If start_success Then
                    open_success = OpenConnection()
                    If open_success Then
                        ' Once the server answers it is stopped, so that the final start runs with
                        ' the setting written back to 0.
                        stop_success = StopService(service_name)
                        If stop_success Then
                            change_success = ChangeRecoveryValue("0")
                            If change_success AndAlso StartService(service_name) Then
                                ShowProgress("")
                                result = ServerDiagnosisResult.OK
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            result = ServerDiagnosisResult.DIAGNOSIS_FAILED
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Copies my.ini to my_bck.ini in the same folder, overwriting any older backup. It then
    ''' rewrites my.ini without every line that mentions innodb_force_recovery, commented or not and
    ''' in any case, and appends innodb_force_recovery=value as the last line. For lines [mysqld],
    ''' port=3306, innodb_force_recovery=1 and value 2, the file becomes [mysqld], port=3306,
    ''' innodb_force_recovery=2. The setting always lands at the end, in whichever section comes
    ''' last.
    ''' </summary>
    Private Function ChangeRecoveryValue(ByVal recovery_value As String) As Boolean
        Dim result As Boolean = False
        Dim srdIniFile As System.IO.StreamReader = Nothing
        Dim swrBackupFile As System.IO.StreamWriter = Nothing
        Dim curr_line As String = ""
        Dim fileInfo As System.IO.FileInfo = Nothing
        Dim ini_file_newname As String = ""
        Dim list_non_recoveries As New ArrayList
        Try
            If recovery_value = "0" Then
                ShowProgress("Prepare to normal running...")
            Else
                ShowProgress("Trying to recovery mode " & recovery_value & "...")
            End If
            Thread.Sleep(1500)
            fileInfo = New System.IO.FileInfo(my_ini_file)
            ini_file_newname = fileInfo.DirectoryName & "\my_bck.ini"
            fileInfo = Nothing
            System.IO.File.Copy(my_ini_file, ini_file_newname, True)
            srdIniFile = New IO.StreamReader(my_ini_file, System.Text.Encoding.Default)

            Do
                curr_line = srdIniFile.ReadLine()
                If IsNothing(curr_line) Then
                    Exit Do
                Else
                    If Not curr_line.ToLower.Contains("innodb_force_recovery") Then
                        list_non_recoveries.Add(curr_line)
                    End If
                End If
            Loop
            ' The reader must be closed before the StreamWriter reopens the same path for
            ' overwriting; the Finally repeats these closes for the error paths.
            If Not IsNothing(srdIniFile) Then
                srdIniFile.Close()
                srdIniFile.Dispose()
            End If
            swrBackupFile = New System.IO.StreamWriter(my_ini_file, False) 'recover recovery value
            For Each itm As String In list_non_recoveries
                curr_line = itm
                swrBackupFile.WriteLine(curr_line)
            Next
            swrBackupFile.WriteLine("innodb_force_recovery=" & recovery_value)
            If Not IsNothing(swrBackupFile) Then
                swrBackupFile.Close()
                swrBackupFile.Dispose()
            End If
            result = True
        Catch ex As Exception
            result = False
        Finally
            If Not IsNothing(srdIniFile) Then
                srdIniFile.Close()
                srdIniFile.Dispose()
            End If
            If Not IsNothing(swrBackupFile) Then
                swrBackupFile.Close()
                swrBackupFile.Dispose()
            End If
            list_non_recoveries = Nothing
        End Try
        Return result

    End Function
    ''' <summary>
    ''' Appends one line per call in the form [stamp] name: value, with a day-month-year, 12-hour
    ''' timestamp; write errors are ignored.
    ''' </summary>
    Private Sub Loging(ByVal veriable As String, ByVal value As String)
        Dim log_string As String = ""
        Try
            log_string = log_string & "[" & Now.ToString("dd-MM-yyyy hh:mm:ss tt") & "] " & veriable & ": " & value & Environment.NewLine
            System.IO.File.AppendAllText(log_file, log_string)
        Catch ex As Exception
        End Try
    End Sub
End Class
