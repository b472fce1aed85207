' Windows form that changes the table structure of MySQL databases and also writes schema files
' from them. For an update, the chosen script is first checked by its third header line. Then, for
' each target database, the data is dumped with mysqldump, the script is run through mysql, and
' the data dump is loaded back. The GARRETRA choice repeats this for every database whose name
' starts with garretra2. For a dump, the selected database's schema and routines are dumped to a
' folder and each plain dump is replaced by an encrypted file. All tools run through DOSShell,
' which uses BASE_DIR, APP_PATH and the Services settings prepared by the constructor and
' ShowMeNow.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class updschemaform

    Private SYSMANGE As New sysmanage.APIImplements

    ''' <summary>
    ''' Owner of the modal dialogs; it is set only in ShowMeNow, so the browse dialog depends on
    ''' ShowMeNow having run.
    ''' </summary>
    Private PARANT_FRM As Form
    ''' <summary>
    ''' Folder holding mysqldump and mysql. It is taken from the defaultsas server whichever
    ''' database is chosen, and stays empty if InitialStore fails, so commands then start with a
    ''' bare "\mysqldump".
    ''' </summary>
    Private BASE_DIR As String = ""

    ''' <summary>
    ''' Application folder; backups go to its Backup subfolder.
    ''' </summary>
    Private APP_PATH As String = ""
    ''' <summary>
    ''' Gives the server, user, port and password for every command line, and runs the SHOW
    ''' DATABASES queries.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and kept open for the form's lifetime; it is used only by the SHOW
    ''' DATABASES queries and is closed in CloseMe.
    ''' </summary>
    Private CONN As MySqlConnection

    ''' <summary>
    ''' DEFAULTSAS maps to the Default GARRETRA radio button and GARRETRA to the other one.
    ''' </summary>
    Public Enum DB
        DEFAULTSAS = 0
        GARRETRA = 1
    End Enum


    ''' <summary>
    ''' The connection opens here, before the form is shown, so a bad server makes construction
    ''' throw rather than failing later in InitialStore.
    ''' </summary>
    Public Sub New(ByVal databasaename As String)
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch(databasaename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Labels are cleared and InitialStore fills the database list and the tool paths before the
    ''' modal display, because every button handler relies on them.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form)
        PARANT_FRM = parant
        Me.Text = "Data Manager - Update Schema"
        lbl_pro_text.Text = ""
        Label1.Text = ""
        InitialStore()
        Me.ShowDialog(PARANT_FRM)
    End Sub

    ''' <summary>
    ''' GetDatabases runs first and catches its own errors, so the combo is filled even when the
    ''' server lookup below throws and leaves both paths empty.
    ''' </summary>
    Private Sub InitialStore()
        Try
            GetDatabases()
            Using myGARRETRA As New GARRETRA.Core.Server("defaultsas")
                BASE_DIR = myGARRETRA.BaseDirectory & "\bin"
                BASE_DIR = SYSMANGE.GetShortPathName(BASE_DIR, sysmanage.APIImplements.DirectoryPathLength.Max)
            End Using
            ' Forward slashes are turned into backslashes so that BASE_DIR joins cleanly with the
            ' "\mysqldump" and "\mysql.exe" suffixes the command builders append.
            BASE_DIR = BASE_DIR.Replace("/", "\")
            APP_PATH = My.Application.Info.DirectoryPath
            APP_PATH = SYSMANGE.GetShortPathName(APP_PATH, sysmanage.APIImplements.DirectoryPathLength.Max)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [InitialStore] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Errors during disposal are ignored, but the Finally still closes the connection if it is
    ''' open, so the MySQL session ends even when Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            SYSMANGE = Nothing
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If CONN.State <> ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub

    Private Sub dmngform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub updschemaform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Not is applied to e.Control before And, so F9 pressed without Ctrl cancels, while
        ' Ctrl+F9 does nothing.
        If Not e.Control And e.KeyCode = Keys.F9 Then
            btn_cancel.PerformClick()
        End If
    End Sub

    Private Sub dmngform_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Shared by all five buttons: the focused button shows red text and returns to black on Leave
    ''' below.
    ''' </summary>
    Private Sub btn_update_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_update.Enter, btn_cancel.Enter, btn_browse.Enter, btn_dump.Enter, btn_dmp_floc.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_update_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_update.Leave, btn_cancel.Leave, btn_browse.Leave, btn_dump.Leave, btn_dmp_floc.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        ' Update is disabled before the dialog opens, so cancelling or picking an invalid file
        ' leaves it off; it is turned on only after ValidateFile passes.
        btn_update.Enabled = False
        Using opfl As New OpenFileDialog
            opfl.InitialDirectory = "C:\"
            opfl.Filter = "GARRETRA Schema file (*.ssf)|*.ssf"
            opfl.FilterIndex = 2
            opfl.RestoreDirectory = True
            If opfl.ShowDialog(PARANT_FRM) = DialogResult.OK Then
                If opfl.FileName.Trim.Length > 0 Then
                    txt_sql_file.Text = opfl.FileName
                    ' The radio choice decides which header is accepted; changing it validates the file again.
                    If Not ValidateFile() Then
                        MessageBox.Show("This is not a valid " & IIf(rb_def_garretra.Checked, "Default GARRETRA schema file.", "GARRETRA schema file."), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        btn_browse.Focus()
                    Else
                        btn_update.Enabled = True
                    End If

                End If
            End If
        End Using


    End Sub

    Private Sub rb_def_garretra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_def_garretra.CheckedChanged
        ' The chosen file was validated for the other database kind: as on browse, Update stays
        ' disabled until the file passes ValidateFile for the kind now chosen.
        btn_update.Enabled = txt_sql_file.Text.Trim.Length > 0 AndAlso ValidateFile()
    End Sub

    ''' <summary>
    ''' Reads at most three lines and compares only the third, trimmed and case-insensitive, with
    ''' the mysqldump header expected for the chosen kind (defaultsas or schemasas). A file with
    ''' fewer than three lines returns False with no message. A missing or unreadable file shows the
    ''' error and returns False. This can also happen from the radio handler, since it calls this
    ''' method too.
    ''' </summary>
    Private Function ValidateFile() As Boolean
        Dim status As Boolean = False
        Dim line As String = ""
        Dim counter As Integer = 0
        Try
            Using sr As New System.IO.StreamReader(txt_sql_file.Text.Trim)
                Do Until sr.EndOfStream
                    line = sr.ReadLine
                    counter = counter + 1
                    If counter = 3 Then
                        If rb_def_garretra.Checked Then
                            If line.ToUpper.Trim = "-- Host: localhost    Database: defaultsas".ToUpper Then
                                status = True
                            End If
                        Else
                            If line.ToUpper.Trim = "-- Host: localhost    Database: schemasas".ToUpper Then
                                status = True
                            End If
                        End If
                        Exit Do
                    End If
                Loop
            End Using
        Catch ex As Exception
            status = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [ValidateFile] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes embedded double quotes and wraps the value in quotes, so a path with spaces stays
    ''' one argument; for example ab"c becomes "abc".
    ''' </summary>
    Private Function QuoteArg(ByVal value As String) As String
        Return """" & Replace(value, """", "") & """"
    End Function

    ''' <summary>
    ''' Runs one command line through the shell, because the command lines rely on the shell's &gt;
    ''' and &lt; redirection. Returns True only on exit code 0.
    ''' </summary>
    Private Function DOSShell(ByVal arg As String) As Boolean
        Dim Status As Boolean = False
        Dim Proc As New Process
        Dim ProcDumper As New Process

        Try
            With ProcDumper
                ' No cmd.exe where "/" separates paths (Mono on Linux): /bin/sh runs the line there under
                ' setsid (no terminal, as cmd.exe has no window), its backslashes read as separators and
                ' the programs named without ".exe".
                .StartInfo.FileName = If(IO.Path.DirectorySeparatorChar = "\"c, "cmd.exe", "setsid")
                ' Example for the sh branch: C:\x\mysql.exe -h"h" becomes C:/x/mysql -h"h". Single
                ' quotes in the line become '\'' so they survive inside the outer quotes.
                .StartInfo.Arguments = If(IO.Path.DirectorySeparatorChar = "\"c, " /c " & arg, "-w /bin/sh -c '" & arg.Replace("\", "/").Replace(".exe ", " ").Replace("'", "'\''") & "'")
                .StartInfo.UseShellExecute = False
                ' The password goes in through MYSQL_PWD, which the mysql tools read, so it never
                ' appears on the command line built by the callers.
                .StartInfo.EnvironmentVariables("MYSQL_PWD") = Services.Password
                .StartInfo.CreateNoWindow = True
                .StartInfo.RedirectStandardOutput = False
                .Start()
                ' This blocks the UI thread until the tool exits; the callers call DoEvents first
                ' so their progress label is shown before the wait.
                .WaitForExit()
            End With

            ' True only when the command line ended with exit code 0, so a failed mysqldump or
            ' mysql stops the steps that follow it.
            Status = (ProcDumper.ExitCode = 0)
        Catch e As System.ComponentModel.Win32Exception
            Status = False
            MessageBox.Show(e.Message, My.Application.Info.Title & " - Win32Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch e As Exception
            Status = False
            MessageBox.Show(e.Message, My.Application.Info.Title & " - Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ProcDumper.Dispose()
        End Try

        Return Status
    End Function

    ''' <summary>
    ''' Each action group is disabled during the run. The Finally turns them all back on, Update
    ''' included, whatever the outcome, and clears the progress label.
    ''' </summary>
    Private Sub btn_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_update.Click
        If txt_sql_file.Text.Trim.Length > 0 Then
            If MessageBox.Show("Are you sure you want to update Schema/Structure of databases?", My.Application.Info.Title & " DM", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    Me.Cursor = Cursors.WaitCursor
                    UltraGroupBox2.Enabled = False
                    UltraGroupBox1.Enabled = False
                    btn_update.Enabled = False
                    btn_cancel.Enabled = False

                    Dim eNose As DB
                    If rb_def_garretra.Checked Then eNose = DB.DEFAULTSAS Else eNose = DB.GARRETRA
                    If StartBackUp(eNose) Then MessageBox.Show("Schema/Structure has been updated successfully.", My.Application.Info.Title & " DM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [Update] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    lbl_pro_text.Text = ""
                    UltraGroupBox2.Enabled = True
                    UltraGroupBox1.Enabled = True
                    btn_update.Enabled = True
                    btn_cancel.Enabled = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs backup, then script, then restore for each database, and stops a database's chain at
    ''' the first step that returns False. If the script step is declined or fails, the restore is
    ''' skipped and the data-only backup file stays in APP_PATH\Backup. The backup file name joins
    ''' the database name with the year, month and day, unpadded and without separators. A second
    ''' run on the same day overwrites that file.
    ''' </summary>
    Private Function StartBackUp(ByVal dbenum As DB) As Boolean
        Dim status As Boolean = False
        Dim bckfile As String = ""
        Try
            IO.Directory.CreateDirectory(APP_PATH & "\Backup")
            Select Case dbenum
                Case DB.DEFAULTSAS
                    ' Back Up Default GARRETRA
                    bckfile = APP_PATH & "\Backup\defaultsas_" & Now.Year.ToString & Now.Month.ToString & Now.Day.ToString & ".sbk"
                    ' Order matters: the backup holds only data, the script rebuilds the
                    ' structure, and the restore loads the data back into it.
                    If DoBackup("defaultsas", bckfile) Then
                        If DoScriptUpdate("defaultsas") Then
                            If DoRestore("defaultsas", bckfile) Then status = True
                        End If
                    Else
                        lbl_pro_text.Text = "Back-up failed. Process terminated."
                        status = False
                    End If

                Case DB.GARRETRA
                    ' Back Up GARRETRA
                    Dim dtRow As DataRow
                    ' Only databases whose names match LIKE 'garretra2%' are processed. status is
                    ' set True by any database that finishes all three steps and is reset only by
                    ' a failed backup, which also ends the loop. An empty result returns False
                    ' without a message.
                    For Each dtRow In Services.ExecuteQuery("SHOW DATABASES LIKE 'garretra2%';", CONN).Tables(0).Rows
                        ' The same naming is used as for defaultsas, with the database name from
                        ' the query row.
                        bckfile = APP_PATH & "\Backup\" & dtRow(0).ToString & "_" & Now.Year.ToString & Now.Month.ToString & Now.Day.ToString & ".sbk"
                        If DoBackup(dtRow(0), bckfile) Then
                            If DoScriptUpdate(dtRow(0)) Then
                                If DoRestore(dtRow(0), bckfile) Then status = True
                            End If
                        Else
                            lbl_pro_text.Text = "Back-up failed. Process terminated."
                            status = False
                            Exit For
                        End If
                    Next
            End Select
        Catch ex As Exception
            status = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [StartBackUp] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
        Return status
    End Function

    ''' <summary>
    ''' -t leaves out CREATE TABLE and --no-create-db leaves out CREATE DATABASE, so the file holds
    ''' only row data (-Q quotes the names). It can therefore be reloaded into tables the schema
    ''' script has just recreated. --databases names the database inside the dump.
    ''' </summary>
    Private Function DoBackup(ByVal pDBName As String, ByVal bckfile As String) As Boolean
        Dim status As Boolean = False
        Dim cmd_line As String = ""
        Try
            lbl_pro_text.Text = "Backing-up Database [" & pDBName & "] Please wait.."
            Application.DoEvents()

            ' The port is added unquoted because it is numeric. The host is lower-cased before
            ' quoting. The shell's > writes the dump to bckfile.
            cmd_line = BASE_DIR & "\mysqldump -Q -t --no-create-db  -h" & QuoteArg(Services.GetServer.ToLower) & " -u" & QuoteArg(Services.GetUser) & " -P" & Services.GetPort.ToString & " --databases " & QuoteArg(pDBName) + " > " & QuoteArg(bckfile)
            status = DOSShell(cmd_line)
        Catch ex As Exception
            status = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [DoBackup] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function

    ''' <summary>
    ''' Routines False makes a structure-only dump (-d, no rows) that still includes routines.
    ''' Routines True suppresses tables, data and CREATE DATABASE, so only stored routines remain.
    ''' Both skip triggers. Progress goes to Label1, the dump tab's label, not lbl_pro_text.
    ''' </summary>
    Private Function DoDump(ByVal pDBName As String, ByVal pdumpfile As String, ByVal Routines As Boolean) As Boolean
        Dim status As Boolean = False
        Dim cmd_line As String = ""
        Try
            If Not Routines Then
                Label1.Text = "Dumping Database Schema [" & pDBName & "] Please wait.."
                Application.DoEvents()
                cmd_line = BASE_DIR & "\mysqldump.exe -d --opt --skip-triggers --routines  -h" & QuoteArg(Services.GetServer.ToLower) & " -u" & QuoteArg(Services.GetUser) & " -P" & Services.GetPort.ToString & " " & QuoteArg(pDBName) + " > " & QuoteArg(pdumpfile)
            Else
                Label1.Text = "Dumping Database Routines [" & pDBName & "] Please wait.."
                Application.DoEvents()
                cmd_line = BASE_DIR & "\mysqldump.exe --skip-triggers --routines --no-create-info --no-create-db --no-data  -h" & QuoteArg(Services.GetServer.ToLower) & " -u" & QuoteArg(Services.GetUser) & " -P" & Services.GetPort.ToString & " " & QuoteArg(pDBName) + " > " & QuoteArg(pdumpfile)
            End If
            status = DOSShell(cmd_line)
        Catch ex As Exception
            status = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [DoDump] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function

    ''' <summary>
    ''' Asks again for each database. Answering No returns False with no message; StartBackUp then
    ''' skips the restore for that database and, in the GARRETRA loop, goes on to the next one.
    ''' </summary>
    Private Function DoScriptUpdate(ByVal pDBName As String) As Boolean
        Dim status As Boolean = False
        Dim cmd_line As String = ""
        Try

            If MessageBox.Show("Are you sure you want to update schema of database " & pDBName & "?", My.Application.Info.Title & " DM", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                lbl_pro_text.Text = "Updating Database Schema/Structure [" & pDBName & "] Please wait.."
                Application.DoEvents()

                ' The script file chosen on the update tab is fed to mysql on standard input, run
                ' against the named database.
                cmd_line = BASE_DIR & "\mysql.exe  -h" & QuoteArg(Services.GetServer.ToLower) & " -u" & QuoteArg(Services.GetUser) & " -P" & Services.GetPort.ToString & " " & QuoteArg(pDBName) + " < " & QuoteArg(txt_sql_file.Text)

                status = DOSShell(cmd_line)
            Else
                status = False
            End If
        Catch ex As Exception
            status = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [DoScriptUpdate] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function
    ''' <summary>
    ''' Loads the data-only backup back into the same database through mysql's standard input.
    ''' </summary>
    Private Function DoRestore(ByVal pDBName As String, ByVal bckfile As String) As Boolean
        Dim status As Boolean = False
        Dim cmd_line As String = ""
        Try
            lbl_pro_text.Text = "Restoring Database [" & pDBName & "] Please wait.."
            Application.DoEvents()
            cmd_line = BASE_DIR & "\mysql.exe  -h" & QuoteArg(Services.GetServer.ToLower) & " -u" & QuoteArg(Services.GetUser) & " -P" & Services.GetPort.ToString & " " & QuoteArg(pDBName) + " < " & QuoteArg(bckfile)

            status = DOSShell(cmd_line)
        Catch ex As Exception
            status = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [DoRestore] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function

    ''' <summary>
    ''' LIKE '%sas%' lists every database whose name contains sas. If none match, setting
    ''' SelectedIndex to 0 throws, and the catch shows the error instead.
    ''' </summary>
    Private Sub GetDatabases()
        Dim sql As String = "SHOW DATABASES LIKE '%sas%';"
        With cmb_db
            Try
                .BeginUpdate()
                .Items.Clear()
                Dim dtRow As DataRow
                For Each dtRow In Services.ExecuteQuery(sql, CONN).Tables(0).Rows
                    .Items.Add(dtRow(0))
                Next
                .SelectedIndex = 0
                .EndUpdate()
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [GetDatabases] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Dump is enabled only for a non-blank folder; a cancelled dialog leaves the button as it was.
    ''' </summary>
    Private Sub btn_dmp_floc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_dmp_floc.Click
        Using fldbrowser As New FolderBrowserDialog
            If fldbrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
                If fldbrowser.SelectedPath.Trim.Length > 0 Then
                    txt_dmp_floc.Text = fldbrowser.SelectedPath.Trim
                    btn_dump.Enabled = True
                Else
                    btn_dump.Enabled = False
                End If
            End If
        End Using
    End Sub

    Private Sub btn_dump_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_dump.Click
        If txt_dmp_floc.Text.Trim.Length > 0 Then
            If MessageBox.Show("Are you sure you want to dump the selected Database schema?", My.Application.Info.Title & " DM", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    UltraGroupBox4.Enabled = False
                    UltraGroupBox5.Enabled = False
                    btn_dump.Enabled = False
                    btn_cancel.Enabled = False

                    Dim dmpfile As String = ""
                    Dim enc_dmpfile As String = ""
                    Dim sp_dmpfile As String = ""
                    Dim sp_enc_dmpfile As String = ""

                    ' Checks run in order and ignore case. A DEFAULTSAS match wins over
                    ' GARRETRA20. Any other database gets a file named after itself and an empty
                    ' routines file name.
                    If cmb_db.Text.ToUpper.Contains("DEFAULTSAS") Then
                        dmpfile = txt_dmp_floc.Text & "\DSAS"
                        sp_dmpfile = txt_dmp_floc.Text & "\DSAS_SP"
                        enc_dmpfile = "DSAS.ssf"
                        sp_enc_dmpfile = "DSAS.ssp"
                    ElseIf cmb_db.Text.ToUpper.Contains("GARRETRA20") Then
                        dmpfile = txt_dmp_floc.Text & "\SSAS"
                        sp_dmpfile = txt_dmp_floc.Text & "\SSAS_SP"
                        enc_dmpfile = "SSAS.ssf"
                        sp_enc_dmpfile = "SSAS.ssp"
                    Else
                        dmpfile = txt_dmp_floc.Text & "\" & cmb_db.Text
                        enc_dmpfile = cmb_db.Text & ".ssf"
                    End If

                    ' The routines dump runs only if the structure dump succeeds. The success
                    ' message does not depend on the routines step, so it appears even when that
                    ' dump returns False.
                    If DoDump(cmb_db.Text, dmpfile, False) Then

                        Label1.Text = "Encrypting Core Schema file. Please wait..."
                        Application.DoEvents()

                        Using CRYPTO As New GARRETRA.Core.CryptFile
                            CRYPTO.EncryptFile(dmpfile, enc_dmpfile, txt_dmp_floc.Text & "\")
                        End Using
                        ' The unencrypted dump is deleted after EncryptFile returns, so only the
                        ' files it writes remain in the folder.
                        IO.File.Delete(dmpfile)

                        If DoDump(cmb_db.Text, sp_dmpfile, True) Then
                            Label1.Text = "Encrypting Routines Schema file. Please wait..."
                            Application.DoEvents()

                            Using CRYPTO As New GARRETRA.Core.CryptFile
                                CRYPTO.EncryptFile(sp_dmpfile, sp_enc_dmpfile, txt_dmp_floc.Text & "\")
                            End Using

                            IO.File.Delete(sp_dmpfile)
                        End If

                        MessageBox.Show("Schema has been generated successfully.", My.Application.Info.Title & " DM", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.Title & " DM [DUMP] ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    UltraGroupBox4.Enabled = True
                    UltraGroupBox5.Enabled = True
                    btn_dump.Enabled = True
                    btn_cancel.Enabled = True
                    Label1.Text = ""
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the Dump button in step with typed or pasted folder text as well as with the folder
    ''' dialog.
    ''' </summary>
    Private Sub txt_dmp_floc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dmp_floc.TextChanged
        btn_dump.Enabled = txt_dmp_floc.Text.Trim.Length > 0
    End Sub

    Private Sub tc_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tc.TabIndexChanged
    End Sub
End Class
