' Lets an operator bring the structure of every selected MySQL database on the server machine up
' to a new schema release. On load it confirms this is the server, finds the mysql client folder
' and lists the application's databases in the grid, each row ticked. A sync first decrypts two
' schema files from the chosen folder and loads them through the mysql client into two freshly
' recreated scratch databases. Then one SyncSchema pass per ticked database brings it into line,
' and the new version is recorded only if every step reports success. BASE_DIR, CONN and the grid
' column indices are shared state that the load sequence must set first.
Imports GARRETRA.Core
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Live

Public Class syncform
    Dim CONN As MySqlConnection
    Private live_core As Core
    Private update_db As UpdateDatabase
    Private BASE_DIR As String

#Region " DOS Commands"

    ''' <summary>
    ''' Runs one command line and waits for it to end. On Windows it goes through cmd.exe; elsewhere
    ''' it goes through sh as described below. True only means the process started and exited; its
    ''' exit code is not read.
    ''' </summary>
    Private Function DOSShell(ByVal arg As String) As Boolean
        DOSShell = False
        Dim newprocess As New Process
        Dim inprocess As New Process
        Try
            ' No cmd.exe where "/" separates paths (Mono on Linux): /bin/sh runs the line there under
            ' setsid (no terminal, as cmd.exe has no window), its backslashes read as separators and
            ' the programs named without ".exe".
            inprocess.StartInfo.FileName = If(IO.Path.DirectorySeparatorChar = "\"c, "cmd.exe", "setsid")
            ' Example: "\opt\bin\mysql.exe  -hlocalhost db<\tmp\f" becomes "/opt/bin/mysql
            ' -hlocalhost db</tmp/f". ".exe" is dropped only where a space follows it. Each single
            ' quote becomes '\'' so the whole line stays one -c argument.
            inprocess.StartInfo.Arguments = If(IO.Path.DirectorySeparatorChar = "\"c, " /c " & arg, "-w /bin/sh -c '" & arg.Replace("\", "/").Replace(".exe ", " ").Replace("'", "'\''") & "'")
            inprocess.StartInfo.UseShellExecute = False
            ' The mysql client reads its password from MYSQL_PWD, so the command built in
            ' DumpSchema carries host, user and port but no password option.
            inprocess.StartInfo.EnvironmentVariables("MYSQL_PWD") = live_core.Password
            inprocess.StartInfo.CreateNoWindow = True
            inprocess.StartInfo.RedirectStandardOutput = False
            inprocess.Start()
            inprocess.WaitForExit()
            DOSShell = True
        Catch expwin32 As System.ComponentModel.Win32Exception
            DOSShell = False
            MessageBox.Show(expwin32.Message, My.Application.Info.Title & " - Win32Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch exp As Exception
            DOSShell = False
            MessageBox.Show(exp.Message, My.Application.Info.Title & " - Exception [DOSShell]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            inprocess.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Decrypts schemafile into a temporary file beside it, then feeds that file through mysql into
    ''' pdatabase by shell redirection. It returns DOSShell's result, or False after showing any
    ''' error.
    ''' </summary>
    Private Function DumpSchema(ByVal pdatabase As String, ByVal schemafile As String) As Boolean
        DumpSchema = False
        Dim mcommand As String = ""
        Dim tmppath As String = ""
        Dim tmpfile As String = ""
        Dim tmp_schemafile As String = ""
        Try
            Dim f As New FileInfo(schemafile)
            ' Prefixing the seconds part of the time of day keeps the decrypted copy apart from
            ' the encrypted original. At 10:15:42, "SSAS.ssf" becomes "42_SSAS.ssf".
            tmpfile = Now.TimeOfDay.Seconds.ToString & "_" & f.Name
            tmppath = f.DirectoryName & "\"
            tmp_schemafile = f.Name
            'data schema comes in encrypted format.. we need to decrypt them first.
            Using cry As New CryptFile
                cry.DecryptFile(schemafile, tmpfile, tmppath)
            End Using
            f = Nothing
            schemafile = tmppath & tmpfile
            ' Needs BASE_DIR, which CheckServer sets during form load. Without it the client path
            ' would start at "\mysql.exe".
            mcommand = BASE_DIR & "\mysql.exe  -h" & live_core.GetServer.ToLower & " -u" & live_core.GetUser & " -P" & live_core.GetPort.ToString & " " & pdatabase & "<" & live_core.GetShortDOSPath(tmppath) & tmpfile
            DumpSchema = DOSShell(mcommand)
        Catch exp As Exception
            DumpSchema = False
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [DumpSchema]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' tmpfile is named before decryption is tried, so the plaintext copy is deleted even
            ' when decryption or the mysql run fails.
            If (tmpfile.Length > 0) Then
                File.Delete(tmppath & tmpfile)
            End If
        End Try
    End Function
