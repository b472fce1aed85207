' Backs up selected MySQL databases and the application's Reports folder into a user-chosen
' folder, then saves the chosen folders as system defaults. The constructor opens one MySQL
' connection that every query here uses, and xShow must be called next. xShow resolves the
' mysqldump folder, loads the saved locations from sysdef and fills a checked list with the common
' database, the Reports folder and each accounting year; it shows the dialog only if that list
' loaded. The backup button walks the checked items, and each database goes through CreateBackup,
' which runs mysqldump via DOSShell into a temp file and encrypts it into the target folder. On
' full success the locations are written back and the form closes, which releases the connection
' through CloseMe.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.IO

Public Class xtraBackUp
    Private _COMN As GARRETRA.Common.comfunc
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Single connection opened in the constructor and passed to every sysdef and
    ''' existedcompanyinfo query; CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Supplies the connection string, server, user, port and password for the "defaultsas"
    ''' profile; the same values build the mysqldump command line and its MYSQL_PWD.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    Private _APP_PATH As String
    ''' <summary>
    ''' Folder holding mysqldump, with backslash separators; SetCrl sets it, so xShow must run
    ''' before any backup.
    ''' </summary>
    Private _BASE_DIR_PATH As String
    ''' <summary>
    ''' Accounting year from the caller; LoadDataYears pre-checks the matching year entry.
    ''' </summary>
    Private _acyear As String
    Sub New(ByVal acyear As String)
        InitializeComponent()
        _acyear = acyear
        _COMN = New GARRETRA.Common.comfunc
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _Services = New RaldaDor.Services.Fetch("defaultsas")
        Try
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            ' A failed open is only reported: the form is still built, and the queries in xShow
            ' later run against the unopened connection.
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares paths and defaults, then shows the dialog modally over parant only if the year list
    ''' loaded; otherwise it releases everything without showing the form.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form)
        Me.Text = "Backup Data"

        Call SetCrl()

        If LoadDataYears() = True Then
            Me.ShowDialog(parant)
        Else
            Call CloseMe()
        End If
    End Sub
    Private Sub SetCrl()
        Dim y As New GARRETRA.Core.Server("defaultsas")
        Try
            LBL_MSG.Text = ""

            ' Server base directory plus "/bin" goes through GetShortFilePathName, and then every
            ' "/" becomes "\", so a base of "x/y" ends as "x\y\bin".
            _BASE_DIR_PATH = y.BaseDirectory & "/bin"
            _APP_PATH = _COMN.GetShortFilePathName(My.Application.Info.DirectoryPath)
            _BASE_DIR_PATH = _COMN.GetShortFilePathName(_BASE_DIR_PATH).Replace("/", "\")

            'default values
            Call SetDefaultValues()
        Catch ex As Exception
            XtraMessageBox.Show("[SetCrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            y = Nothing
        End Try
    End Sub
    Private Sub SetDefaultValues()
        Dim strSQL As String = ""
        Dim tblDefs As New DataTable

        Dim backupPath As String = My.Application.Info.DirectoryPath & "\Backup"
        Try
            strSQL = "select * from sysdef;"
            tblDefs = _COMN.GetData(strSQL, _CONN, False)
            ' Only the first sysdef row is read; with no rows the two location boxes keep whatever
            ' they already held.
            If tblDefs.Rows.Count > 0 Then
                TXT_DLOC.Text = tblDefs.Rows(0).Item("ato_backup_dir")
                TXT_MLOC.Text = tblDefs.Rows(0).Item("lst_backup_dir")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetDefaultValues]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(tblDefs) = False Then tblDefs.Dispose()
        End Try
    End Sub
    Private Sub CloseMe()
        Try
            ' Runs from FormClosing and from xShow when loading fails. The connection is closed in
            ' Finally, so that happens even if disposing the form throws, and that exception is
            ' swallowed.
            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                ' A connection that is already closed, such as one whose open failed, is left as
                ' it is.
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraBackUp_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    Private Sub xtraBackUp_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts act only without Ctrl, Shift or Alt: F9 clicks Close and F8 clicks Backup, so
        ' both go through the same handlers as the buttons.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                Me.BTN_CLOSE.PerformClick()
            End If
            If e.KeyCode = Keys.F8 Then
                Me.BTN_BACKUP.PerformClick()
            End If
        End If
    End Sub

    Private Sub BrowsePath(ByVal autoback As Boolean)
        Try
            Using dlg As New FolderBrowserDialog
                dlg.RootFolder = Environment.SpecialFolder.MyComputer
                dlg.ShowNewFolderButton = True
                ' The flag picks which box gets the folder: True for the auto-backup location,
                ' False for the manual one that receives the backup. Cancelling leaves both boxes
                ' unchanged.
                If autoback = True Then
                    dlg.Description = "Select a folder for auto backup location"
                Else
                    dlg.Description = "Select a folder for manual backup location"
                End If
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If autoback = True Then
                        TXT_DLOC.Text = dlg.SelectedPath
                    Else
                        TXT_MLOC.Text = dlg.SelectedPath
                    End If
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[BrowsePath]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function LoadDataYears() As Boolean
        Dim isdone As Boolean = False
        Dim strSQL As String = ""
        Dim tblYear As New DataTable

        Try
            ' One row per distinct accounting year, in ascending order.
            strSQL = "select coayear from existedcompanyinfo group by coayear order by coayear;"
            tblYear = _COMN.GetData(strSQL, _CONN, False)
            With Me.CMB_DBS
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                ' The second argument is the initial check state: the common database starts
                ' checked, the Reports folder unchecked, and only the year equal to _acyear is
                ' checked.
                .Properties.Items.Add("Common Database", True)
                .Properties.Items.Add("Report Folder", False)
                For Each dr As DataRow In tblYear.Rows
                    If _acyear = dr.Item("coayear") Then
                        .Properties.Items.Add(dr.Item("coayear"), True)
                    Else
                        .Properties.Items.Add(dr.Item("coayear"), False)
                    End If
                Next
                .Properties.EndUpdate()
                isdone = True
            End With

            If isdone = False Then
                XtraMessageBox.Show("There is an error in reading accounting year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            isdone = False
            XtraMessageBox.Show("[LoadDataYears]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(tblYear) = False Then tblYear.Dispose()
        End Try
        ' False only after an exception, which tells xShow not to show the dialog.
        Return isdone
    End Function

    Private Sub BTN_DLOC_BROW_Click(sender As Object, e As EventArgs) Handles BTN_DLOC_BROW.Click
        Call BrowsePath(True)
    End Sub

    Private Sub BTN_MLOC_Click(sender As Object, e As EventArgs) Handles BTN_MLOC.Click
        Call BrowsePath(False)
    End Sub

    ''' <summary>
    ''' Checks the target folder and the selection, then handles each checked item in list order;
    ''' returns True only when every item was handled.
    ''' </summary>
    Private Function BackUp() As Boolean
        Dim boolBack As Boolean = False
        Dim sdbname As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Buttons stay disabled while this runs so a second click cannot start a parallel
            ' backup; Finally re-enables them on every path.
            BTN_BACKUP.Enabled = False
            BTN_DLOC_BROW.Enabled = False
            BTN_MLOC.Enabled = False
            TXT_MLOC.SelectAll()
            TXT_MLOC.Focus()
            Me.Refresh()

            If Directory.Exists(TXT_MLOC.Text) = True Then
                ' The control's text is empty when nothing is checked, so this is the test for an
                ' empty selection.
                If CMB_DBS.Text.Trim.Length > 0 Then
                    Dim ctr As Integer = CMB_DBS.Properties.Items.Count - 1
                    Dim ctr1 As Integer = 0
                    While ctr1 <= ctr
                        If CMB_DBS.Properties.Items.Item(ctr1).CheckState = CheckState.Checked Then
                            ' Items are matched by their upper-cased value, so "Common Database"
                            ' becomes "COMMON DATABASE"; the two fixed entries match by name and
                            ' any other value is treated as an accounting year.
                            Select Case CMB_DBS.Properties.Items.Item(ctr1).Value.ToString.ToUpper
                                Case "COMMON DATABASE"
                                    If CreateBackup("defaultsas", CMB_DBS.Properties.Items.Item(ctr1).Value) = False Then
                                        ' GoTo leaves the Try, so Finally still restores the
                                        ' buttons, boolBack stays False and later items are
                                        ' skipped; files already written stay in the folder.
                                        GoTo ExitMe
                                    End If
                                Case "REPORT FOLDER"
                                    LBL_MSG.Text = "Taking backup of Report Folder. Please wait..."
                                    Application.DoEvents()
                                    'copy reports folder
                                    If Directory.Exists(TXT_MLOC.Text & "\Reports") = False Then
                                        Directory.CreateDirectory(TXT_MLOC.Text & "\Reports")
                                    End If
                                    ' Overwrites files of the same name in the target Reports
                                    ' folder; this copy is not encrypted.
                                    My.Computer.FileSystem.CopyDirectory(My.Application.Info.DirectoryPath & "\Reports", TXT_MLOC.Text & "\Reports", True)
                                Case Else
                                    ' Year databases are named from the year value with dashes
                                    ' removed, e.g. "2023-2024" gives "garretra20232024", which
                                    ' then passes the name check in CreateBackup.
                                    sdbname = "garretra" & CMB_DBS.Properties.Items.Item(ctr1).Value.ToString.Replace("-", "").Trim
                                    If CreateBackup(sdbname, CMB_DBS.Properties.Items.Item(ctr1).Value) = False Then
                                        GoTo ExitMe
                                    End If
                            End Select
                        End If
                        ctr1 += 1
                    End While
                    ' Reached only when every checked database dump succeeded; the Reports copy
                    ' fails only by throwing.
                    boolBack = True
                Else
                    XtraMessageBox.Show("There is no item selected for backup.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    CMB_DBS.Select()
                    CMB_DBS.Focus()
                End If
            Else
                XtraMessageBox.Show("Folder doesn't exist. Select a folder to store backup files.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                BTN_MLOC.Select()
                BTN_MLOC.Focus()
            End If
        Catch ex As Exception
            boolBack = False
            XtraMessageBox.Show("[BackUp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            BTN_BACKUP.Enabled = True
            BTN_DLOC_BROW.Enabled = True
            BTN_MLOC.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
ExitMe:
        Return boolBack
    End Function
    Private Sub BTN_BACKUP_Click(sender As Object, e As EventArgs) Handles BTN_BACKUP.Click
        ' Defaults are saved and the form closed only after a full backup; the success message
        ' follows whatever UpdateDefaultValues returns, since that method shows its own errors.
        If BackUp() = True Then
            Call UpdateDefaultValues()
            XtraMessageBox.Show("Backup has been completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Dumps one database and stores it encrypted in the manual location; acyear serves only as the
    ''' label in the status text.
    ''' </summary>
    Private Function CreateBackup(ByVal dbname As String, ByVal acyear As String) As Boolean
        Dim boolBK As Boolean = False
        Dim strCmd As String = ""
        Dim barg As String = ""
        Dim crypt As New GARRETRA.Core.CryptFile
        Dim outputfile As String = ""
        Dim outputpath As String = ""
        Try
            ' The name is placed unquoted into the shell command, so only letters, digits and
            ' underscores pass: "garretra20232024" is accepted, while a name containing a space or
            ' ">" is rejected.
            If Not System.Text.RegularExpressions.Regex.IsMatch(dbname, "^[A-Za-z0-9_]+$") Then
                XtraMessageBox.Show("Invalid database name: " & dbname, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            'create temp file (in the temp folder: a drive root such as c:\ is not there on every system)
            barg = IO.Path.GetTempPath() & dbname & ".btemp"
            LBL_MSG.Text = "Taking backup of " & acyear & ". Please wait..."
            ' DoEvents lets the label repaint before the dump blocks the UI thread.
            Application.DoEvents()
            ' cmd.exe does the ">" redirect into the temp file. Double quotes are stripped from
            ' server and user so neither can end its quoted argument early. The password goes to
            ' mysqldump through MYSQL_PWD (DOSShell), not on the command line.
            strCmd = "" & _BASE_DIR_PATH & "\mysqldump --opt --skip-triggers --routines  -h""" & _Services.GetServer.ToLower.Replace("""", "") & """ -u""" & _Services.GetUser.Replace("""", "") & """ -P" & _Services.GetPort.ToString & " " & dbname & ">" & barg & ""
            If DOSShell(strCmd) = True Then
                LBL_MSG.Text = "Copying backed-up file. Please wait.."
                Application.DoEvents()
                outputpath = _COMN.GetShortFilePathName(TXT_MLOC.Text & "\")
                ' Name pattern is dbname_yyyyMMdd_port.sbkup, so a second backup of the same
                ' database on the same day to the same server port produces the same name.
                outputfile = dbname & "_" & Now.Year.ToString("0000") & Now.Month.ToString("00") & Now.Day.ToString("00") & "_" & _Services.GetPort.ToString & ".sbkup"
                'encrypt file
                crypt.EncryptFile(barg, outputfile, outputpath)
                'delete file
                File.Delete(barg)
                boolBK = True
            End If
        Catch ex As Exception
            boolBK = False
            XtraMessageBox.Show("[CreateBackup]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            crypt = Nothing
            LBL_MSG.Text = ""
        End Try
        Return boolBK
    End Function

    ''' <summary>
    ''' Runs one command line through the platform shell and waits for it; returns True only on exit
    ''' code 0, and shows a message on any exception.
    ''' </summary>
    Private Function DOSShell(ByVal arg As String) As Boolean
        Dim bderror As Boolean = False
        Dim procCall As New Process
        Dim proc As New Process
        Try
            ' No cmd.exe where "/" separates paths (Mono on Linux): /bin/sh runs the line there under
            ' setsid (no terminal, as cmd.exe has no window), its backslashes read as separators and
            ' the programs named without ".exe".
            proc.StartInfo.FileName = If(IO.Path.DirectorySeparatorChar = "\"c, "cmd.exe", "setsid")
            ' On the sh path the whole line is wrapped in single quotes, and each embedded '
            ' becomes '\'' so it cannot end the quoting. setsid -w waits for the shell and passes
            ' back its exit status.
            proc.StartInfo.Arguments = If(IO.Path.DirectorySeparatorChar = "\"c, " /c " & arg, "-w /bin/sh -c '" & arg.Replace("\", "/").Replace(".exe ", " ").Replace("'", "'\''") & "'")
            proc.StartInfo.UseShellExecute = False
            ' Set only in the child's environment; the EnvironmentVariables collection applies
            ' because UseShellExecute is False.
            proc.StartInfo.EnvironmentVariables("MYSQL_PWD") = _Services.Password
            proc.StartInfo.CreateNoWindow = True 'not visible
            proc.StartInfo.RedirectStandardOutput = False
            proc.Start()
            proc.WaitForExit()
            ' True only when the command line ended with exit code 0, so a failed mysqldump is not
            ' encrypted and reported as a backup.
            bderror = (proc.ExitCode = 0)
        Catch win32Ex As System.ComponentModel.Win32Exception
            bderror = False
            MessageBox.Show(win32Ex.Message, My.Application.Info.Title & " - Win32Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            bderror = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            proc.Dispose()
        End Try
        Return bderror
    End Function

    ''' <summary>
    ''' Saves both locations as system defaults; returns False and shows the error if either update
    ''' throws.
    ''' </summary>
    Private Function UpdateDefaultValues() As Boolean
        Dim boolBK As Boolean = False
        Dim strSQL As String = ""
        ' Values are trimmed and lower-cased, and each backslash is doubled, so "D:\Bak" becomes
        ' "d:\\bak".
        Dim autoloc As String = TXT_DLOC.Text.Trim.ToLower.Replace("\", "\\")
        Dim lastloc As String = TXT_MLOC.Text.Trim.ToLower.Replace("\", "\\")
        Try
            ' Only the auto-backup box gets a fixed fallback. The manual location needs none,
            ' because this runs only after a backup that required it to name an existing folder.
            If TXT_DLOC.Text.Trim.Length = 0 Then
                autoloc = "d:\\utl"
            End If
            _COMN.UpdateSystemDefaultValues("ato_backup_dir", autoloc, _CONN)
            _COMN.UpdateSystemDefaultValues("lst_backup_dir", lastloc, _CONN)
            boolBK = True
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateDefaultValues]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return boolBK
    End Function

End Class
