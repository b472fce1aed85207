' Shows a DevExpress dialog that reports the installed and available versions and then runs a full
' product and database update on request. The constructor opens a MySQL connection through the
' live core's connection string. XShow fills the labels from the core, the updater and the Windows
' service helper, shows the form modally and returns whether the update finished. The update
' button runs a fixed chain of steps, each only if the one before returned True: download, stop
' the MySQL service, back up, restart, extract, upgrade the databases and finalize. Long steps are
' started on library objects and then polled in loops that call Application.DoEvents, so the form
' keeps painting while their status flags change.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Live

Public Class xtraLiveUpdate
#Region "Variables"
    ''' <summary>
    ''' Set to True only after every update step has succeeded, and returned by XShow once the
    ''' dialog closes.
    ''' </summary>
    Private UPDATED As Boolean
    ''' <summary>
    ''' Passed to GetUpdatableDatabases to choose which databases get their structure upgraded.
    ''' </summary>
    Public Property current_year_db As String
    Private live_core As GARRETRA.Live.Core
    Private live_update As GARRETRA.Live.Update
    Private win_service As GARRETRA.Live.MysqlWinServices
    ''' <summary>
    ''' Opened in the constructor and used by GetProductInfo and ResetUserLogin; CloseMe closes it.
    ''' </summary>
    Private mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Base folder for the application kill check, the backup zip, the MySQL data folder, the
    ''' extraction target and the "upd" source folder.
    ''' </summary>
    Private app_working_path As String
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Skins are applied right after InitializeComponent so the form's controls pick up the
    ''' Metropolis style. If the connection cannot be opened, the error is shown and CloseMe
    ''' releases the helpers and disposes the form.
    ''' </summary>
    Public Sub New(ByVal CurrentYearDB As String)
        ' This call is required by the designer.
        InitializeComponent()

        'Set Metropolis skin
        Call InitSkins()

        current_year_db = CurrentYearDB
        UPDATED = False
        live_core = New GARRETRA.Live.Core("defaultsas")
        live_update = New GARRETRA.Live.Update
        ' The working path is read before win_service is built, because that helper's constructor
        ' takes the path.
        app_working_path = live_update.GetApplicationWorkingPath
        win_service = New GARRETRA.Live.MysqlWinServices(app_working_path)
        Try
            mysql_conn = New MySqlConnection(live_core.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[Connection Open]" & vbNewLine & "{0}", ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
            Exit Sub
        End Try
    End Sub
#End Region
#Region "Common"
    ''' <summary>
    ''' The form skins and the bonus skins are enabled and registered before the named style is
    ''' selected.
    ''' </summary>
    Public Sub InitSkins()
        DevExpress.Skins.SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Metropolis")
    End Sub

    ''' <summary>
    ''' ClearCtrls runs first so no earlier values stay in the labels. If GetProductInfo fails, the
    ''' form is released without being shown and the method returns False, because UPDATED is still
    ''' at its initial value.
    ''' </summary>
    Public Function XShow() As Boolean
        Me.Text = "GARRETRA Live Update"
        ClearCtrls()

        If GetProductInfo() Then
            Me.ShowDialog()
        Else
            CloseMe()
        End If

        Return UPDATED
    End Function

    ''' <summary>
    ''' Runs on every FormClosing and also on the failure paths, so it can run more than once. The
    ''' IsNothing checks skip helpers that are already released, and exceptions during disposal are
    ''' swallowed. The Finally block still closes the connection, but only if it is not already
    ''' Closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            live_core = Nothing

            If Not IsNothing(live_update) Then
                live_update.DisposeMe()
            End If

            If Not IsNothing(win_service) Then
                win_service.DisposeMe()
            End If

            live_update = Nothing
            win_service = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysql_conn) Then
                If mysql_conn.State <> ConnectionState.Closed Then
                    mysql_conn.Close()
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns False with no message when the connection is closed, which happens when the
    ''' constructor failed to open it. Otherwise it fills the info labels and returns True, even
    ''' when no MySQL service is found; in that case the dialog still opens, but the update button
    ''' is disabled.
    ''' </summary>
    Private Function GetProductInfo() As Boolean
        Dim ret_val As Boolean = False
        Try
            If mysql_conn.State = ConnectionState.Closed Then
                Exit Function
            End If

            Lbl_Info.Text = "You must close Soft Account System from all computers before update"
            Lbl_db_version.Text = live_core.GetDatabaseVersion(mysql_conn)
            Lbl_db_new_version.Text = live_update.GetNewVersion
            Lbl_LstUpd.Text = live_core.GetDatabaseLastUpdatedDate(mysql_conn)
            Lbl_DataService.Text = win_service.GetMySqlServiceName(Nothing)
            Lbl_DBHost.Text = String.Format("{0}:{1}", live_core.GetServer, live_core.GetPort)

            ' An empty service name means there is no service to stop or start later, so the whole
            ' update chain is blocked here.
            If Lbl_DataService.Text.Trim.Length = 0 Then
                Btn_Update.Enabled = False
                Lbl_Info.Text = "Couldn't found any MySQL™ Server. Cann't run live update"
            Else
                Btn_Update.Enabled = True
            End If
            ' Lets the labels repaint before ShowDialog takes over.
            Application.DoEvents()
            ret_val = True
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[GetProductInfo]" & vbNewLine & "{0}", ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' The blink timer toggles Pic_Info every 500 ms until an update starts and switches it off.
    ''' </summary>
    Private Sub ClearCtrls()
        Tmr_Blink.Enabled = True
        Tmr_Blink.Interval = 500
        Pbar_ctrl.EditValue = 0

        Lbl_db_version.Text = ""
        Lbl_db_new_version.Text = ""
        Lbl_LstUpd.Text = ""
        Lbl_DataService.Text = ""
        Lbl_DBHost.Text = ""
        Lbl_ProgressMsg.Text = ""

        ' Hides the progress picture and main-process label and resets the progress bar.
        ShowHideMainProcess(False, "", False)

        Lbl_Down_File_Size.Text = ""
        Lbl_Of.Text = ""
        Lbl_File_Size.Text = ""
        Lbl_Percentge.Text = ""
        Lbl_Speed.Text = ""
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, so CloseMe runs; End then ends the whole application instead of
    ''' returning to XShow's caller.
    ''' </summary>
    Private Sub Btn_Cancel_Click(sender As Object, e As EventArgs) Handles Btn_Cancel.Click
        Me.Close()
        End
    End Sub

    Private Sub LinkGARRETRA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkGARRETRA.LinkClicked
        LinkGARRETRA.LinkVisited = True
        System.Diagnostics.Process.Start("www." + LinkGARRETRA.Text.ToLower)
    End Sub

    Private Sub Tmr_Blink_Tick(sender As Object, e As EventArgs) Handles Tmr_Blink.Tick
        Pic_Info.Visible = Not Pic_Info.Visible
    End Sub

    Private Sub LinkRNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkRNote.LinkClicked
        LinkRNote.LinkVisited = True
        System.Diagnostics.Process.Start("www.vendorsite.example/rnote.html")
    End Sub

    ''' <summary>
    ''' Each call resets the download labels and the bar to 0. When a step is shown without the bar,
    ''' the label moves up to the bar's Top minus 4 and takes its place; with the bar, it goes to a
    ''' fixed spot at (54, 217). Every step calls this with False in its Finally block so the panel
    ''' is cleared whatever the outcome.
    ''' </summary>
    Private Sub ShowHideMainProcess(ByVal show_process As Boolean, ByVal text_process As String, ByVal show_main_progressbar As Boolean)
        Lbl_Percentge.Text = ""
        Lbl_Down_File_Size.Text = ""
        Lbl_Of.Text = ""
        Lbl_File_Size.Text = ""
        Lbl_Speed.Text = ""
        Pbar_ctrl.EditValue = 0
        Pbar_ctrl.Visible = show_main_progressbar

        If show_process = True Then
            If Pic_Progress.Visible = False Then
                Pic_Progress.Visible = True
            End If

            If show_main_progressbar = False Then
                Lbl_Main_Process.Top = Pbar_ctrl.Top - 4
            Else
                Lbl_Main_Process.Location = New Point(54, 217)
            End If

            Lbl_Main_Process.Text = text_process
        Else
            Pic_Progress.Visible = False
            Lbl_Main_Process.Text = ""
        End If

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Nothing runs unless the user confirms, and No is the default button. The steps are nested
    ''' Ifs, so the first step that returns False skips all later ones and control drops to
    ''' restoring the cursor and the button.
    ''' </summary>
    Private Sub Btn_Update_Click(sender As Object, e As EventArgs) Handles Btn_Update.Click
        If DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("{0}.{1}Are you ready to update?", Lbl_Info.Text, vbNewLine), Me.Text + " - Confirm Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim is_updated As Boolean = False
            Dim downloaded_file As String = ""

            Me.Cursor = Cursors.WaitCursor
            Btn_Update.Enabled = False
            Lbl_ProgressMsg.Visible = False
            LinkRNote.Focus()
            Pic_Info.Visible = True
            Lbl_Info.Text = "Updating product and databases. Please wait..."
            Tmr_Blink.Enabled = False

            Application.DoEvents()

            '1.Reset User Login/IsLogged
            live_core.ResetUserLogin(mysql_conn)

            '2.Then Exit Application if running
            If live_core.KillApplication("sasyst", app_working_path) = True Then

                '3.Then Download the Update file
                If DownloadUpdate(downloaded_file) = True Then

                    '4.Then Stop MySQL Server
                    If StopService() = True Then

                        '5.Backup MySQL Data Directory
                        If BackUpMySqlData() = True Then

                            '6.Then Start MySql Server
                            If StartService() = True Then

                                '7.Now Update Product
                                If UpdateProduct(downloaded_file) = True Then

                                    '8.Then Update Database Tables/Structures
                                    If UpdateDatabaseStructure() = True Then

                                        '9.Close all database connections
                                        If FinalizeUpdate() = True Then
                                            '10.Update final version
                                            live_core.UpdateDatabaseUpdateInfo(Lbl_db_new_version.Text)
                                            ' Set before Me.Close, so XShow returns True once
                                            ' ShowDialog returns.
                                            UPDATED = True

                                            '11.Greet!!!
                                            DevExpress.XtraEditors.XtraMessageBox.Show("Product updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Me.Close()
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' A backup failure happens while the service is stopped, so the server
                            ' is started again before the method gives up.
                            StartService()
                        End If
                    End If
                End If
            End If

            ' Reached after a failed step and also after Me.Close on success.
            Me.Cursor = Cursors.Default
            Btn_Update.Enabled = True
            Me.Refresh()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Connects the form's bar and labels to live_update so the library can report download
    ''' progress, then starts the download and polls its completion flag. The loop only exits when
    ''' the flag is True or live_update has become Nothing, for example after CloseMe ran during the
    ''' wait. The ByRef path is cleared first, so an exception before the path is read leaves it
    ''' empty for the caller.
    ''' </summary>
    Private Function DownloadUpdate(ByRef downloaded_file As String) As Boolean
        Dim ret_val As Boolean = False
        Try
            downloaded_file = ""
            ShowHideMainProcess(True, "Downloading update...", True)
            live_update.SetProgressBarControl = Pbar_ctrl
            live_update.SetProgressMessageControl = Lbl_ProgressMsg
            live_update.SetFileSizeControl = Lbl_File_Size
            live_update.SetFileDownloadedControl = Lbl_Down_File_Size
            live_update.SetProcessPercentage = Lbl_Percentge
            live_update.SetSpeedControl = Lbl_Speed
            Lbl_Of.Text = "/"

            live_update.DownloadUpdateFile()

            While True
                Application.DoEvents()
                If Not IsNothing(live_update) Then
                    If live_update.GetProcessCompletedStatus = True Then
                        ret_val = True
                        Exit While
                    Else
                        ret_val = False
                    End If
                Else
                    ret_val = False
                    Exit While
                End If
            End While

            If ret_val = True Then
                downloaded_file = live_update.GetDownloadedFile()
                ' A completed flag is not enough: the method returns True only if the reported
                ' file is actually on disk.
                If IO.File.Exists(downloaded_file) Then
                    ret_val = True
                Else
                    ret_val = False
                    DevExpress.XtraEditors.XtraMessageBox.Show("Downloaded file is not valid or corrupted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[DownloadUpdate]{0}{1}", vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ShowHideMainProcess(False, "", False)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' The close box and Cancel button are disabled while the service changes state, so the form
    ''' cannot be closed halfway through. The service name comes from the label filled by
    ''' GetProductInfo. The loop waits until the status reads Stopped, or until win_service is
    ''' released.
    ''' </summary>
    Private Function StopService() As Boolean
        Dim ret_val As Boolean = False
        Try
            Me.CloseBox = False
            Btn_Cancel.Enabled = False
            ShowHideMainProcess(True, "Stopping Data Server " + Lbl_DataService.Text + "...", False)
            win_service.SetMySqlServiceName = Lbl_DataService.Text
            win_service.ManageService(MysqlWinServices.ServiceActionType.StopService)

            While True
                Application.DoEvents()
                If Not IsNothing(win_service) Then
                    If win_service.GetServiceStatus = ServiceProcess.ServiceControllerStatus.Stopped Then
                        ret_val = True
                        Exit While
                    Else
                        ret_val = False
                    End If
                Else
                    ret_val = False
                    Exit While
                End If
            End While
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[StopService]{0}{1}", vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.CloseBox = True
            Btn_Cancel.Enabled = True
            ShowHideMainProcess(False, "", False)
        End Try

        Return ret_val
    End Function

    Private Function BackUpMySqlData() As Boolean
        Dim ret_val As Boolean = False
        ' The name uses a timestamp of day, month, year, 12-hour hour, minute and AM/PM, so two
        ' backups made in the same minute get the same zip path.
        Dim backup_zip As String = app_working_path + "\MySQL_" + Now.ToString("dd_MM_yyyy_hh_mm_tt") + ".zip"
        Dim mysql_data_dir As String = app_working_path + "\mysql"

        Try
            ShowHideMainProcess(True, "Preparing to backup...", True)
            ' Runs between StopService and StartService in the update chain. The result is
            ' whatever ZipFolder returns, and it reports progress through the bar and two labels.
            ret_val = live_core.ZipFolder(mysql_data_dir, backup_zip, "Backuping data: ", Pbar_ctrl, Lbl_Main_Process, Lbl_Percentge)
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[BackUpMySqlData]{0}{1}", vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ShowHideMainProcess(False, "", False)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Works like StopService but waits for the Running status. It is also called on the
    ''' backup-failure path, where its result is ignored.
    ''' </summary>
    Private Function StartService() As Boolean
        Dim ret_val As Boolean = False
        Try
            Me.CloseBox = False
            Btn_Cancel.Enabled = False
            ShowHideMainProcess(True, "Starting Data Server " + Lbl_DataService.Text + "...", False)
            win_service.SetMySqlServiceName = Lbl_DataService.Text
            win_service.ManageService(MysqlWinServices.ServiceActionType.StartService)

            While True
                Application.DoEvents()
                If Not IsNothing(win_service) Then
                    If win_service.GetServiceStatus = ServiceProcess.ServiceControllerStatus.Running Then
                        ret_val = True
                        Exit While
                    Else
                        ret_val = False
                    End If
                Else
                    ret_val = False
                    Exit While
                End If
            End While
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[StartService]{0}{1}", vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.CloseBox = True
            Btn_Cancel.Enabled = True
            ShowHideMainProcess(False, "", False)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' The downloaded package is extracted directly into the working path, with a trailing
    ''' backslash, while the close controls are disabled.
    ''' </summary>
    Private Function UpdateProduct(ByVal downloaded_update_file As String) As Boolean
        Dim ret_val As Boolean = False
        Dim target_dir As String = app_working_path & "\"
        Try
            Me.CloseBox = False
            Btn_Cancel.Enabled = False
            ShowHideMainProcess(True, "Preparing to product update...", True)
            ret_val = live_core.ExtractZipToFolder(target_dir, downloaded_update_file, "Updating product: ", Pbar_ctrl, Lbl_Main_Process, Lbl_Percentge)
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[UpdateProduct]{0}{1}", vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.CloseBox = True
            Btn_Cancel.Enabled = True
            ShowHideMainProcess(False, "", False)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Works in two phases. First it prepares the source databases from the "upd" folder with an
    ''' UpdateDatabase built for "mysql" with the flag True, polls until that finishes, and disposes
    ''' it. Then it upgrades each database returned for current_year_db the same way, with the flag
    ''' False and the progress controls attached. If that list is empty, the result is still True
    ''' from the first phase.
    ''' </summary>
    Private Function UpdateDatabaseStructure() As Boolean
        Dim ret_val As Boolean = False
        Dim source_upd_path As String = app_working_path & "\upd\"
        Dim update_database As GARRETRA.Live.UpdateDatabase = Nothing
        Dim existing_databases As New ArrayList
        Try
            Me.CloseBox = False
            Btn_Cancel.Enabled = False
            ShowHideMainProcess(True, "Preparing to update databases...", False)

            'Init source update databases
            update_database = New GARRETRA.Live.UpdateDatabase("mysql", source_upd_path, True)
            '1.Prepare source databases for upgrade
            update_database.PrepareSourceDatabases()

            While True
                Application.DoEvents()
                If Not IsNothing(update_database) Then
                    If update_database.ProcessCompleted = True Then
                        ret_val = True
                        Exit While
                    Else
                        ret_val = False
                    End If
                Else
                    ret_val = False
                    Exit While
                End If
            End While

            If Not IsNothing(update_database) Then
                update_database.DisposeMe()
                update_database = Nothing
            End If

            ShowHideMainProcess(True, "Getting databases to update...", True)
            '2.Update all _new_db structures
            existing_databases = live_core.GetUpdatableDatabases(current_year_db)

            ' Each inner poll only exits with ret_val True or with update_database gone, so after
            ' the loop ret_val reflects the last database processed.
            For i As Integer = 0 To existing_databases.Count - 1
                update_database = New GARRETRA.Live.UpdateDatabase(CStr(existing_databases(i)), source_upd_path, False)
                update_database.SetProgressBarControl = Pbar_ctrl
                update_database.SetProgressMessageControl = Lbl_Main_Process
                update_database.UpdateDatabaseStructure()

                While True
                    Application.DoEvents()
                    If Not IsNothing(update_database) Then
                        If update_database.ProcessCompleted = True Then
                            ret_val = True
                            Exit While
                        Else
                            ret_val = False
                        End If
                    Else
                        ret_val = False
                        Exit While
                    End If
                End While

                If ret_val = True Then
                    If Not IsNothing(update_database) Then
                        update_database.DisposeMe()
                        update_database = Nothing
                    End If
                End If
            Next
        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[UpdateDatabaseStructure]{0}{1}", vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposes any instance left over when an exception interrupts either phase.
            If Not IsNothing(update_database) Then
                update_database.DisposeMe()
                update_database = Nothing
            End If

            Me.CloseBox = True
            Btn_Cancel.Enabled = True
            ShowHideMainProcess(False, "", False)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Calls MySqlServerUpdate and then FinalizeUpdate on a parameterless UpdateDatabase, and
    ''' returns True if neither throws. The instance is disposed in Finally either way.
    ''' </summary>
    Private Function FinalizeUpdate() As Boolean
        Dim ret_val As Boolean = False
        Dim update_database As GARRETRA.Live.UpdateDatabase = Nothing
        Try

            update_database = New GARRETRA.Live.UpdateDatabase
            update_database.MySqlServerUpdate()
            update_database.FinalizeUpdate()
            ret_val = True

        Catch ex As Exception
            ret_val = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("[FinalizeUpdate]{0}{1}", vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(update_database) Then
                update_database.DisposeMe()
                update_database = Nothing
            End If
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Every way of closing the form, whether Cancel, a successful update or the close box, ends up
    ''' here and releases the helpers and the connection.
    ''' </summary>
    Private Sub xtraLiveUpdate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
End Class
