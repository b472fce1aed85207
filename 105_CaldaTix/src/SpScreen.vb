''' <summary>
''' Splash form. Its BackgroundWorker gathers system info, connects to MySQL (with service recovery
''' if needed), checks the licence, then hands on to XtraSplash (sign-in page).
''' </summary>
Public NotInheritable Class SpScreen
    ''' <summary>
    ''' Delegate shapes for re-running a method on the form's own thread through Me.Invoke. The
    ''' no-argument one serves HideForm, CloseForm and ShowForm, and the string one carries the
    ''' progress text.
    ''' </summary>
    Private Delegate Sub ShowHideCloseFormDelegate()
    Private Delegate Sub ShowProgressDelegate(ByVal str As String)
    Private Delegate Sub ShowMaintenaceDelegate(ByVal show As Boolean)
    ''' <summary>
    ''' Shows a critical box naming where the failure happened and its message. It runs on whichever
    ''' thread calls it, which for DoWork is the worker thread.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MsgBox("An exception was encountered." + vbCrLf _
                        + "Please contact the Software Vendor to inform about this exception." + vbCrLf _
                        + "Sorry for the inconvenience." + vbCrLf + vbCrLf _
                        + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg _
                        , MsgBoxStyle.Critical, My.Application.Info.Title)
    End Sub
    '*****************************************************************
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' When called from the BackgroundWorker, InvokeRequired is True, so the method posts itself to
    ''' the UI thread and waits. The second entry then takes the Else branch and hides the form.
    ''' </summary>
    Public Sub HideForm()
        If Me.InvokeRequired Then
            Me.Invoke(New ShowHideCloseFormDelegate(AddressOf HideForm))
        Else
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same self-invoking pattern as HideForm. Closing raises FormClosing, whose handler
    ''' disposes the form through CloseMe.
    ''' </summary>
    Public Sub CloseForm()

        If Me.InvokeRequired Then
            Me.Invoke(New ShowHideCloseFormDelegate(AddressOf CloseForm))
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' After marshalling to the UI thread, the licence check reads through the shared mysql_conn,
    ''' so DoWork must have opened that connection before calling this.
    ''' </summary>
    Public Sub ShowForm()
        If Me.InvokeRequired Then
            Me.Invoke(New ShowHideCloseFormDelegate(AddressOf ShowForm))
        Else
            Dim objLicence As GARRETRA.License.WebService
            Try
                objLicence = New GARRETRA.License.WebService
                ' A result of 1 blocks the application; any other value lets the sign-in form
                ' open.
                If objLicence.GetBlockApp(InitializeApp.mysql_conn) = 1 Then
                    MessageBox.Show("Application stopped caused by license violation.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' ExitThread ends the message loop of the UI thread that is running this
                    ' branch, taking down the forms on it.
                    Application.ExitThread()
                Else
                    'show forms
                    ' XtraSplash connects, shows the sign-in page (or, with /nologin, the main
                    ' window) and opens the main window in its no-company state.
                    XtraSplash.Show()
                End If

            Catch ex As Exception

            Finally
                objLicence = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The label test decides whether to marshal, and the string travels as the single element of
    ''' the Object array. While gbl_DatabaseState is False, every message is replaced by the
    ''' malfunction text, so callers set the flag to True first.
    ''' </summary>
    Private Sub ShowProgress(ByVal str As String)
        If lblProgress.InvokeRequired Then
            Me.Invoke(New ShowProgressDelegate(AddressOf ShowProgress), New Object() {str})
        Else
            If InitializeApp.gbl_DatabaseState = False Then
                lblProgress.Text = "Database connection malfunction."
            Else
                lblProgress.Text = str
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It records OS and processor details, creates service_fetch for
    ''' the "defaultsas" settings and probes the server. A failed first probe goes through
    ''' CheckDatabaseConnection before the server is verified again. Both paths end the same way on
    ''' success: open mysql_conn, read the prefix, show the sign-in form, then hide the splash. Any
    ''' failure closes the splash and exits.
    ''' </summary>
    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork

        Try
            ' Declared as Object, so the field reads below are late-bound. The SystemInfo
            ' constructor runs its WMI query here, on the worker thread.
            Dim sys_info As Object = New Utilities.SystemInfo
            InitializeApp.service_fetch = New RaldaDor.Services.Fetch("defaultsas")
            InitializeApp.WindowsName = CStr(sys_info.OSName)
            InitializeApp.WindowsVersion = CStr(sys_info.OSVersion)
            InitializeApp.Processor = CStr(sys_info.Processor)
            sys_info = Nothing
            ' Set before the first ShowProgress so the real message appears rather than the
            ' malfunction text.
            InitializeApp.gbl_DatabaseState = True

            ShowProgress("Connecting to Database. Please wait...")

            ' The first probe passes True. Recovery and the settings dialog run only when it
            ' fails.
            If InitializeApp.service_fetch.GetConnectionStatus(True) = False Then
                ' False here means no recovery step or status check succeeded, or the settings
                ' dialog was cancelled, so the application closes.
                If CheckDatabaseConnection() = True Then
                    ShowProgress("Verifying Server [" + InitializeApp.service_fetch.GetServer + "]")
                    ' The second probe passes False. On failure, the shared fetch object and
                    ' connection are cleared, so nothing later uses a half-built connection.
                    If InitializeApp.service_fetch.GetConnectionStatus(False) = False Then
                        InitializeApp.gbl_DatabaseState = False
                        InitializeApp.service_fetch = Nothing
                        InitializeApp.mysql_conn = Nothing
                        CloseForm()
                        Application.ExitThread()
                        Exit Sub
                    Else
                        ' Open throws if the server refuses, which lands in the Catch below and
                        ' shows the "Doing Work" message. The prefix is read only after a
                        ' successful open.
                        InitializeApp.mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
                        InitializeApp.mysql_conn.Open()
                        InitializeApp.gbl_DatabaseState = True
                        InitializeApp.gbl_DB_PREFIX = InitializeApp.service_fetch.GetDBPrefix
                    End If
                    ' The two messages are set back to back, so the first is overwritten at once.
                    ShowProgress("System Verification...")
                    ShowProgress("Launching. Please wait...")
                    ' The sign-in form is shown before the splash hides, so a window is always
                    ' visible.
                    ShowForm()
                    HideForm()
                    ' CancelAsync only sets CancellationPending, which needs
                    ' WorkerSupportsCancellation from the Load handler. DoWork is returning here
                    ' anyway.
                    Worker.CancelAsync()
                Else
                    CloseForm()
                    Worker.CancelAsync()
                    Application.ExitThread()
                End If
            Else
                ' Same verification as the recovery branch, reached when the first probe already
                ' succeeded.
                ShowProgress("Verifying Server [" + InitializeApp.service_fetch.GetServer + "]")
                If InitializeApp.service_fetch.GetConnectionStatus(False) = False Then
                    InitializeApp.gbl_DatabaseState = False
                    InitializeApp.service_fetch = Nothing
                    CloseForm()
                    Application.ExitThread()
                    Exit Sub
                Else
                    InitializeApp.mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
                    InitializeApp.mysql_conn.Open()
                    InitializeApp.gbl_DatabaseState = True
                    InitializeApp.gbl_DB_PREFIX = InitializeApp.service_fetch.GetDBPrefix
                End If
                ' Only this branch shows this text. The licence is actually checked inside
                ' ShowForm.
                ShowProgress("Verifying Product License...")
                ShowProgress("System Verification...")
                ShowProgress("Launching. Please wait...")
                ShowForm()
                HideForm()
                Worker.CancelAsync()
            End If
        Catch ex As Exception
            ' Catches any failure in the sequence, including MySqlConnection.Open, reports it and
            ' shuts down.
            Exceptions(ex.Message, "Doing Work")
            CloseForm()
            Application.ExitThread()
        End Try
    End Sub

    Private Sub CloseMe()
        Try

            ' Disposes the form from inside its own FormClosing handler and suppresses
            ' finalization. Exceptions here are swallowed.
            Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Every close, including the one from CloseForm, passes through here.
    ''' </summary>
    Private Sub SpScreen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Resets the state flag and enables cancellation before starting DoWork. CancelAsync throws
    ''' InvalidOperationException when WorkerSupportsCancellation is False.
    ''' </summary>
    Private Sub frmLoading_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeApp.gbl_DatabaseState = True
        Worker.WorkerSupportsCancellation = True
        Worker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Returns True only when a recovery step reports 1, or when a status check after the
    ''' recovery steps or the settings dialog succeeds. If it still fails, the server settings dialog is shown and the
    ''' entered values are copied into service_fetch.
    ''' </summary>
    Private Function CheckDatabaseConnection() As Boolean
        ' Assigning to the function name sets the return value, so every early Exit Function below
        ' returns whatever was last assigned.
        CheckDatabaseConnection = False
        Dim server_read As New GARRETRA.Core.Server("defaultsas")
        Dim cancelstatus As Boolean = False
        Dim comnfunc As New GARRETRA.Common.comfunc
        Dim sname As String = ""
        Try
            ' A blank or whitespace-only service name skips the recovery loop and goes straight to
            ' the status check.
            sname = comnfunc.GetMySQLServiceName(Nothing)
            If sname.Trim.Length > 0 Then
                Dim recoverytype As Integer = 0
                ' Tries recovery types 0 to 3 in order. A StartDiagnosis result of 0 stops the
                ' loop, 1 returns True at once, and any other code (100 or 6) moves to the next
                ' type. For example, a stopped service gives 100 at type 0, and type 1 then starts
                ' it, returning 1 and True.
                While (recoverytype < 4)
                    Select Case StartDiagnosis(recoverytype, sname)
                        Case 0 'terminate loop
                            Exit While
                        Case 1 'connection established after recovery
                            CheckDatabaseConnection = True
                            Exit Function
                    End Select

                    recoverytype = recoverytype + 1
                End While
            End If

            ' Reached after the loop ends without a 1, or when there is no service name.
            CheckDatabaseConnection = InitializeApp.service_fetch.GetConnectionStatus(True)
            If CheckDatabaseConnection = False Then
                Dim server_obj As New GARRETRA.Core.serverconfigrwriter
                ' The dialog's values are copied into service_fetch whether or not the user
                ' cancelled.
                server_obj.ShowMeNow()
                cancelstatus = server_obj.GetCancelStatus
                InitializeApp.service_fetch.GetServer = server_obj.GetServer
                InitializeApp.service_fetch.GetPort = server_obj.GetPort
                InitializeApp.service_fetch.Password = server_obj.GetPasword
                InitializeApp.service_fetch.GetUser = server_obj.GetUser
                ' A blank old prefix is passed to ResetDBPrefix as a single space.
                If server_obj.GetOldPrefix.Trim.Length = 0 Then
                    InitializeApp.service_fetch.ResetDBPrefix(" ", server_obj.GetDBPrefix)
                Else
                    InitializeApp.service_fetch.ResetDBPrefix(server_obj.GetOldPrefix, server_obj.GetDBPrefix)
                End If

                ' This branch runs only after a failed check, so a cancel returns False. Otherwise
                ' the connection is re-probed with the new settings and that result is returned.
                If cancelstatus = True Then
                    If CheckDatabaseConnection = False Then Exit Function
                Else
                    CheckDatabaseConnection = InitializeApp.service_fetch.GetConnectionStatus(True)
                End If
            End If
        Catch ex As Exception
            ' After an exception, the function returns whatever was assigned before it, which is
            ' False unless a check had already succeeded.
            Exceptions(ex.Message, "CheckDatabaseConnection")
        Finally
            comnfunc = Nothing
            server_read = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Return codes are 0 to stop trying (the default, also returned on exceptions and for types
    ''' above 3), 1 when the service is running, 100 when this step failed and the next should be
    ''' tried, and 6 when the final start after a recovery-value-6 pass failed.
    ''' </summary>
    Private Function StartDiagnosis(ByVal recoverytype As Integer, ByVal servicename As String) As Integer
        StartDiagnosis = 0
        ' my.ini is expected under a mysql folder beside the application's executable.
        Dim my_ini As String = My.Application.Info.DirectoryPath + "\mysql\my.ini"
        Dim comnfunc As New GARRETRA.Common.comfunc
        Dim info As String = ""
        Try
            Select Case recoverytype
                Case 0
                    ' A service that is already running means the fault lies in the settings
                    ' rather than the service. The user gets hints, and 1 makes the caller return
                    ' True.
                    If comnfunc.GetWinServiceStatus(servicename) = System.ServiceProcess.ServiceControllerStatus.Running Then
                        info = "MySQL service [" + servicename.ToUpper + "] is running." + vbCrLf + _
                                            "Try the following actions to start application:" + vbCrLf + _
                                            "01. Check server name/IP (Server name is main computer's name)" + vbCrLf + _
                                            "02. Check port (To get port, check my.ini file located in MySQL folder)" + vbCrLf + _
                                            "03. Check user (User must be 'root')" + vbCrLf + _
                                            "04. Turn off windows firewall." + vbCrLf + _
                                            "05. Rename the executable file of this application (ZenbeLix.exe)"
                        StartDiagnosis = 1
                        MessageBox.Show(info, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        StartDiagnosis = 100
                    End If
                Case 1
                    If comnfunc.StartMySQLService(servicename) Then
                        StartDiagnosis = 1
                    Else
                        StartDiagnosis = 100
                    End If
                Case 2
                    ' Writes recovery value 2 to my.ini, then starts, stops, resets the value to 0
                    ' and starts again. If the first ini write fails, the result stays 0 and the
                    ' caller's loop ends.
                    If comnfunc.ChangeMySQLRecoveryValue(2, my_ini) Then
                        If comnfunc.StartMySQLService(servicename) Then
                            If comnfunc.StopMySQLService(servicename) Then
                                comnfunc.ChangeMySQLRecoveryValue(0, my_ini)
                                If comnfunc.StartMySQLService(servicename) Then
                                    StartDiagnosis = 1
                                    Exit Function
                                End If
                            End If
                        End If
                        ' Reached when any start or stop in the chain fails after the ini change.
                        StartDiagnosis = 100
                    End If
                Case 3
                    ' Same cycle with recovery value 6. A final start that works returns 1 with a
                    ' partial-corruption notice, one that fails returns 6, a failed stop resets
                    ' the ini and gives 100, and a failed first start resets the ini, warns and
                    ' returns 0.
                    If comnfunc.ChangeMySQLRecoveryValue(6, my_ini) Then
                        If comnfunc.StartMySQLService(servicename) Then
                            If comnfunc.StopMySQLService(servicename) Then
                                comnfunc.ChangeMySQLRecoveryValue(0, my_ini)
                                If comnfunc.StartMySQLService(servicename) Then
                                    StartDiagnosis = 1
                                    info = "MySQL service is now started, but partial data corruption detected." + vbCrLf + _
                                        "It may be stopped while using application." + vbCrLf + _
                                        "So contact to the software vendor (Mobile: +915550100200)"
                                    MessageBox.Show(info, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Function
                                Else
                                    StartDiagnosis = 6
                                    info = "MySQL service is not starting. Data corruption detected." + vbCrLf + _
                                        "So contact to the software vendor (Mobile: +915550100200)"
                                    MessageBox.Show(info, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Function
                                End If
                            Else
                                comnfunc.ChangeMySQLRecoveryValue(0, my_ini)
                            End If
                        Else
                            comnfunc.ChangeMySQLRecoveryValue(0, my_ini)
                            info = "MySQL service [" + servicename.ToUpper + "] is not running." + vbCrLf + _
                            "Its because of following reasons:" + vbCrLf + _
                             "01. Configuration file 'my.ini' corrupted or invalid." + vbCrLf + _
                             "02. Data corruption."
                            MessageBox.Show(info, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        StartDiagnosis = 100
                    End If
            End Select
        Catch ex As Exception
            ' Any exception gives 0, which stops the caller's recovery loop.
            StartDiagnosis = 0
            MessageBox.Show("[StartDiagnosis]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            comnfunc = Nothing
        End Try
    End Function
End Class
