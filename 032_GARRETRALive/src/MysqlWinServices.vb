' Finds the Windows service whose executable sits in a MySQL folder directly under the
' application's working path, and starts or stops that service without blocking the caller.
' GetMySqlServiceName scans the service entries in the registry, and its result is meant to be
' passed back through SetMySqlServiceName, which both GetServiceStatus and ManageService depend
' on. ManageService stores the requested action in a field and then runs the BackgroundWorker,
' whose DoWork handler reads that field, so only one action can be in flight at a time. Errors are
' shown to the user in message boxes rather than thrown to the caller.
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.ServiceProcess
Imports System.Windows.Forms

Public Class MysqlWinServices
    Public Enum ServiceActionType
        StartService
        StopService
        PauseService
        RestartService
    End Enum

    ''' <summary>
    ''' Always ends with a backslash, so it can be compared directly with the folder prefix cut from
    ''' a service ImagePath.
    ''' </summary>
    Dim app_working_path As String
    Dim Bck_Worker As BackgroundWorker
    Dim service_name As String
    ''' <summary>
    ''' Written by ManageService just before the worker starts and read by Bck_Worker_DoWork on the
    ''' worker thread.
    ''' </summary>
    Dim service_action_type As ServiceActionType

    Public Sub New(ApplicationWorkingPath As String)
        app_working_path = ApplicationWorkingPath & "\"
        Bck_Worker = New BackgroundWorker
        Bck_Worker.WorkerSupportsCancellation = True
        AddHandler Bck_Worker.DoWork, AddressOf Bck_Worker_DoWork
    End Sub

    Public WriteOnly Property SetMySqlServiceName() As String
        Set(value As String)
            service_name = value
        End Set
    End Property

    ''' <summary>
    ''' Opens a new ServiceController on each read, so the status is current. The property throws if
    ''' the name is unset or is not an installed service.
    ''' </summary>
    Public ReadOnly Property GetServiceStatus() As ServiceControllerStatus
        Get
            Using sc As New ServiceController(service_name)
                Return sc.Status
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Returns the key of the first service whose ImagePath has \mysql\ directly after the working
    ''' path. Returns an empty string when nothing matches or the registry read fails. When a
    ''' ListBox is passed, it is cleared and filled with "name | ImagePath" for each service
    ''' examined, up to and including the match.
    ''' </summary>
    Public Function GetMySqlServiceName(Optional list As ListBox = Nothing) As String
        GetMySqlServiceName = ""
        Dim tmp_path As String = ""
        Dim idx As Integer = 0
        Dim regkeys As RegistryKey = Nothing
        Dim regkey As RegistryKey = Nothing
        Dim regvalue As Object = Nothing
        Try
            If Not IsNothing(list) Then
                list.Items.Clear()
                list.BeginUpdate()
            End If
            regkeys = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services")
            For Each strkey In regkeys.GetSubKeyNames()
                ' Only one subkey handle is held at a time: the previous one is closed before the
                ' next is opened, and the last one is closed in Finally.
                If Not IsNothing(regkey) Then regkey.Close()
                regkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & strkey)
                regvalue = regkey.GetValue("ImagePath")
                If Not IsNothing(regvalue) Then
                    If Not IsNothing(list) Then
                        list.Items.Add(strkey & " | " & regvalue.ToString)
                    End If

                    ' For ImagePath "C:\App\MySQL\bin\mysqld.exe" the match is at index 6, so
                    ' Substring(0, 7) gives "C:\App\", which equals a working path of "C:\App"
                    ' plus its backslash. A leading quote shifts the index by one and is trimmed
                    ' off after the cut.
                    idx = regvalue.ToString.ToLower.IndexOf("\mysql\")
                    If idx > 0 Then
                        tmp_path = regvalue.ToString.Substring(0, idx + 1).TrimStart(""""c)
                        If tmp_path.ToLower = app_working_path.ToLower Then
                            GetMySqlServiceName = strkey
                            Exit For
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetMySqlServiceName]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetMySqlServiceName = ""
        Finally
            If Not IsNothing(regkeys) Then
                regkeys.Close()
                regkeys = Nothing
            End If
            If Not IsNothing(regkey) Then
                regkey.Close()
                regkey = Nothing
            End If
            regvalue = Nothing
            If Not IsNothing(list) Then
                list.EndUpdate()
            End If
        End Try
    End Function

    Public Sub ManageService(action As ServiceActionType)
        Try
            ' A request made while the worker is still busy is dropped without any notice.
            If Not Bck_Worker.IsBusy Then
                ' An unset name makes Trim throw, and the catch below reports it.
                If service_name.Trim.Length > 0 Then
                    service_action_type = action
                    Bck_Worker.RunWorkerAsync()
                Else
                    XtraMessageBox.Show("Invalid service name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ManageService]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Bck_Worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Try
            Select Case service_action_type
                Case ServiceActionType.StartService
                    Using sc As New ServiceController(service_name)
                        ' Start is issued only from Stopped, and Stop only from Running. The
                        ' handler does not wait for the service to reach the new state.
                        If sc.Status = ServiceControllerStatus.Stopped Then sc.Start()
                    End Using
                Case ServiceActionType.StopService
                    Using sc As New ServiceController(service_name)
                        If sc.Status = ServiceControllerStatus.Running Then sc.Stop()
                    End Using
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[ManagingService]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub DisposeMe()
        Try
            ' DoWork never reads CancellationPending, so cancelling does not interrupt a start or
            ' stop that has already been issued. Errors during cleanup are ignored.
            If Not IsNothing(Bck_Worker) Then Bck_Worker.CancelAsync()
            If Not IsNothing(Bck_Worker) Then Bck_Worker.Dispose()
        Catch ex As Exception

        End Try
    End Sub
End Class