#End Region

    ''' <summary>
    ''' The connection is opened once here and shared by every query on the form. If it cannot open,
    ''' End stops the whole application, because nothing on the form works without it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BASE_DIR = ""
        live_core = New Core("defaultsas")
        CONN = New MySqlConnection(live_core.GetConnectionString)
        update_db = New UpdateDatabase()
        Try
            ' Default schema folder, ending in a backslash because ValidateFiles and ReadVersion
            ' append bare file names.
            txt_loca.Text = My.Application.Info.DirectoryPath.ToUpper & "\UPD\"
            CONN.Open()
        Catch exp As Exception
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [Open Connection]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. CheckServer must set BASE_DIR before anything can sync, and InitilizeGrd
    ''' must set the column indices before GetDatabases fills rows. A non-server machine closes the
    ''' form before either runs.
    ''' </summary>
    Private Sub syncform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Update Database Schema"
        Dim msg As String = ""
        msg = "=> PLEASE TAKE BACKUP BEFORE UPDATING." & vbNewLine & vbNewLine
        msg &= "=> कृपया अपडेट करने से पहले बैकअप लें |" & vbNewLine & vbNewLine
        msg &= "=> મહેરબાની કરીને અપડેટ કરતા પહેલા બેકઅપ લો |" & vbNewLine & vbNewLine
        msg &= "=> ദയവായി അപ്ഡേറ്റ് ചെയ്യുന്നതിന് മുമ്പ് ബാക്കപ്പ് എടുക്കുക."
        MessageBox.Show(msg, My.Application.Info.Title & " - Take Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        lbl_subtrans.Text = ""
        lbl_host.Text = live_core.GetServer & ":" & live_core.GetPort
        lbl_thread.Text = CONN.ServerVersion & " [Build DX192-CON695]"
        If CheckServer() = False Then
            CloseMe()
            Return
        End If
        lbl_curver.Text = live_core.GetDatabaseVersion(CONN)
        InitilizeGrd()
        GetDatabases()
    End Sub

    ''' <summary>
    ''' Releases the core object, the update helper and the shared connection. It is reached both
    ''' from a failed server check and from FormClosing. A repeat call meets update_db as Nothing,
    ''' and the empty Catch swallows that while Finally still runs.
    ''' </summary>
    Private Sub CloseMe()
        Try
            live_core = Nothing
            update_db.DisposeMe()
            update_db = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If (IsNothing(CONN) <> True) Then
                ' The connection is closed and disposed only while it is not already closed.
                If (CONN.State <> ConnectionState.Closed) Then
                    CONN.Close()
                    CONN.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub syncform_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

#Region " Get Database "
    ''' <summary>
    ''' Holds the grid's column positions. Every field is zero until InitilizeGrd assigns them, so
    ''' grid code that runs earlier would address column 0.
    ''' </summary>
    Private Structure grdCols
        Dim srno As Integer
        Dim sel As Integer
        Dim dyear As Integer
        Dim dbname As Integer
        Dim desc As Integer
    End Structure

    Dim grdcol As grdCols

    ''' <summary>
    ''' F5 starts a sync and F9 closes, but only without Ctrl. Both work through the buttons, so a
    ''' disabled button ignores the key.
    ''' </summary>
    Private Sub syncform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.Control = False And e.KeyCode = Keys.F5) Then
            btn_Sync.PerformClick()
        End If
        If (e.Control = False And e.KeyCode = Keys.F9) Then
            btn_close.PerformClick()
        End If
    End Sub

    Private Sub InitilizeGrd()
        Dim fixedwidth As Integer = 0
        Try
            With grdcol
                .srno = 0
                .sel = 1
                .dyear = 2
                .dbname = 3
                .desc = 4
            End With

            With flx
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 5
                .Cols(grdcol.srno).Caption = " "
                .Cols(grdcol.sel).Caption = " "
                .Cols(grdcol.dyear).Caption = "DATA"
                .Cols(grdcol.dbname).Caption = "dbname"
                .Cols(grdcol.desc).Caption = "STATUS"

                .Cols(grdcol.srno).Width = 40
                .Cols(grdcol.sel).Width = 30
                .Cols(grdcol.dyear).Width = 100
                .Cols(grdcol.dbname).Visible = False

                .Cols(grdcol.sel).DataType = GetType(System.Boolean)
                For i As Integer = 0 To .Cols.Count - 1
                    If i <> grdcol.desc Then
                        If .Cols(i).Visible = True Then
                            fixedwidth += .Cols(i).Width
                        End If
                    End If
                Next
                ' STATUS fills the space left after the other visible columns. With widths
                ' 40+30+100=170 (dbname is hidden and not counted) and a grid 600 wide, it gets
                ' 600-170-20=410.
                .Cols(grdcol.desc).Width = .Width - fixedwidth - 20
            End With

            live_core.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
        Catch exp As Exception
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [InitilizeGrd]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Besides returning the server flag from the Server object, this sets BASE_DIR, which
    ''' DumpSchema needs. Example: a short base path "C:/MYSQL" becomes "C:/MYSQL/bin" and then
    ''' "C:\MYSQL\bin". Any exception returns False, which makes the load close the form.
    ''' </summary>
    Private Function CheckServer() As Boolean
        CheckServer = False
        Try
            Using gs As New Server("defaultsas")
                BASE_DIR = live_core.GetShortDOSPath(gs.BaseDirectory)
                BASE_DIR &= "/bin"
                BASE_DIR = BASE_DIR.Replace("/", "\")
                CheckServer = gs.IsthisServer
            End Using
            If (CheckServer = False) Then
                MessageBox.Show("Database update can't be performed in client computers." & vbNewLine & "Run this in main (server) computer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch exp As Exception
            CheckServer = False
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [CheckServer]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Function

#End Region

#Region " Browse "
    Private Sub btn_browse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        Try
            Using fb As New FolderBrowserDialog
                fb.Description = "Browse GARRETRA Schema file Location"
                fb.ShowNewFolderButton = False
                If (fb.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    ' The trailing backslash lets later code append file names directly.
                    txt_loca.Text = fb.SelectedPath & "\"
                    If (ValidateFiles() = False) Then
                        btn_browse.Focus()
                    End If

                End If
            End Using
        Catch exp As Exception
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [Browse Location]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Sync is disabled first, so it stays disabled whenever a check fails or an exception is
    ''' raised; in those cases the function keeps its initial False. Both encrypted schema files
    ''' must exist. Only after both are found is the target version read into lbl_ver, which the
    ''' sync later records.
    ''' </summary>
    Private Function ValidateFiles() As Boolean
        ValidateFiles = False
        Dim ppath As String = txt_loca.Text
        Try
            btn_Sync.Enabled = False
            If (File.Exists(ppath & "dsas.ssf") = False) Then
                MessageBox.Show("Default data schema file not in your specified location.", My.Application.Info.Title & " - Missing dsas.ssf", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If (File.Exists(ppath & "ssas.ssf") = False) Then
                MessageBox.Show("Year-wise data schema file not in your specified location.", My.Application.Info.Title & " - Missing ssas.ssf", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            btn_Sync.Enabled = True
            lbl_ver.Text = ReadVersion()
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [ValidateFiles]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Shared by all three buttons, so the one holding focus shows red text; the Leave handler
    ''' below restores black.
    ''' </summary>
    Private Sub btn_browse_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sync.Enter, btn_browse.Enter, btn_close.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_browse_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sync.Leave, btn_browse.Leave, btn_close.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Function ReadVersion() As String
        ReadVersion = ""
        Dim ln As String = ""
        Try
            Using st As New StreamReader(txt_loca.Text & "dbver.ini")
                Do Until st.EndOfStream
                    ln = st.ReadLine
                    Select Case ln.Split("%")(0).ToUpper.Trim
                        Case "DBVER"
                            ReadVersion = ln.Split("%")(1).ToUpper.Trim
                    End Select
                Loop
            End Using
        Catch exp As Exception
            ReadVersion = "0.0.0.0"
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [ReadVersion]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Application.DoEvents()
        End Try
    End Function

#End Region

#Region " Other"
    ''' <summary>
    ''' Rebuilds the grid from "show databases;", keeping only names whose first eight letters match
    ''' the application prefix (case ignored) or that start with "DEF". Each row starts ticked, so
    ''' by default a sync covers every listed database. The row number is the grid index padded to
    ''' two digits, so the first data row reads "01".
    ''' </summary>
    Private Function GetDatabases() As String
        GetDatabases = False
        Dim ridx As Integer = 0
        Dim dyear As String = ""
        Try
            With flx
                .Rows.Count = 1
                ' Drawing is suspended while rows are added and resumed once all are in.
                .Redraw = False
                For Each r As DataRow In live_core.GetData("show databases;", CONN).Rows
                    If (Mid(r("database").ToString, 1, 8).ToUpper = "GARRETRA") Then

                        ridx = .Rows.Add().Index
                        .Item(ridx, grdcol.srno) = ridx.ToString("00")
                        .SetCellCheck(ridx, grdcol.sel, CheckEnum.Checked)
                        ' Mid is 1-based: "garretra20232024" gives "2023-2024". Shorter names give
                        ' shorter or empty parts without raising an error.
                        dyear = Mid(r("database").ToString, 9, 4) & "-" & Mid(r("database").ToString, 13, 4)
                        .Item(ridx, grdcol.dyear) = dyear
                        ' The real database name goes into the hidden column; UpdateSchema reads
                        ' it back from there.
                        .Item(ridx, grdcol.dbname) = r("database")
                    ElseIf (Mid(r("database").ToString, 1, 3).ToUpper = "DEF") Then
                        ridx = .Rows.Add().Index
                        .Item(ridx, grdcol.srno) = ridx.ToString("00")
                        .SetCellCheck(ridx, grdcol.sel, CheckEnum.Checked)
                        .Item(ridx, grdcol.dyear) = "Common Data"
                        .Item(ridx, grdcol.dbname) = r("database")
                    End If
                Next
                .Redraw = True
            End With
        Catch exp As Exception
            GetDatabases = False
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [GetDatabases]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Function
#End Region

#Region " Sync "

    ''' <summary>
    ''' Each step runs only if the one before succeeded. The two scratch databases are dropped and
    ''' recreated empty, the schema files are loaded and applied, and only then is the new version
    ''' recorded and the update finalized. Any failure falls through to re-enable the controls.
    ''' Answering No to the confirmation closes the form without changing anything.
    ''' </summary>
    Private Sub btn_Sync_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sync.Click
        Dim resp As MsgBoxResult
        If (ValidateFiles() = False) Then
            btn_browse.Focus()
            Return
        End If
        If (lbl_host.Text.Trim.Length = 0) Then
            MessageBox.Show("Invalid Host. Process can't be started.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        resp = MessageBox.Show("This process will update the database structure." & vbNewLine & "Are you sure you want to continue?", My.Application.Info.Title & " - Confirm Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If (resp <> MsgBoxResult.Yes) Then
            Me.Close()
            Return
        End If

        ' Locking the grid and the folder group keeps the selection and the folder fixed while the
        ' update reads them.
        btn_Sync.Enabled = False
        flx.Enabled = False
        GroupBox1.Enabled = False
        lbl_subtrans.Text = "Preparing to update. Please wait.."
        Application.DoEvents()
        If (live_core.ExecuteQuery("drop database if exists `schemasas`;commit;", CONN) = True) Then
            If (live_core.ExecuteQuery("drop database  if exists `schemadsas`;commit;", CONN) = True) Then
                If (live_core.ExecuteQuery("create database if not exists `schemasas`;commit;", CONN) = True) Then
                    If (live_core.ExecuteQuery("create database if not exists `schemadsas`;commit;", CONN) = True) Then
                        If (UpdateSchema() = True) Then
                            If (live_core.UpdateDatabaseUpdateInfo(lbl_ver.Text) = True) Then
                                update_db.FinalizeUpdate()

                                Dim ds As New autocloseDialog
                                ds.ShowUI(My.Application.Info.Title, "Databases have been updated to version " & lbl_ver.Text & ".")
                                ds = Nothing
                                Me.Close()
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' These lines run after a successful Me.Close as well as after a failure.
        btn_Sync.Enabled = True
        flx.Enabled = True
        GroupBox1.Enabled = True
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Starts at row 1 to skip the fixed header row. It stops at the first ticked row.
    ''' </summary>
    Private Function IsAnyDatabaseSelected() As Boolean
        IsAnyDatabaseSelected = False
        Try
            With flx
                For i As Integer = 1 To .Rows.Count - 1
                    If (.GetCellCheck(i, grdcol.sel) = CheckEnum.Checked) Then
                        IsAnyDatabaseSelected = True
                        Exit For
                    End If
                Next
            End With

        Catch exp As Exception
            IsAnyDatabaseSelected = False
        End Try

    End Function
    ''' <summary>
    ''' Loads the year-wise schema into schemasas and the default schema into schemadsas. Then each
    ''' ticked database is synced in its own SyncSchema pass, and the pass's change count is written
    ''' to its STATUS cell. A DumpSchema failure returns before any database is touched; the Return
    ''' inside Try still passes through Finally.
    ''' </summary>
    Private Function UpdateSchema() As Boolean
        UpdateSchema = False
        Dim res As Boolean = False
        Dim anyfailed As Boolean = False
        Dim chg As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            pbar_subtrans.Value = 0
            lbl_subtrans.Text = "Verifying new update.. Please wait."
            Application.DoEvents()
            If (DumpSchema("schemasas", txt_loca.Text & "SSAS.ssf") = False) Then
                Return False
            End If

            If (DumpSchema("schemadsas", txt_loca.Text & "DSAS.ssf") = False) Then
                Return False
            End If

            ' Close stays disabled while databases are being changed, and Finally always turns it
            ' back on.
            btn_close.Enabled = False
            Refresh()

            Dim ss As SyncSchema
            With flx
                For i As Integer = 1 To .Rows.Count - 1
                    If (.GetCellCheck(i, grdcol.sel) = CheckEnum.Checked) Then
                        ' The progress bar and label are handed over so each pass can report its
                        ' own progress on the form.
                        ss = New SyncSchema(live_core.GetConnectionString, .GetDataDisplay(i, grdcol.dbname), txt_loca.Text, pbar_subtrans, lbl_subtrans)
                        res = ss.Synchronize
                        If (res = False) Then anyfailed = True
                        ss.CloseConnections()
                        chg = ss.Changes
                        ' Example: 0 changes shows "Up to Date", and 3 shows "3 Update(s) done".
                        .Item(i, grdcol.desc) = IIf(chg = 0, "Up to Date", chg.ToString & " Update(s) done")
                        ss = Nothing
                        Application.DoEvents()
                    End If
                Next
            End With
            ' res holds only the last pass's result, and anyfailed covers the earlier passes. With
            ' no ticked row res stays False, so the update counts as failed and no version is
            ' recorded.
            Return res AndAlso Not anyfailed

        Catch exp As Exception
            UpdateSchema = False
            MessageBox.Show(exp.Message, My.Application.Info.Title & " [UpdateSchema]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            btn_close.Enabled = True
            Refresh()
            Me.Cursor = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' Ticking or clearing a box turns Sync on only while at least one row is ticked. The click
    ''' handler still re-runs ValidateFiles before anything starts.
    ''' </summary>
    Private Sub flx_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterEdit
        If (e.Col = grdcol.sel) Then
            btn_Sync.Enabled = IsAnyDatabaseSelected()
        End If
    End Sub

    ''' <summary>
    ''' Only the tick column can be edited; edits to every other cell are cancelled before they
    ''' begin.
    ''' </summary>
    Private Sub flx_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        If (e.Col <> grdcol.sel) Then
            e.Cancel = True
        End If
    End Sub
#End Region

End Class
