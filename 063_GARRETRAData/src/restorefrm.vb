' Restores a GARRETRA backup into a chosen MySQL database. The constructor opens a connection from
' the "defaultsas" settings. LoadMeNow fills the database list through GetDatabases and shows the
' dialog only when that succeeds. Browse enables the restore button. A restore click decrypts the
' backup to sbaks.sql in the application folder, then DoDump builds a mysql command line that
' feeds that file into the selected database. DOSShell runs that line in a shell and reports
' success by exit code. CloseMe releases the connection and Services, both on closing and when no
' dialog is shown.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports sysmanage
Imports RaldaDor.Services
Imports GARRETRA.Core

Public Class restorefrm
    ''' <summary>
    ''' Supplies the connection string for CONN and the server, user, port and password used on the
    ''' mysql command line.
    ''' </summary>
    Dim Services As Fetch
    ''' <summary>
    ''' Opened in the constructor, queried by GetDatabases and closed in CloseMe's Finally block.
    ''' </summary>
    Private CONN As MySqlConnection
    Private CURRENT_DB As String = ""
    ''' <summary>
    ''' Folder of the mysql client, derived from the server's base directory plus "\bin";
    ''' GetDatabases sets it before the dialog can start a restore.
    ''' </summary>
    Private BASE_DIR As String = ""
    ''' <summary>
    ''' Ends with a backslash so "sbaks.sql" can be appended directly to form the decrypted dump
    ''' path.
    ''' </summary>
    Private APP_PATH As String = ""
    Private FILE_NAME As String = ""
    Private SYSMANGE As New APIImplements()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'initialize connection
        Services = New Fetch("defaultsas")
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Loads once the data is in database
    ''' </summary>
    Public Sub LoadMeNow(ByVal parent As Form, ByVal acyear As String)
        Me.Text = My.Application.Info.Title + " - Restore Data"
        btn_restore.Enabled = False
        ' For example, acyear "2023-24" gives "garretra202324", which is preselected in the list
        ' below when that database exists.
        CURRENT_DB = "garretra" + acyear.Replace("-", "")
        lbl_app.Text = My.Application.Info.Title

        If GetDatabases() Then
            Me.ShowDialog(parent)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when at least one database name contains "garretra"; any exception shows a
    ''' warning and returns False. It also sets BASE_DIR and APP_PATH, which a later restore depends
    ''' on.
    ''' </summary>
    Private Function GetDatabases() As Boolean
        GetDatabases = False
        Dim DT As New DataTable
        Try
            Using s As New Server("defaultsas")
                BASE_DIR = s.BaseDirectory + "\bin"
                BASE_DIR = SYSMANGE.GetShortPathName(BASE_DIR, APIImplements.DirectoryPathLength.LongPathLevel1)
            End Using

            APP_PATH = My.Application.Info.DirectoryPath + "\"
            APP_PATH = SYSMANGE.GetShortPathName(APP_PATH, APIImplements.DirectoryPathLength.LongPathLevel1)

            ' check databases
            Using DA As New MySqlDataAdapter("show databases;", CONN)
                ' Each row of "show databases" holds one name in column 0, which the loop below
                ' reads.
                DA.Fill(DT)
            End Using

            With cmb_dbs
                .BeginUpdate()
                .Items.Clear()
                For Each row As DataRow In DT.Rows
                    ' Contains matches "garretra" anywhere in the name, not only as a prefix.
                    If row.Item(0).ToString.Contains("garretra") Then
                        .Items.Add(row.Item(0))
                    End If
                Next
                .EndUpdate()

                If .Items.Count > 0 Then
                    GetDatabases = True
                    ' When CURRENT_DB is not in the list, FindStringExact returns -1 and no
                    ' database is selected.
                    .SelectedIndex = .FindStringExact(CURRENT_DB)
                    FILE_NAME = cmb_dbs.Text & ".btemp"
                End If
            End With
        Catch ex As Exception
            GetDatabases = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetDatabases", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs from LoadMeNow when no dialog is shown and from FormClosing. Errors during disposal are
    ''' swallowed, and the Finally block still closes the connection if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            SYSMANGE = Nothing
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub

    Private Sub restorefrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    Private Sub restorefrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F9 cancels and F8 restores, only when Ctrl is not held; PerformClick does nothing while
        ' btn_restore is disabled.
        If Not e.Control And e.KeyCode = Keys.F9 Then
            btn_cancel.PerformClick()
        End If
        If Not e.Control And e.KeyCode = Keys.F8 Then
            btn_restore.PerformClick()
        End If
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by all three buttons, so the focused button shows red and returns to black when it
    ''' loses focus.
    ''' </summary>
    Private Sub btn_restore_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_restore.Enter, btn_browse.Enter, btn_cancel.Enter
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_restore_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_restore.Leave, btn_browse.Leave, btn_cancel.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        Try
            Using ofd As New OpenFileDialog
                ofd.DefaultExt = "*.sbkup"
                ofd.RestoreDirectory = True
                ofd.Multiselect = False
                ofd.Filter = "GARRETRA Backup file (*.sbkup)|*.sbkup"
                ofd.Title = "Open GARRETRA Backup file"
                ' Cancelling the dialog leaves the current file and the restore button's state
                ' unchanged.
                If ofd.ShowDialog() = DialogResult.OK Then
                    If ofd.FileName.Trim.Length > 0 Then
                        txt_file.Text = ofd.FileName
                        btn_restore.Enabled = True
                    Else
                        btn_restore.Enabled = False
                    End If
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_restore.Click
        Dim DUMPFILE As String = ""

        ' The restore only runs when a file path is present and the user answers Yes; the default
        ' button is No.
        If txt_file.Text.Trim.Length > 0 Then
            If MessageBox.Show("Your existed data will be replaced with specified backed-up data." & vbNewLine & _
                               "Are you sure you want to restore data?", _
                               My.Application.Info.Title & " - Confirm restore", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Cursor = Cursors.WaitCursor
                gp_main.Enabled = False
                btn_restore.Enabled = False

                ' decrypt file
                Try
                    Using xf As New CryptFile()
                        lbl_msg.Text = "Reading backed-up file. Please wait.."
                        Application.DoEvents()
                        ' The path is fixed before decryption so DoDump and the later delete use
                        ' the same file.
                        DUMPFILE = APP_PATH + "sbaks.sql"
                        xf.DecryptFile(txt_file.Text, "sbaks.sql", APP_PATH)
                    End Using
                Catch ex As Exception
                    ' CryptFile has shown the error and removed the partial file: nothing is restored.
                    lbl_msg.Text = ""
                    gp_main.Enabled = True
                    btn_restore.Enabled = True
                    Cursor = Cursors.Default
                    Exit Sub
                End Try

                ' The decrypted SQL file is deleted only after a successful restore; a failure to
                ' delete it is ignored.
                If DoDump(DUMPFILE) Then
                    Try : IO.File.Delete(DUMPFILE) : Catch ex As Exception : End Try
                    lbl_msg.Text = "Restore completed."
                    Application.DoEvents()
                    MessageBox.Show("Data have been restored successfully.", My.Application.Info.Title + " - Security Hub", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Closing raises FormClosing, which calls CloseMe.
                    Me.Close()
                Else
                    ' mysql ended with an error: no success is shown and the window is usable again.
                    lbl_msg.Text = ""
                    gp_main.Enabled = True
                    btn_restore.Enabled = True
                End If

                Cursor = Cursors.Default
            End If
        Else
            MessageBox.Show("GARRETRA Backup file should be provided.", My.Application.Info.Title + " - Security Hub", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Builds a line of the form BASE_DIR\mysql -h&lt;server&gt; -u"&lt;user&gt;" -P&lt;port&gt;
    ''' "&lt;db&gt;" &lt; &lt;dumpfile&gt;. The shell's "&lt;" redirect makes the SQL file mysql's
    ''' input. The server name is lowercased, so "LOCALHOST" becomes "localhost". The password is
    ''' not on the line; DOSShell supplies it.
    ''' </summary>
    Private Function DoDump(ByVal pdumpfile As String) As Boolean
        DoDump = False
        Dim myarg As String = ""
        Try
            Cursor = Cursors.WaitCursor
            lbl_msg.Text = "Restoring. Please wait.."
            Application.DoEvents()

            ' call the saved file
            myarg = BASE_DIR & "\mysql -h" & Services.GetServer.ToLower & _
                    " -u""" & Services.GetUser & """" & _
                    " -P" & Services.GetPort.ToString & _
                    " """ & cmb_dbs.Text & """" & _
                    " < " & pdumpfile

            DoDump = DOSShell(myarg)
        Catch ex As Exception
            DoDump = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " DM [DoDump] ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Runs the line through a shell because input redirection is a shell feature that Process
    ''' alone does not provide. Returns False and shows a warning when the process cannot start.
    ''' </summary>
    Private Function DOSShell(ByVal arg As String) As Boolean
        DOSShell = False
        Dim DosProcess As New Process
        Dim myProcess As New Process

        Try
            With myProcess
                ' No cmd.exe where "/" separates paths (Mono on Linux): /bin/sh runs the line there under
                ' setsid (no terminal, as cmd.exe has no window), its backslashes read as separators and
                ' the programs named without ".exe".
                .StartInfo.FileName = If(IO.Path.DirectorySeparatorChar = "\"c, "cmd.exe", "setsid")
                ' Each single quote becomes '\'' so it stays literal inside the single-quoted -c
                ' argument.
                .StartInfo.Arguments = If(IO.Path.DirectorySeparatorChar = "\"c, " /c " & arg, "-w /bin/sh -c '" & arg.Replace("\", "/").Replace(".exe ", " ").Replace("'", "'\''") & "'")
                .StartInfo.UseShellExecute = False
                ' The mysql client reads its password from MYSQL_PWD, so the password stays out of
                ' the command line. Setting environment variables here requires UseShellExecute to
                ' be False.
                .StartInfo.EnvironmentVariables("MYSQL_PWD") = Services.Password
                .StartInfo.CreateNoWindow = True
                .StartInfo.RedirectStandardOutput = False
                .Start()
                ' Blocks the UI thread until the shell ends; only the DoEvents calls made before
                ' it have refreshed the status label.
                .WaitForExit()
            End With
            ' True only when the command line ended with exit code 0, so a failed mysql is not
            ' reported as a restore.
            DOSShell = (myProcess.ExitCode = 0)
        Catch ex As System.ComponentModel.Win32Exception
            DOSShell = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Win32Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            DOSShell = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Disposed in Finally, so the process handle is released on success and on either
            ' exception path.
            myProcess.Dispose()
        End Try
    End Function

End Class
