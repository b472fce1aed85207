' Runs a wizard dialog that exports, imports or resets one company's option row for one accounting
' year in the sasopt table of the prefixed defaultsas database. The constructor opens one shared
' connection. LoadMeNow loads the current row into DTBLE_SETTINGS and builds the export file name,
' and the Next/Finish button then routes to Export, Import or ResetSettings. Export writes a
' header line, a '#' company line, an '@' year line and one name='value' line per column. The
' import browse step checks that same three-line header, and Import inserts the remaining lines as
' a new row. Import and ResetSettings switch the shared connection to the defaults database and
' switch it back to DATABASE in their Finally blocks.
Imports MySql.Data.MySqlClient

Public Class expimpfrm
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and shared by every query here; Import and ResetSettings
    ''' temporarily change its current database.
    ''' </summary>
    Dim CONN As MySqlConnection
    ''' <summary>
    ''' Bare file name built by GenerateExporFileName; Export places it inside the chosen folder.
    ''' </summary>
    Dim EXPORT_FILE As String
    ''' <summary>
    ''' Filled by CheckSettingsExisted; Export reads only its first row, and the export option is
    ''' enabled only when a row was found.
    ''' </summary>
    Dim DTBLE_SETTINGS As DataTable

    Dim COMPANY_NAME As String
    Dim COMPANY_ID As Integer
    Dim AC_YEAR As String
    ''' <summary>
    ''' Database the connection starts in, restored after Import and ResetSettings switch away from
    ''' it.
    ''' </summary>
    Dim DATABASE As String

    Sub New(ByVal databasename As String)
        InitializeComponent()
        DATABASE = databasename
        EXPORT_FILE = ""

        DTBLE_SETTINGS = New DataTable
        COMPANY_NAME = ""
        COMPANY_ID = 0
        AC_YEAR = ""
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        ' The connection is opened once here and stays open until CloseMe, so every later method
        ' assumes an open CONN.
        CONN.Open()
    End Sub
    Sub LoadMeNow(ByVal parant As Form, ByVal coid As Integer, ByVal acyear As String)
        Me.Text = "Export and Import GARRETRA option settings Wizard"

        ' The lookup runs before COMPANY_ID and AC_YEAR are set, so it takes the arguments
        ' directly; it also fills DTBLE_SETTINGS for Export.
        Dim SettingsExisted As Boolean = CheckSettingsExisted(coid, acyear)

        COMPANY_ID = coid
        AC_YEAR = acyear

        btn_previous.Visible = False
        rb_export.Enabled = SettingsExisted
        rb_reset.Enabled = SettingsExisted

        lbl_imp_f_co.Text = ""
        lbl_imp_f_year.Text = ""
        lbl_imp_f_ref.Text = ""

        ' With no stored row only import makes sense, so import is preselected while export and
        ' reset stay disabled.
        If Not SettingsExisted Then
            rb_import.Checked = True
            Label1.Text = "This active company have no option settings."
            Label3.Text = "This active company have no option settings."
        End If

        ' The dialog is shown modally only when the export file name could be built; otherwise the
        ' form's resources are released without showing it.
        If GenerateExporFileName(coid, acyear) Then
            Me.ShowDialog(parant)
            Exit Sub
        End If
        CloseMe()
    End Sub
    Private Function CheckSettingsExisted(coid As Integer, acyear As String) As Boolean
        CheckSettingsExisted = False
        Dim sql As String = ""
        Try
            ' The company id is concatenated as an integer while the year goes through a
            ' parameter; the table is named through the prefixed database, so this works whichever
            ' database CONN is on.
            sql = "SELECT * FROM " & Services.GetDBPrefix & "defaultsas.sasopt WHERE CO_ID=" & coid.ToString & " AND AC_YEAR=@acyear;"

            Using da As New MySqlDataAdapter(sql, CONN)
                da.SelectCommand.Parameters.AddWithValue("@acyear", If(acyear, ""))
                da.Fill(DTBLE_SETTINGS)
            End Using
            ' Any row found counts as existing settings.
            If DTBLE_SETTINGS.Rows.Count > 0 Then CheckSettingsExisted = True
        Catch ex As Exception
            CheckSettingsExisted = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + "  [GenerateExporFileName]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    Private Function GenerateExporFileName(ByVal pcoid As Integer, ByVal pacyear As String) As Boolean
        GenerateExporFileName = False
        Dim sql As String = ""
        Try
            ' Both browse dialogs start in this settings folder, so it is created up front.
            If (Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\settings")) Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\settings")
            End If
            COMPANY_NAME = Services.GetCompanyName(pcoid, CONN, "")
            ' The sql variable is reused here to hold the company short name.
            sql = Services.GetCompanyShortName(pcoid, "", CONN)
            ' Example: short name "abc" and year "1-2" give "ABC12.sassetting"; hyphens are
            ' dropped from the year.
            EXPORT_FILE = (sql.ToUpper & pacyear.Replace("-", "")) & ".sassetting"

            EXPORT_FILE = EXPORT_FILE.Trim
            lbl_exp_file_info.Text = "It will create a setting file named '" & EXPORT_FILE & "' in your above specified folder. If already have, it will be replaced with new."
            lbl_imp_msg.Text = "We need '.sassetting' file to import option settings to current active company."
            GenerateExporFileName = True
        Catch ex As Exception
            GenerateExporFileName = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + "  [GenerateExporFileName]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Closing by any route, including after a successful Finish, goes through CloseMe.
    ''' </summary>
    Private Sub expimpfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub expimpfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F7, F8 and F9 act as Previous, Next/Finish and Cancel, matching the button captions.
        If e.KeyCode = Keys.F7 Then btn_previous.PerformClick()
        If e.KeyCode = Keys.F8 Then btn_next.PerformClick()
        If e.KeyCode = Keys.F9 Then btn_cancel.PerformClick()
    End Sub

    Private Sub expimpfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Releases the table, the service object and the form; any exception during those steps is
    ''' ignored so the Finally block still closes the shared connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_SETTINGS.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not CONN.State = ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub
    Private Sub expimpfrm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawLine(Pens.Silver, 3, btn_cancel.Top - 6, btn_cancel.Left + btn_cancel.Width, btn_cancel.Top - 6)
    End Sub
    Private Sub expimpfrm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the tab control 22 pixels above the form's top, moving its tab strip out of view
        ' so pages change only through MoveNext and MovePrevious.
        tc.Top = -22
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shared by four buttons: the focused one turns red, and the Leave handler below restores
    ''' black.
    ''' </summary>
    Private Sub btn_cancel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Enter, btn_next.Enter, btn_previous.Enter, btn_exp_browse.Enter
        Dim btn As Button = DirectCast(sender, Button)
        btn.ForeColor = Color.Red
    End Sub
    Private Sub btn_cancel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Leave, btn_next.Leave, btn_previous.Leave, btn_exp_browse.Leave
        Dim btn As Button = DirectCast(sender, Button)
        btn.ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' The radio button chosen on the start page picks the action page; the caption then switches
    ''' to Finish, which btn_next_Click uses as its state.
    ''' </summary>
    Private Sub MoveNext()
        If rb_export.Checked Then
            tc.SelectedTab = tp_exp
        ElseIf rb_import.Checked Then
            tc.SelectedTab = tp_imp
        ElseIf rb_reset.Checked Then
            tc.SelectedTab = tp_reset
        End If
        btn_next.Text = "&Finish [F8]"
        btn_previous.Visible = True
    End Sub
    Private Sub MovePrevious()
        tc.SelectedTab = tp_strat
        btn_next.Text = "&Next [F8]"
        btn_previous.Visible = False
    End Sub
    Private Sub btn_next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_next.Click
        ' The caption doubles as the wizard state: "&Next [F8]" means the start page is showing,
        ' any other caption means the action page is showing and Finish runs the chosen action.
        ' The strings here and in MoveNext and MovePrevious must stay identical.
        If btn_next.Text = "&Next [F8]" Then
            MoveNext()
        Else

            If rb_export.Checked Then
                If txt_exp_path.Text.Trim.Length = 0 Then
                    MessageBox.Show("Invalid path.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    btn_exp_browse.Focus()
                    Exit Sub
                End If
                ' On failure the action has already shown its error and the wizard stays open on
                ' the same page.
                If Export() Then
                    ' The path shown joins folder and file name directly, relying on the trailing
                    ' "\" that the browse button adds.
                    MessageBox.Show("Settings have been exported to " & vbCrLf & txt_exp_path.Text & EXPORT_FILE & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            ElseIf rb_import.Checked Then
                If txt_imp_path.Text.Trim.Length = 0 Then
                    MessageBox.Show("Invalid setting file path.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    btn_imp_browse.Focus()
                    Exit Sub
                End If
                If Import() Then
                    MessageBox.Show("Settings have been imported successfully to current company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            ElseIf rb_reset.Checked Then
                If ResetSettings() Then
                    MessageBox.Show("Settings have been replaced with default values.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            End If

        End If
    End Sub
    Private Function Export() As Boolean
        Export = False
        Dim Filename As String = txt_exp_path.Text
        Dim fileStream As System.IO.FileStream = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The chosen folder is created if it does not exist yet.
            If (System.IO.Directory.Exists(Filename) = False) Then
                System.IO.Directory.CreateDirectory(Filename)
            End If
            ' The file goes inside the folder, whether or not txt_exp_path ends with "\" (the
            ' browse button adds one). FileMode.Create replaces an existing file of the same name.
            fileStream = New System.IO.FileStream(System.IO.Path.Combine(Filename, EXPORT_FILE), System.IO.FileMode.Create, IO.FileAccess.Write)
            ' UTF - 8 file type:

            WriteLine(fileStream, "[SASOPT]")
            ' The first three lines are the header, '#' plus company name and '@' plus year;
            ' CheckSettingFile and SetImpFileInfo read these, and Import skips exactly these
            ' three.
            WriteLine(fileStream, "#" & COMPANY_NAME)
            WriteLine(fileStream, "@" & AC_YEAR)

            For Each dc As DataColumn In DTBLE_SETTINGS.Columns
                Select Case dc.ColumnName.ToUpper
                    ' Key columns are left out because Import supplies a new ID plus the active
                    ' company and year itself.
                    Case "ID", "CO_ID", "AC_YEAR"
                        Continue For
                End Select
                ' Each remaining column of the first row becomes name='value'; values are written
                ' as text without escaping, and Import strips one pair of outer quotes.
                WriteLine(fileStream, dc.ColumnName & "='" & DTBLE_SETTINGS.Rows(0).Item(dc).ToString & "'")
            Next


            Export = True
        Catch ex As Exception
            Export = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + "  [Export]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The stream is closed even when a write fails, so a partly written file may remain.
            If fileStream IsNot Nothing Then fileStream.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Function Import() As Boolean
        Import = False
        Dim ccount As Integer = 0
        Dim coln As String = ""
        Dim vaue As String = ""
        Dim LINE As String = ""
        Dim tran As MySqlTransaction = Nothing

        Dim sql As String = ""
        Try
            ' Answering No leaves Import False; the Finally block still runs and switches CONN
            ' back to DATABASE.
            If MessageBox.Show("Your current settings will be replaced." & vbCrLf & "Are you sure you want to import?", My.Application.Info.Title + " - Confirm Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Function
            'Change the  Database
            Me.Cursor = Cursors.WaitCursor
            ' Unqualified SASOPT names below resolve against the defaults database from here until
            ' the Finally block.
            CONN.ChangeDatabase(Services.GetDBPrefix & "defaultsas")
            tran = CONN.BeginTransaction()
            'Delete GARRETRA OPTION
            If Services.ExecuteQuery("DELETE FROM SASOPT WHERE CO_ID=" & COMPANY_ID.ToString & " AND AC_YEAR='" & MySqlHelper.EscapeString(If(AC_YEAR, "")) & "';", True, CONN) Then
                'Read FILE & CAPTURE THE FIELDS AND VALUES

                Dim paramValues As New System.Collections.Generic.List(Of Object)
                ' Column names are matched case-insensitively against the live table, so a file
                ' line naming any other column aborts the import before the INSERT runs.
                Dim tableColumns As New System.Collections.Generic.HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                For Each colRow As DataRow In Services.ExecuteQuery("SHOW FULL COLUMNS FROM SASOPT;", CONN).Tables(0).Rows
                    tableColumns.Add(colRow.Item("field").ToString)
                Next

                Using sr As New System.IO.StreamReader(txt_imp_path.Text)
                    coln = "ID,CO_ID,AC_YEAR,"
                    vaue = "@p0,@p1,@p2,"
                    ' Parameters @p0 to @p2 hold the new ID from GetMaxNo, the active company and
                    ' the year; file values are numbered from @p3 on.
                    paramValues.Add(Services.GetMaxNo("SASOPT", "ID", "", CONN).ToString)
                    paramValues.Add(COMPANY_ID)
                    paramValues.Add(If(AC_YEAR, ""))

                    Do While sr.EndOfStream = False
                        LINE = sr.ReadLine
                        If ccount > 2 Then
                            ' Only the first '=' splits the line, so a value may contain '='.
                            ' Example: the first data line COL_A='x=1' gives column COL_A and
                            ' value x=1 as @p3.
                            Dim sepIndex As Integer = LINE.IndexOf("="c)
                            If sepIndex < 0 Then Throw New FormatException("Invalid setting line: " & LINE)
                            Dim colName As String = LINE.Substring(0, sepIndex).Trim
                            Dim colValue As String = LINE.Substring(sepIndex + 1)
                            If Not tableColumns.Contains(colName) Then Throw New FormatException("Unknown setting '" & colName & "'.")
                            ' A value not wrapped in quotes, or a lone quote character, is kept as
                            ' it stands.
                            If colValue.Length >= 2 AndAlso colValue.StartsWith("'") AndAlso colValue.EndsWith("'") Then
                                colValue = colValue.Substring(1, colValue.Length - 2)
                            End If
                            ' Column names are back-quoted and already checked against the table;
                            ' values go only through parameters.
                            coln = coln & "`" & colName & "`,"
                            vaue = vaue & "@p" & paramValues.Count.ToString & ","
                            paramValues.Add(colValue)
                        End If
                        ccount = ccount + 1
                    Loop
                End Using

                ' Drops the trailing comma; the three key columns mean the lists are never empty.
                coln = Mid(coln, 1, coln.Length - 1)
                vaue = Mid(vaue, 1, vaue.Length - 1)
                sql = "INSERT INTO SASOPT (" & coln & ") VALUES (" & vaue & ");"
                ' The insert runs inside tran and is kept only if Commit is reached, so a parse
                ' error or failed insert leaves the transaction uncommitted.
                Using cmd As New MySqlCommand(sql, CONN, tran)
                    For i As Integer = 0 To paramValues.Count - 1
                        cmd.Parameters.AddWithValue("@p" & i.ToString, paramValues(i))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
                tran.Commit()
                Import = True
            Else
                ' Reached when the delete reports failure; nothing is inserted.
                MessageBox.Show("Could not replace the settings.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Import = False
            End If

        Catch ex As Exception
            Import = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + "  [Import]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If tran IsNot Nothing Then tran.Dispose()
            ' The connection is returned to DATABASE on every path so later queries on CONN run
            ' against the original database.
            CONN.ChangeDatabase(DATABASE)
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Function ResetSettings() As Boolean
        ResetSettings = False
        Dim sql As String = ""

        Dim DTBLESETT As New DataTable
        Dim tran As MySqlTransaction = Nothing
        Dim coln As String = ""
        Dim vaue As String = ""
        Try
            ' Returning here still runs the Finally block, which restores the database even though
            ' it was not changed.
            If MessageBox.Show("Are you sure you want to reset existed settings to default?", My.Application.Info.Title + " - Confirm Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Return False

            Me.Cursor = Cursors.WaitCursor
            CONN.ChangeDatabase(Services.GetDBPrefix & "defaultsas")
            tran = CONN.BeginTransaction()
            If Services.ExecuteQuery("DELETE FROM SASOPT WHERE CO_ID=" & COMPANY_ID.ToString & " AND AC_YEAR='" & MySqlHelper.EscapeString(If(AC_YEAR, "")) & "';", True, CONN) Then

                sql = "SHOW FULL COLUMNS FROM SASOPT;"
                ' SHOW FULL COLUMNS gives one row per column, with its field name, declared
                ' default and comment.
                DTBLESETT = Services.ExecuteQuery(sql, CONN).Tables(0)

                coln = "ID,CO_ID,AC_YEAR,"
                ' Unlike Import, values here are inlined as escaped literals; ID again comes from
                ' GetMaxNo.
                vaue = Services.GetMaxNo("SASOPT", "ID", "", CONN).ToString & "," & COMPANY_ID.ToString & ",'" & MySqlHelper.EscapeString(If(AC_YEAR, "")) & "',"

                For Each DTROW As DataRow In DTBLESETT.Rows
                    ' Only columns with a non-empty comment get their declared default, and
                    ' columns with a blank comment are left out; a NULL default reads as an empty
                    ' string and is inserted as ''.
                    If Not DTROW.Item("comment").ToString.Trim.Length = 0 Then
                        coln = coln & DTROW.Item("field").ToString + ","
                        vaue = vaue & "'" & MySqlHelper.EscapeString(DTROW.Item("default").ToString) + "',"
                    End If
                Next

                coln = Mid(coln, 1, coln.Length - 1)
                vaue = Mid(vaue, 1, vaue.Length - 1)
                sql = "INSERT INTO SASOPT (" & coln & ") VALUES (" & vaue & ");"
                ResetSettings = Services.ExecuteQuery(sql, True, CONN)
                ' Commit happens only when the insert reports success; otherwise the transaction
                ' is disposed uncommitted.
                If ResetSettings Then tran.Commit()
            Else
                MessageBox.Show("Could not replace the settings.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ResetSettings = False
            End If
        Catch ex As Exception
            ResetSettings = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + "  [ResetSettings]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DTBLESETT.Dispose()
            If tran IsNot Nothing Then tran.Dispose()
            CONN.ChangeDatabase(DATABASE)
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Fills the three import labels from the file's first three lines and stops at the fourth; it
    ''' runs only after CheckSettingFile has passed.
    ''' </summary>
    Private Sub SetImpFileInfo()
        Dim LineOfText As String = ""
        Dim readIndx As Integer = 0
        Try
            Using sr As New System.IO.StreamReader(txt_imp_path.Text)
                Do While sr.EndOfStream = False
                    LineOfText = sr.ReadLine()

                    Select Case readIndx
                        Case 0
                            lbl_imp_f_ref.Text = LineOfText.ToString()
                        Case 1
                            ' Split keeps the text after the first '#' up to any second '#'.
                            If LineOfText.Contains("#") Then lbl_imp_f_co.Text = (LineOfText.Split("#"))(1)
                        Case 2
                            If LineOfText.Contains("@") Then lbl_imp_f_year.Text = (LineOfText.Split("@"))(1)
                        Case Else
                            Exit Do
                    End Select
                    readIndx = readIndx + 1
                Loop
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + "  [SetImpFileInfo]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' GetBytes returns no byte-order mark even though this encoding is built with one, so each
    ''' call appends plain UTF-8 text ending in CRLF.
    ''' </summary>
    Private Shared Sub WriteLine(ByVal fs As System.IO.FileStream, ByVal value As String)
        ' Encode and write the value followed by a new line
        Dim encoding As New System.Text.UTF8Encoding(True)
        Dim bytes As Byte() = encoding.GetBytes(value + vbCrLf)
        fs.Write(bytes, 0, bytes.Length)
    End Sub
    Private Sub btn_previous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_previous.Click
        MovePrevious()
    End Sub
    Private Sub tp_exp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tp_exp.Paint
        ' Draws a silver rule from 2 pixels right of the section label, 8 pixels below its top, to
        ' the right edge of the Cancel button.
        e.Graphics.DrawLine(Pens.Silver, (lbl_expset.Left + lbl_expset.Width) + 2, (lbl_expset.Top) + 8, (btn_cancel.Left + btn_cancel.Width), (lbl_expset.Top) + 8)
    End Sub
    Private Sub tp_imp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tp_imp.Paint
        e.Graphics.DrawLine(Pens.Silver, (lbl_impset.Left + lbl_impset.Width) + 2, (lbl_impset.Top) + 8, (btn_cancel.Left + btn_cancel.Width), (lbl_impset.Top) + 8)
        e.Graphics.DrawLine(Pens.Silver, (lbl_imp_file_info.Left + lbl_imp_file_info.Width) + 2, (lbl_imp_file_info.Top) + 8, (btn_cancel.Left + btn_cancel.Width), (lbl_imp_file_info.Top) + 8)
    End Sub
    Private Sub tp_reset_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tp_reset.Paint
        e.Graphics.DrawLine(Pens.Silver, (lbl_restset.Left + lbl_restset.Width) + 2, (lbl_restset.Top) + 8, (btn_cancel.Left + btn_cancel.Width), (lbl_restset.Top) + 8)
    End Sub

    Private Sub btn_exp_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exp_browse.Click
        Dim result As Boolean = False

        Using fbd As New FolderBrowserDialog
            fbd.ShowNewFolderButton = False
            fbd.Description = "Browse setting file location"
            fbd.SelectedPath = My.Application.Info.DirectoryPath & "\settings"
            Dim dialogresult As DialogResult = fbd.ShowDialog()

            If (dialogresult = Windows.Forms.DialogResult.OK) Then
                ' The trailing "\" lets the export success message join the folder and file name
                ' directly.
                txt_exp_path.Text = fbd.SelectedPath & "\"
            Else
                Exit Sub
            End If
        End Using
    End Sub
    Private Sub btn_imp_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_imp_browse.Click
        Using fbd As New OpenFileDialog

            fbd.InitialDirectory = My.Application.Info.DirectoryPath & "\settings"

            fbd.Filter = "GARRETRA Option Setting File (*.sassetting)|*.sassetting"
            fbd.FilterIndex = 2
            fbd.RestoreDirectory = True

            fbd.Multiselect = False
            Dim dialogresult As DialogResult = fbd.ShowDialog()

            If (dialogresult = Windows.Forms.DialogResult.OK) Then

                ' The path is accepted, and the file's header shown, only after CheckSettingFile
                ' passes; otherwise txt_imp_path keeps its previous value.
                If CheckSettingFile(fbd.FileName) Then
                    txt_imp_path.Text = fbd.FileName
                    SetImpFileInfo()
                End If
            Else
                Exit Sub
            End If
        End Using
    End Sub
    Private Function CheckSettingFile(ByVal fileName As String) As Boolean
        CheckSettingFile = False

        Dim fs As System.IO.StreamReader = Nothing
        Dim readIndx As Integer = 0
        Dim LineOfText As String = ""

        Dim valireadingis As Boolean = False

        Try
            fs = New System.IO.StreamReader(fileName)
            Do While fs.EndOfStream = False
                LineOfText = fs.ReadLine

                Select Case readIndx
                    Case 0
                        If Not LineOfText = "[SASOPT]" Then
                            valireadingis = False
                            MessageBox.Show(fileName + " is not a valid GARRETRA Option Setting file.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Do
                        End If
                    Case 1
                        If Not LineOfText.Contains("#") Then
                            valireadingis = False
                            MessageBox.Show(fileName + " is not a valid GARRETRA Option Setting file.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Do
                        End If
                    Case 2
                        If Not LineOfText.Contains("@") Then
                            valireadingis = False
                            MessageBox.Show(fileName + " is not a valid GARRETRA Option Setting file.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Do
                        End If
                    Case Else
                        ' Reaching a fourth line is the only way to return True; a file of three
                        ' or fewer valid lines returns False without a message.
                        valireadingis = True
                        Exit Do
                End Select
                readIndx = readIndx + 1
            Loop
            CheckSettingFile = valireadingis
        Catch ex As Exception
            CheckSettingFile = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + "  [CheckSettingFile]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(fs) Then fs.Dispose()
        End Try
    End Function

    Private Sub lbl_imp_msg_Click(sender As Object, e As EventArgs) Handles lbl_imp_msg.Click

    End Sub

    Private Sub tp_imp_Click(sender As Object, e As EventArgs) Handles tp_imp.Click

    End Sub
End Class
