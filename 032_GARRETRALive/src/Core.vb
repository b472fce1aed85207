' Core builds a MySQL connection string from the server configuration and a given database name,
' and provides helpers for a database update: running queries and statements, reading and writing
' the version and last-update entries in defaultsas.sysparam, listing account databases and
' feeding an SQL script to the mysql client. Methods that take a connection use the one passed in,
' while UpdateDatabaseUpdateInfo and GetAccountDatabases open and close their own from
' GetConnectionString. Most errors are caught and shown in a message box, so callers get an empty
' table, False or an empty string instead of an exception. File helpers decrypt a script to a
' temporary copy, shorten paths and stop running executables. Zipping and extracting report
' progress on DevExpress controls, and C1FlexGrid controls under a container are restyled
' recursively.
Imports System.IO
Imports C1.Win.C1FlexGrid
Public Class Core

#Region "Constructor"
    ''' <summary>
    ''' Holds every connection setting. The properties below read keys back by name, so the key
    ''' names added in the constructor ("server", "user", "password", "port") must stay in step with
    ''' them.
    ''' </summary>
    Private dbConnBuildr As Data.Common.DbConnectionStringBuilder
    Private cnfgReader As New GARRETRA.Core.serverconfigurationreader
    Private algsecurity As New GARRETRA.Core.Security

    ''' <summary>
    ''' All settings except the database come from the configuration reader. The stored key is
    ''' passed through Decrypt together with a fixed string, and the decrypted result is what the
    ''' builder holds, so GetConnectionString and Password both expose that decrypted value. The
    ''' database name is trimmed, so " garretra15 " connects to garretra15.
    ''' </summary>
    Public Sub New(databaseName As String)
        dbConnBuildr = New Data.Common.DbConnectionStringBuilder
        With dbConnBuildr
            .Add("server", cnfgReader.GetServer)
            .Add("user", cnfgReader.GetUser)
            .Add("password", algsecurity.Decrypt(cnfgReader.GetKey, "DECRYPTION_KEY_PLACEHOLDER"))
            .Add("port", cnfgReader.GetPort)
            .Add("database", databaseName.Trim)
            ' With pooling off, closing a connection releases its server session instead of
            ' parking it in a pool.
            .Add("Pooling", False)
            ' GetData and ExecuteQuery copy the connection's ConnectionTimeout into
            ' CommandTimeout, so for connections built from this string the same 28800 also limits
            ' each command.
            .Add("connection timeout", 28800)
        End With
    End Sub
#End Region


#Region "Methods"

    ''' <summary>
    ''' State shared between ZipFolder and its Zip_Progress handler. ZipFolder sets these fields
    ''' before it attaches the handler, and the handler reads them on every progress event.
    ''' </summary>
    Private progress_lable_control As DevExpress.XtraEditors.LabelControl
    Private progressbar_control As DevExpress.XtraEditors.ProgressBarControl
    Private progress_text As String
    Private progress_percent_text As DevExpress.XtraEditors.LabelControl
#End Region

#Region "Properties"
    ReadOnly Property GetConnectionString As String
        Get
            Return dbConnBuildr.ConnectionString
        End Get
    End Property
    ReadOnly Property GetServer As String
        Get
            ' A blank or whitespace server falls back to "localhost". Otherwise the value is
            ' lower-cased, so "DBHost" becomes "dbhost".
            If dbConnBuildr("server").ToString.Trim.Length > 0 Then
                Return dbConnBuildr("server").ToString.ToLower
            Else
                Return "localhost"
            End If
        End Get
    End Property

    ReadOnly Property GetPort As String
        Get
            Return dbConnBuildr("port").ToString
        End Get
    End Property
    ReadOnly Property GetUser As String
        Get
            Return dbConnBuildr("user").ToString
        End Get
    End Property

    ''' <summary>
    ''' Returns the decrypted value stored by the constructor. DumpScript passes it to mysql through
    ''' the MYSQL_PWD environment variable.
    ''' </summary>
    ReadOnly Property Password As String
        Get
            Return dbConnBuildr("password").ToString
        End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Fills a fresh DataTable through a data adapter on the given connection. If anything fails,
    ''' the error is shown and the table is returned as it stands, so callers see missing rows
    ''' rather than an exception.
    ''' </summary>
    Public Function GetData(ByVal qry As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        GetData = New DataTable
        Try
            Using mysqlDA As New MySql.Data.MySqlClient.MySqlDataAdapter(qry, mysqlconn)
                mysqlDA.SelectCommand.CommandTimeout = mysqlconn.ConnectionTimeout
                mysqlDA.Fill(GetData)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when ExecuteNonQuery completes. Errors whose message contains "BLOB/TEXT
    ''' COLUMN" are passed over without a message, but the result is still False for them.
    ''' </summary>
    Public Function ExecuteQuery(ByVal qry As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        ExecuteQuery = False
        Try
            Using mysqlCmd As New MySql.Data.MySqlClient.MySqlCommand(qry, mysqlconn)
                mysqlCmd.CommandTimeout = mysqlconn.ConnectionTimeout
                mysqlCmd.ExecuteNonQuery()
            End Using
            ExecuteQuery = True
        Catch ex As Exception
            If ex.Message.ToUpper.Contains("BLOB/TEXT COLUMN") Then
                'ignore
            Else
                MessageBox.Show("[ExecuteQuery]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function
    ''' <summary>
    ''' As the default property, this lets a caller write core(conn) to read the stored software
    ''' version. It only delegates to GetDatabase_Version.
    ''' </summary>
    Default Public Overloads ReadOnly Property GetDatabaseVersion(ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As String
        Get
            Return GetDatabase_Version(mysqlconn)
        End Get
    End Property
    ''' <summary>
    ''' Reads SOFT_DBVER from defaultsas.sysparam. A NULL value comes back as a single space through
    ''' ifnull(..., space(1)), and a missing row leaves the result as "". GetData handles its own
    ''' query errors, so the catch here sees only failures that occur after the query.
    ''' </summary>
    Private Function GetDatabase_Version(ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As String
        Dim str As String = ""
        Dim dt As New DataTable
        Dim qry As String = ""
        Try
            qry = "select ifnull(parvalue, space(1)) as parvalue from defaultsas.sysparam where parname='SOFT_DBVER';"
            dt = GetData(qry, mysqlconn)
            If dt.Rows.Count > 0 Then
                str = CStr(dt.Rows(0)("parvalue"))
            End If
        Catch ex As Exception
            MessageBox.Show("[GetDatabaseVersion]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return str
    End Function
    ''' <summary>
    ''' Opens its own connection and writes two sysparam rows, SOFT_DBVER and SOFT_LSTUPD, inserting
    ''' each one that is missing and updating it otherwise. The version is trimmed and upper-cased
    ''' first, so " v2.1 " is stored as "V2.1". The return value comes only from the second
    ''' statement, so a failed version write does not change it.
    ''' </summary>
    Public Function UpdateDatabaseUpdateInfo(ByVal updated_db_version As String) As Boolean
        Dim dt As New DataTable
        Dim isSuccess As Boolean = False
        Dim qry As String = ""
        ' Stored as text: the weekday name, the month name, a two-digit day, the year, a 12-hour
        ' time and AM/PM. GetDatabaseLastUpdatedDate returns this text unchanged.
        Dim updated_time As String = Now.ToString("dddd, MMMM dd, yyyy hh:mm tt")
        Dim mysqlconn As MySql.Data.MySqlClient.MySqlConnection = Nothing
        Try
            mysqlconn = New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString)
            mysqlconn.Open()

            updated_db_version = updated_db_version.Trim.ToUpper

            qry = "select parname from defaultsas.sysparam where (parname='SOFT_DBVER');"
            dt = GetData(qry, mysqlconn)
            ' The row may not exist yet on a fresh defaultsas, so existence decides between INSERT
            ' and UPDATE.
            If dt.Rows.Count <= 0 Then
                qry = "insert into defaultsas.sysparam (parname,parvalue,pardesc) values ('SOFT_DBVER','" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(updated_db_version) + "','SOFTWARE DB VERSION'); commit;"
            Else
                qry = "update defaultsas.sysparam set parvalue='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(updated_db_version) + "' where (parname='SOFT_DBVER'); commit;"
            End If
            ExecuteQuery(qry, mysqlconn)

            dt.Reset()
            qry = "select parname from defaultsas.sysparam where (parname='SOFT_LSTUPD');"
            dt = GetData(qry, mysqlconn)
            If dt.Rows.Count <= 0 Then
                qry = "insert into defaultsas.sysparam (parname,parvalue,pardesc) values ('SOFT_LSTUPD','" + updated_time + "','LAST UPDATED DATE TIME'); commit;"
            Else
                qry = "update defaultsas.sysparam set parvalue='" + updated_time + "' where (parname='SOFT_LSTUPD'); commit;"
            End If
            isSuccess = ExecuteQuery(qry, mysqlconn)
        Catch ex As Exception
            MessageBox.Show("[UpdateDatabaseUpdateInfo]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            ' The connection is closed and disposed only if it was created and is not already
            ' closed.
            If Not IsNothing(mysqlconn) AndAlso mysqlconn.State <> ConnectionState.Closed Then
                mysqlconn.Close()
                mysqlconn.Dispose()
            End If
        End Try
        Return isSuccess
    End Function
    ''' <summary>
    ''' Forward slashes are turned into backslashes before the kernel32 call, so "C:/My Data/" is
    ''' handed over as "C:\My Data\". If the call throws, the normalised long path is returned
    ''' instead.
    ''' </summary>
    Public Function GetShortDOSPath(ByVal path As String) As String
        GetShortDOSPath = ""
        Try
            path = path.Replace("/", "\")
            GetShortDOSPath = GetShortPathName(path, DirectoryPathLength.WindowsXP)
        Catch ex As Exception
            GetShortDOSPath = path
        End Try
    End Function
    ''' <summary>
    ''' Writes a decrypted copy beside the encrypted file and returns its path, with the directory
    ''' part in short form, or "" on failure. The copy is named seconds-of-minute + "_" + original
    ''' name, so "data.sql" decrypted at second 37 becomes "37_data.sql". DumpScript deletes the
    ''' copy after use.
    ''' </summary>
    Public Function DecryptFile(ByVal encrypted_file_name As String) As String
        DecryptFile = ""
        Dim path As String = ""
        Dim filename As String = ""
        Dim finfo As FileInfo = Nothing
        Dim fileCrypto As New GARRETRA.Core.CryptFile
        Try
            finfo = New FileInfo(encrypted_file_name)
            ' TimeOfDay.Seconds is only the seconds component, 0 to 59, not a running total.
            filename = Now.TimeOfDay.Seconds.ToString + "_" + finfo.Name
            path = finfo.DirectoryName + "\"
            fileCrypto.DecryptFile(encrypted_file_name, filename, path)

            DecryptFile = GetShortDOSPath(path) + filename
        Catch ex As Exception
            DecryptFile = ""
            MessageBox.Show("[DecryptFile]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            finfo = Nothing
            fileCrypto = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Runs mysql.exe from mysql_base_dir against database_name, using the host, user and port from
    ''' the builder, and streams the script to its standard input. True means mysql was started and
    ''' has exited; its exit code is not read.
    ''' </summary>
    Public Function DumpScript(mysql_base_dir As String, database_name As String, script_file As String, using_encrypted_script As Boolean) As Boolean
        Dim isSuccess As Boolean = False
        Dim arg As String = ""
        Try
            ' The decrypted copy replaces script_file, so the Finally block deletes the copy and
            ' never the encrypted original. If decryption fails, "" comes back, OpenRead("")
            ' throws and the error is reported. File.Exists("") is False, so nothing is deleted.
            If using_encrypted_script = True Then script_file = DecryptFile(script_file)

            ' Each switch is joined to its value as one argument, as in -uname. The password is
            ' handed to mysql through the MYSQL_PWD environment variable, not as an argument.
            arg = QuoteArgument("-h" + GetServer.ToLower) + " " + QuoteArgument("-u" + GetUser) + " " + QuoteArgument("-P" + GetPort.ToString) + " " + QuoteArgument(database_name)

            ' UseShellExecute must be False for both EnvironmentVariables and
            ' RedirectStandardInput to take effect.
            Using proc As New Process
                proc.StartInfo.FileName = mysql_base_dir + "\mysql.exe"
                proc.StartInfo.Arguments = arg
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.EnvironmentVariables("MYSQL_PWD") = Password
                proc.StartInfo.CreateNoWindow = True
                proc.StartInfo.RedirectStandardOutput = False
                proc.StartInfo.RedirectStandardInput = True
                ' The script is opened before Start, so a missing file throws before mysql is
                ' launched.
                Using input As FileStream = File.OpenRead(script_file)
                    proc.Start()
                    Try
                        ' Copying to BaseStream sends the script's raw bytes, bypassing
                        ' StandardInput's text encoding. Closing stdin signals end of input;
                        ' without it mysql would keep waiting and WaitForExit would never return.
                        input.CopyTo(proc.StandardInput.BaseStream)
                        proc.StandardInput.Close()
                    Catch ioEx As IOException
                        'mysql ended before reading the whole script
                    End Try
                End Using
                ' Standard output is not redirected, so mysql cannot stall on an unread output
                ' pipe while this waits.
                proc.WaitForExit()
            End Using
            isSuccess = True

        Catch ex As Exception
            isSuccess = False
            MessageBox.Show("[DumpScript]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Only a decrypted temporary copy is deleted; a plain script passed in is left alone.
            If using_encrypted_script = True Then
                If File.Exists(script_file) Then File.Delete(script_file)
            End If
        End Try
        Return isSuccess
    End Function
    ''' <summary>
    ''' Wraps a value in double quotes so it reaches the child process as one argument under the
    ''' usual Windows command-line parsing. Backslashes stay literal unless a quote follows. Before
    ''' a quote they are doubled plus one, and before the closing quote they are doubled. For
    ''' example, a\"b becomes "a\\\"b", and C:\dir\ becomes "C:\dir\\".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder("""")
        Dim backslashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                sb.Append("\"c, backslashes * 2 + 1)
                backslashes = 0
                sb.Append(c)
            Else
                sb.Append("\"c, backslashes)
                backslashes = 0
                sb.Append(c)
            End If
        Next
        sb.Append("\"c, backslashes * 2)
        sb.Append(""""c)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Runs arg through cmd.exe /c with no window and waits for it to end. True means cmd started
    ''' and finished; its exit code is not read. A Win32Exception, raised when the process cannot be
    ''' started, is reported under its own label.
    ''' </summary>
    Public Function DOSShell(ByVal arg As String) As Boolean
        Dim isSuccess As Boolean = False
        Dim proc As New Process
        Dim procinfo As New Process
        Try
            procinfo.StartInfo.FileName = "cmd.exe"
            procinfo.StartInfo.Arguments = " /c " + arg
            procinfo.StartInfo.UseShellExecute = False
            procinfo.StartInfo.CreateNoWindow = True
            procinfo.StartInfo.RedirectStandardOutput = False
            procinfo.Start()
            procinfo.WaitForExit()
            isSuccess = True
        Catch ex As System.ComponentModel.Win32Exception
            isSuccess = False
            MessageBox.Show("[DOSShell: Win32Exception]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            isSuccess = False
            MessageBox.Show("[DOSShell]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(procinfo) Then procinfo.Dispose()
        End Try
        Return isSuccess
    End Function
    ''' <summary>
    ''' Returns "defaultsas" followed by up to three account databases, newest first, ending at
    ''' CurrentYearDatabase. For garretra15 that gives defaultsas, garretra15, garretra14 and
    ''' garretra13 where those exist. When none are found, a message is shown and the list is empty.
    ''' This includes the case where GetAccountDatabases failed, because it then returns an empty
    ''' table.
    ''' </summary>
    Public Function GetUpdatableDatabases(ByVal CurrentYearDatabase As String) As ArrayList
        GetUpdatableDatabases = New ArrayList
        Dim dt As New DataTable
        Try
            dt = GetAccountDatabases(3, CurrentYearDatabase)
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    GetUpdatableDatabases.Add("defaultsas")
                    For Each r As DataRow In dt.Rows
                        GetUpdatableDatabases.Add(r.Item("db"))
                    Next
                Else
                    MessageBox.Show("There is no account database found to update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[GetUpdatableDatabases]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Opens its own connection from GetConnectionString. On failure it shows the error and returns
    ''' the empty table it started with, never Nothing.
    ''' </summary>
    Public Function GetAccountDatabases(ByVal no_of_years_from_last As Integer, ByVal current_account_db As String) As DataTable
        GetAccountDatabases = New DataTable
        ' The prefix is removed and Val reads the leading digits, so garretra15 gives 15. A name
        ' with no digits gives 0.
        Dim intCurrentYear As Integer = CInt(Val(current_account_db.Replace("garretra", "")))
        Dim qry As String = ""
        Dim mysqlconn As MySql.Data.MySqlClient.MySqlConnection = Nothing
        Try
            mysqlconn = New MySql.Data.MySqlClient.MySqlConnection(GetConnectionString)
            mysqlconn.Open()
            ' information_schema.tables has one row per table, so the query groups by schema and a
            ' schema with no tables never appears. Newest first, at most no_of_years_from_last
            ' schemas: for garretra15 and 3 that is 15, 14 and 13, where they exist.
            qry = "select table_schema as db from `information_schema`.`tables` where (cast(replace(table_schema,'garretra','') as signed)<=" + CStr(intCurrentYear) + ") and (table_schema Like 'garretra%') group by table_schema order by cast(replace(table_schema,'garretra','') as signed) desc limit " + no_of_years_from_last.ToString + ";"
            GetAccountDatabases = GetData(qry, mysqlconn)
        Catch ex As Exception
            MessageBox.Show("[GetAccountDatabases]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(mysqlconn) AndAlso mysqlconn.State <> ConnectionState.Closed Then
                mysqlconn.Close()
                mysqlconn.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads SOFT_LSTUPD from defaultsas.sysparam. A missing row ("") and a NULL value (a single
    ''' space from ifnull) both trim to empty, so either one returns "Not available".
    ''' </summary>
    Public Function GetDatabaseLastUpdatedDate(ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As String
        Dim str As String = ""
        Dim dt As DataTable = New DataTable
        Dim qry As String = ""
        Try

            qry = "select ifnull(parvalue, space(1)) as parvalue from defaultsas.sysparam where parname='SOFT_LSTUPD';"

            dt = GetData(qry, mysqlconn)
            If dt.Rows.Count > 0 Then str = CStr(dt.Rows(0)("parvalue"))
            If str.Trim.Length = 0 Then
                str = "Not available"
            End If
        Catch ex As Exception
            MessageBox.Show("[GetDatabaseLastUpdatedDate]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return str
    End Function
    ''' <summary>
    ''' Turns app_name into the pattern app_name*.exe and finds matching files in app_path. Every
    ''' running process named after a match is killed. With "App", both App.exe and AppUpdater.exe
    ''' match, so processes named App and AppUpdater are stopped. A missing folder, or one failed
    ''' Kill, ends the loop and returns False.
    ''' </summary>
    Public Function KillApplication(app_name As String, app_path As String) As Boolean
        KillApplication = False
        Try
            app_name += "*.exe"
            Dim p() As Process
            Dim fileEntries() As String = Directory.GetFiles(app_path, app_name)
            For Each fileName As String In fileEntries
                app_name = System.IO.Path.GetFileNameWithoutExtension(fileName)
                p = Process.GetProcessesByName(app_name)
                For Each proc As Process In p
                    proc.Kill()
                Next
            Next
            KillApplication = True
        Catch ex As Exception
            KillApplication = False
            MessageBox.Show("[KillApplication]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The UPDATE has no WHERE clause, so it clears the logged-in flag, time and machine name on
    ''' every user row. ExecuteQuery reports its own errors and its result is not used here.
    ''' </summary>
    Public Sub ResetUserLogin(ByVal mysql_conn As MySql.Data.MySqlClient.MySqlConnection)
        Dim qry As String = ""
        Try
            qry = "update defaultsas.usermster set uloggedin='0',uloggedtime='',upcname=''; commit;"
            ExecuteQuery(qry, mysql_conn)
        Catch ex As Exception
            MessageBox.Show("[ResetUserLogin]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Buffer size, in characters, for the kernel32 path calls below.
    ''' </summary>
    Enum DirectoryPathLength As Integer
        WindowsXP = 256
    End Enum
    ''' <summary>
    ''' Auto lets the runtime choose the ANSI or Unicode entry point. The managed wrappers below
    ''' share these names, and a call with three arguments binds to the Declare, while a call with
    ''' one or two binds to the wrapper.
    ''' </summary>
    Private Declare Auto Function GetShortPathName Lib "kernel32.dll" (ByVal strLongPath As String, ByVal objStringBuilder As System.Text.StringBuilder, ByVal intBufferSize As Integer) As Integer
    Private Declare Auto Function GetLongPathName Lib "kernel32.dll" (ByVal strShortPath As String, ByVal objStringBuilder As System.Text.StringBuilder, ByVal intBufferSize As Integer) As Integer

    ''' <summary>
    ''' Allocates a buffer of the given size, 256 by default, and returns whatever the API wrote
    ''' into it. The returned length is kept in lngReturn, but the result is taken straight from the
    ''' buffer.
    ''' </summary>
    Private Function GetShortPathName(ByVal strPath As String, Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        'For: lngReturn
        'returns zero on failure or length of returned string
        Dim lngReturn As Integer

        'For: objStringBuilder
        'receives the converted path
        Dim objStringBuilder As New System.Text.StringBuilder(enumDirectoryPathLength)
        lngReturn = GetShortPathName(strPath, objStringBuilder, enumDirectoryPathLength)

        'Return string
        GetShortPathName = objStringBuilder.ToString

    End Function
    ''' <summary>
    ''' Counterpart of GetShortPathName that expands a short path to its long form, using the same
    ''' buffer handling.
    ''' </summary>
    Private Function GetLongPathName(ByVal strPath As String, Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        'For: lngReturn
        'returns zero on failure or length of returned string
        Dim lngReturn As Integer

        'For: objStringBuilder
        'receives the converted path
        Dim objStringBuilder As New System.Text.StringBuilder(enumDirectoryPathLength)

        'Pass in values
        'strPath – pass in short/long path to be converted 
        'objStringBuilder – receives the converted path
        'enumDirectoryPathLength – buffer size
        'Output:lngReturn – 0 on failure else length of string
        'objStringBuilder – if function returned none zero then includes outputted variable
        lngReturn = GetLongPathName(strPath, objStringBuilder, enumDirectoryPathLength)

        'Return string
        GetLongPathName = objStringBuilder.ToString

    End Function

    ''' <summary>
    ''' Drops only the configuration reader and the security helper. The connection builder is kept,
    ''' so the connection properties still work after this call.
    ''' </summary>
    Public Sub DisposeMe()
        cnfgReader = Nothing
        algsecurity = Nothing
    End Sub

    ''' <summary>
    ''' Deletes any existing zip so Create starts from an empty archive. The bar's Maximum is set to
    ''' the number of files under source_folder, including subfolders. progressLabel and progressBar
    ''' are used here without a null check, so callers must pass both; if one is missing, the method
    ''' ends in the Catch and returns False. The handler is attached before AddFolder so that adding
    ''' the folder raises progress events.
    ''' </summary>
    Public Function ZipFolder(ByVal source_folder As String, ByVal zipped_file As String, ByVal progress_message As String, Optional ByVal progressBar As DevExpress.XtraEditors.ProgressBarControl = Nothing, Optional ByVal progressLabel As DevExpress.XtraEditors.LabelControl = Nothing, Optional ByVal progressPercentageLabel As DevExpress.XtraEditors.LabelControl = Nothing) As Boolean
        ZipFolder = False

        Dim s As C1.C1Zip.C1ZipFile = Nothing
        Try
            If File.Exists(zipped_file) Then File.Delete(zipped_file)

            Me.progress_text = progress_message
            Me.progress_percent_text = progressPercentageLabel
            Me.progress_lable_control = progressLabel
            ' The label's Tag holds the last file name seen. Starting it at "" makes the first
            ' event count as a new file.
            Me.progress_lable_control.Tag = ""
            Me.progressbar_control = progressBar
            ' The bar's Tag is a flag: True when the current progress event began a new file.
            Me.progressbar_control.Tag = False

            Me.progressbar_control.Properties.Maximum = Directory.GetFiles(source_folder, "*.*", IO.SearchOption.AllDirectories).Count

            s = New C1.C1Zip.C1ZipFile()
            s.Create(zipped_file)
            AddHandler s.Progress, AddressOf Zip_Progress
            s.Entries.AddFolder(source_folder, "*.*", True)

            ZipFolder = True
        Catch ex As Exception
            ZipFolder = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[ZipFolder]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(s) Then s.Close()
            s = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Progress can fire several times for one file. Comparing e.FileName, case-insensitively, with
    ''' the name kept in the label's Tag makes the bar step once per new file. The percentage is
    ''' EditValue / Maximum * 100, so EditValue 3 with Maximum 8 gives 37.5, which rounds to 38%.
    ''' DoEvents lets the form repaint while AddFolder runs on the UI thread.
    ''' </summary>
    Private Sub Zip_Progress(ByVal sender As Object, ByVal e As C1.C1Zip.ZipProgressEventArgs)
        If Not IsNothing(Me.progress_lable_control) Then
            Me.progress_lable_control.Text = Me.progress_text + e.FileName
            If Me.progress_lable_control.Tag.ToString.ToLower <> e.FileName.ToLower Then
                Me.progress_lable_control.Tag = e.FileName
                Me.progressbar_control.Tag = True
            Else
                Me.progressbar_control.Tag = False
            End If
        End If

        If Not IsNothing(Me.progressbar_control) Then
            If CBool(Me.progressbar_control.Tag) Then

                Me.progressbar_control.PerformStep()
                If Not IsNothing(Me.progress_percent_text) Then Me.progress_percent_text.Text = Math.Round(Me.progressbar_control.EditValue / Me.progressbar_control.Properties.Maximum * 100).ToString + "%"

            End If
        End If

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Reads the archive and sets the bar's Maximum to its item count. Each item then updates the
    ''' label, is extracted into destination_folder and steps the bar. Unlike ZipFolder, every
    ''' control is checked for Nothing, so all three may be omitted. With EditValue 1 and Maximum 4,
    ''' the percentage label shows 25%.
    ''' </summary>
    Public Function ExtractZipToFolder(ByVal destination_folder As String, ByVal zipped_file As String, ByVal progress_message As String, Optional ByVal progressBar As DevExpress.XtraEditors.ProgressBarControl = Nothing, Optional ByVal progressLabel As DevExpress.XtraEditors.LabelControl = Nothing, Optional ByVal progressPercentageLabel As DevExpress.XtraEditors.LabelControl = Nothing) As Boolean
        ExtractZipToFolder = False

        Dim s As DevExpress.Compression.ZipArchive = Nothing
        Try
            s = New DevExpress.Compression.ZipArchive
            s = DevExpress.Compression.ZipArchive.Read(zipped_file)
            If Not IsNothing(progressBar) Then progressBar.EditValue = 0
            If Not IsNothing(progressBar) Then progressBar.Properties.Maximum = s.Count
            For Each item As DevExpress.Compression.ZipItem In s
                If Not IsNothing(progressLabel) Then progressLabel.Text = progress_message + " " + item.Name
                Application.DoEvents()
                item.Extract(destination_folder)
                If Not IsNothing(progressBar) Then progressBar.PerformStep()
                If Not IsNothing(progressPercentageLabel) AndAlso Not IsNothing(progressBar) Then progressPercentageLabel.Text = Math.Round(progressBar.EditValue / progressBar.Properties.Maximum * 100, 0).ToString + "%"
                Application.DoEvents()
            Next
            ExtractZipToFolder = True
        Catch ex As Exception
            ExtractZipToFolder = False
            MessageBox.Show("[ExtractZipToFolder]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(s) Then s.Dispose()
        End Try

    End Function
#End Region

#Region "FlexGrid Appearance"
    ''' <summary>
    ''' Walks the control tree depth-first and styles every C1FlexGrid it finds, including grids
    ''' nested in panels and tabs. A failure inside a recursive call is caught there, so the outer
    ''' loop goes on to the next sibling. cell_back_color is set only if at least one grid is
    ''' styled; otherwise the caller's value is unchanged.
    ''' </summary>
    Public Sub SetFlexGridAppearance(ctrlContainer As Control, ByRef cell_back_color As Color, Optional ByVal FixedRowHeight As Integer = 0, Optional FixedRowTextAlign As TextAlignEnum = TextAlignEnum.CenterCenter, Optional ByVal Corporate As Boolean = False)
        Try
            For Each ctrlChildren As Control In ctrlContainer.Controls
                'find C1.FlexGrid
                If TypeOf (ctrlChildren) Is C1.Win.C1FlexGrid.C1FlexGrid Then
                    SetAppearance(CType(ctrlChildren, C1.Win.C1FlexGrid.C1FlexGrid), cell_back_color, FixedRowHeight, FixedRowTextAlign, Corporate)
                End If
                'call routine recursively
                If ctrlChildren.HasChildren = True Then SetFlexGridAppearance(ctrlChildren, cell_back_color, FixedRowHeight, FixedRowTextAlign, Corporate)
            Next
        Catch ex As Exception
            MessageBox.Show("[SetFlexGridAppearance]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Corporate selects 8 pt Segoe UI, and otherwise 9.75 pt Segoe UI Semibold is used. The header
    ''' colours depend on the grid name, compared case-insensitively. flx_tot_ledger gets white
    ''' text, right-aligned, on slate blue and ignores FixedRowTextAlign. The four listed report
    ''' grids get black on white, and all others get white on dim gray. A FixedRowHeight of 0 leaves
    ''' row 0's height as it is.
    ''' </summary>
    Private Sub SetAppearance(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByRef cell_readonly_back_color As Color, Optional ByVal FixedRowHeight As Integer = 0, Optional FixedRowTextAlign As TextAlignEnum = TextAlignEnum.CenterCenter, Optional ByVal Corporate As Boolean = False)
        Try
            With grid
                ' Resetting first means the explicit styles below start from the control's
                ' defaults rather than from an earlier visual style.
                .ResetVisualStyle()
                .VisualStyle = VisualStyle.Custom
                If Corporate = True Then
                    .Font = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)
                Else
                    .Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Regular, GraphicsUnit.Point)
                End If

                .FocusRect = FocusRectEnum.Solid
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle

                .Styles.Fixed.WordWrap = True
                If FixedRowHeight > 0 Then .Rows(0).Height = FixedRowHeight
                Select Case .Name.ToLower
                    Case "flx_tot_ledger"
                        .Styles.Fixed.BackColor = Color.MediumSlateBlue
                        .Styles.Fixed.ForeColor = Color.White
                        .Styles.Fixed.TextAlign = TextAlignEnum.RightCenter
                    Case "flx_trd", "flx_pl", "flx_bs", "flxtrbal"
                        .Styles.Fixed.BackColor = Color.White
                        .Styles.Fixed.ForeColor = Color.Black
                        .Styles.Fixed.TextAlign = FixedRowTextAlign
                    Case Else
                        .Styles.Fixed.BackColor = Color.DimGray
                        .Styles.Fixed.ForeColor = Color.White
                        .Styles.Fixed.TextAlign = FixedRowTextAlign
                End Select
                If Corporate = True Then
                    .Styles.Fixed.Font = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)
                    .Styles.Normal.Font = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)
                Else
                    .Styles.Fixed.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Bold, GraphicsUnit.Point)
                    .Styles.Normal.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Regular, GraphicsUnit.Point)
                End If
                .Styles.Fixed.Border.Direction = BorderDirEnum.Both
                .Styles.Fixed.Border.Color = Color.LightGray
                .Styles.Normal.WordWrap = True
                .Styles.Normal.Border.Direction = BorderDirEnum.Both
                .Styles.Normal.ImageAlign = ImageAlignEnum.LeftCenter
                .Styles.Normal.Border.Color = Color.FromArgb(129, 137, 152)
                .Styles.Normal.BackColor = Color.White
                .Styles.Normal.ForeColor = Color.Black

                'set selection color
                .Styles.Highlight.BackColor = Color.Gray
                .Styles.Highlight.ForeColor = Color.White
                .Styles.EmptyArea.BackColor = Color.White
            End With
            ' The read-only cell colour is only handed back to the caller here; this method does
            ' not apply it to any grid. If styling throws, this line is skipped and the caller's
            ' value is left unchanged.
            cell_readonly_back_color = Color.FromArgb(206, 206, 206)
        Catch ex As Exception
            MessageBox.Show("[SetAppearance]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
