' Brings the structure of a destination MySQL database in line with a reference schema on the same
' server. The constructor picks the reference schema and an encrypted routine file from the
' destination name, decrypts that file and opens three connections: information_schema, source and
' destination. Reading Synchronize runs Sync, which creates missing tables, alters differing
' columns, drops tables absent from the source, recreates views, loads routines by piping the
' decrypted file into the mysql client, then adds search indexes and optimizes fragmented tables.
' Every schema change except the routine load goes through ExecuteQry on the destination
' connection, and a caller-supplied progress bar and label are updated throughout, with
' Application.DoEvents keeping the form responsive. The owner calls CloseConnections to release
' the three connections.
Imports System.Text

Public Class SyncSchema
    Private CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Destination schema name as passed to New. The connections put DB_PREFIX in front of it, but
    ''' the information_schema queries and the mysql client argument use it bare.
    ''' </summary>
    Private DEST_DB As String
    ''' <summary>
    ''' Reference schema name, set only by New to one of two fixed names; stays Nothing when the
    ''' destination name matches neither test.
    ''' </summary>
    Private SOURCE_DB As String

    '' Information Schema Conn
    Private CONN_INF_SCHEMA As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Current database is DB_PREFIX plus SOURCE_DB; only SyncTable and CreateTable read column
    ''' definitions through it.
    ''' </summary>
    Private CONN_SOURCE_DB As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Current database is DB_PREFIX plus DEST_DB. Every ExecuteQry and IsIndexExists call runs on
    ''' it, and its Database name drives CreateIndex and OptimizeTables.
    ''' </summary>
    Private CONN_DEST_DB As MySql.Data.MySqlClient.MySqlConnection

    ''' <summary>
    ''' Number of tables created or altered by the latest Sync. Drops, views, routines and indexes
    ''' are not counted.
    ''' </summary>
    Private CNG_COUNT As Integer = 0
    ''' <summary>
    ''' Full path of the decrypted routine file once DecryptFile succeeds; empty before that, and
    ''' UpdateRoutines deletes the file.
    ''' </summary>
    Private SOURCE_SP_FILE As String
    ''' <summary>
    ''' Read from the server configuration in New and put before both schema names when the
    ''' connections change database.
    ''' </summary>
    Private DB_PREFIX As String

    Private progress_bar As ProgressBar
    Private progress_label As Label

    ''' <summary>
    ''' The value serves both as the StringBuilder capacity and as the buffer length passed to the
    ''' kernel32 path calls, so 256 characters with the default.
    ''' </summary>
    Private Enum DirectoryPathLength As Integer

        WindowsXP = 256

    End Enum

    ' Shortens the name of a directory to the appropriate DOS 8.3 syntax for
    ' the common operating systems.  If the path passed to this function is 
    ' already using the shortest possible string length, then the function
    ' will simply return the value passed in.
    Private Declare Auto Function GetShortPathName Lib "kernel32.dll" (ByVal strLongPath As String, ByVal objStringBuilder As StringBuilder, ByVal intBufferSize As Int32) As Int32

    ' Lengthens a directory path to the longest possible string length of 
    ' the common operating systems.  If the path passed to this function is 
    ' already using the longest possible string length, then the function
    ' will simply return the value passed in.
    Private Declare Auto Function GetLongPathName Lib "kernel32.dll" ( _
      ByVal strShortPath As String _
      , ByVal objStringBuilder As StringBuilder _
      , ByVal intBufferSize As Int32) As Int32

    ''' <summary>
    ''' The API writes the converted path into the builder. Its returned length is not inspected, so
    ''' the result is simply whatever the builder holds after the call.
    ''' </summary>
    Private Function GetShortPathName( _
      ByVal strPath As String _
      , Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        Dim objStringBuilder As StringBuilder = _
          New StringBuilder(enumDirectoryPathLength)
        Dim intResult As Integer = GetShortPathName(strPath, objStringBuilder, enumDirectoryPathLength)

        Return objStringBuilder.ToString
    End Function

    ' Lengthens a directory path to the longest possible string length of 
    ' the common operating systems.  If the path passed to this function is 
    ' already using the longest possible string length, then the function
    ' will simply return the value passed in.
    Private Function GetLongPathName( _
      ByVal strPath As String _
      , Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        ' Same buffer handling as GetShortPathName above, with the long-form API call.
        Dim objStringBuilder As StringBuilder = _
          New StringBuilder(enumDirectoryPathLength)
        Dim intResult As Integer = GetLongPathName(strPath, objStringBuilder, enumDirectoryPathLength)

        Return objStringBuilder.ToString
    End Function



    ''' <summary>
    ''' Stores the UI controls and destination name, reads DB_PREFIX, then, by the destination name,
    ''' chooses SOURCE_DB and the encrypted routine file, decrypts it and opens the connections.
    ''' Decryption or connection failures are only shown in message boxes; the object is still
    ''' constructed, and later calls use whatever connections did open.
    ''' </summary>
    Public Sub New(ByVal connString As String, ByVal pDatabase As String, ByVal SourcePath As String, ByVal ProgressBar As ProgressBar, ByVal ProgressLabel As Label)
        DEST_DB = pDatabase
        SOURCE_SP_FILE = ""
        DB_PREFIX = ""
        progress_bar = ProgressBar
        progress_label = ProgressLabel

        ' The reader is disposed as soon as the prefix is read; Trim strips surrounding whitespace
        ' so the prefix can be joined directly to schema names.
        Using sConfig As New GARRETRA.Core.serverconfigurationreader

            DB_PREFIX = sConfig.GetDBPrefix.Trim
        End Using

        ' GARRETRA2 is tested first, so a name containing both GARRETRA2 and DEFAULTSAS uses schemasas. Both
        ' tests ignore case. No other name opens connections.
        If DEST_DB.ToUpper.Contains("GARRETRA2") Then
            SOURCE_DB = "schemasas"
            ' SourcePath is joined without a separator, so it must end with a backslash; e.g.
            ' "C:\data\" gives "C:\data\SSAS.ssp".
            DecryptFile(SourcePath & "SSAS.ssp")
            If Not SetConnections(connString) Then
            End If
            ' Every construction for a GARRETRA2 database empties its barcodes table before any sync
            ' runs.
            ExecuteQry("delete from barcodes; commit;")
        ElseIf DEST_DB.ToUpper.Contains("DEFAULTSAS") Then
            SOURCE_DB = "schemadsas"
            DecryptFile(SourcePath & "DSAS.ssp")
            If Not SetConnections(connString) Then
            End If
        Else
            ' SOURCE_DB and SOURCE_SP_FILE stay unset on this path, so no routine file exists for
            ' UpdateRoutines to read.
            MessageBox.Show("Could not connect to the database.", My.Application.Info.Title,
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Decrypts the file into its own folder under a name prefixed with the current seconds value,
    ''' then stores the full path in SOURCE_SP_FILE. E.g. at 10:15:42, "SSAS.ssp" is written as
    ''' "42_SSAS.ssp".
    ''' </summary>
    Private Sub DecryptFile(ByVal enFile As String)
        Dim dir_name As String = ""
        Try
            Dim finfo As IO.FileInfo = New IO.FileInfo(enFile)
            dir_name = finfo.DirectoryName & "\"
            ' Only the seconds component, 0 to 59, is used, so runs in the same second of
            ' different minutes produce the same name.
            SOURCE_SP_FILE = Now.TimeOfDay.Seconds.ToString & "_" & finfo.Name
            Using cF As New GARRETRA.Core.CryptFile
                ' CryptFile gets the output name and folder separately. SOURCE_SP_FILE becomes a
                ' full path only after the call returns, so on an exception it keeps just the bare
                ' name.
                cF.DecryptFile(enFile, SOURCE_SP_FILE, dir_name)
            End Using
            SOURCE_SP_FILE = dir_name & SOURCE_SP_FILE
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [DecryptFile]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Opens three connections from one connection string and switches each to its schema. Returns
    ''' True only if all three succeed; a failure part way leaves the earlier ones open, and
    ''' CloseConnections closes whichever exist.
    ''' </summary>
    Private Function SetConnections(ByVal pconnstring As String) As Boolean
        SetConnections = False
        Try
            CONN_INF_SCHEMA = New MySql.Data.MySqlClient.MySqlConnection(pconnstring)
            CONN_INF_SCHEMA.Open()
            CONN_INF_SCHEMA.ChangeDatabase("information_schema")
            '--------------------------------------------
            CONN_SOURCE_DB = New MySql.Data.MySqlClient.MySqlConnection(pconnstring)
            CONN_SOURCE_DB.Open()
            CONN_SOURCE_DB.ChangeDatabase(DB_PREFIX & SOURCE_DB)
            '--------------------------------------------
            CONN_DEST_DB = New MySql.Data.MySqlClient.MySqlConnection(pconnstring)
            CONN_DEST_DB.Open()
            CONN_DEST_DB.ChangeDatabase(DB_PREFIX & DEST_DB)
            SetConnections = True
        Catch ex As Exception
            SetConnections = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetConnections", _
                               MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Works whether or not New opened any connection: each field is checked for Nothing and for an
    ''' already closed state before Close.
    ''' </summary>
    Public Sub CloseConnections()
        If Not IsNothing(CONN_INF_SCHEMA) Then
            If Not CONN_INF_SCHEMA.State = ConnectionState.Closed Then
                CONN_INF_SCHEMA.Close()
            End If
        End If
        If Not IsNothing(CONN_SOURCE_DB) Then
            If Not CONN_SOURCE_DB.State = ConnectionState.Closed Then
                CONN_SOURCE_DB.Close()
            End If
        End If
        If Not IsNothing(CONN_DEST_DB) Then
            If Not CONN_DEST_DB.State = ConnectionState.Closed Then
                CONN_DEST_DB.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' 0 until a Sync has run.
    ''' </summary>
    ReadOnly Property Changes() As Integer
        Get
            Changes = CNG_COUNT
        End Get
    End Property
    ''' <summary>
    ''' Each read of this property runs the whole synchronization again, so a debugger watch or a
    ''' second read repeats all the work.
    ''' </summary>
    ReadOnly Property Synchronize As Boolean
        Get
            Return Sync()
        End Get
    End Property


    ''' <summary>
    ''' Returns True only when the view pass succeeds and the routine pass then succeeds. Index
    ''' creation and optimization run regardless and affect the result only through an exception
    ''' reaching the Catch here.
    ''' </summary>
    Private Function Sync() As Boolean
        Sync = False
        Dim table_source As New DataTable
        Dim table_dest As New DataTable
        Dim selTable() As DataRow
        Dim tName As String = ""
        Try
            ' Reset here so Changes reports only this run.
            CNG_COUNT = 0
            ' If reading either table list fails, GetTables returns an empty table after its
            ' message. An empty source list stops the sync here, before the drop loop below
            ' would remove every destination base table.
            table_source = GetTables(SOURCE_DB)
            table_dest = GetTables(DEST_DB)
            If table_source.Rows.Count = 0 Then Exit Function
            progress_bar.Value = 0
            ' MaxItems counts source base tables, views and routines, matching one PerformStep per
            ' table here, per view in SyncViews and per routine in SyncRutines.
            progress_bar.Maximum = MaxItems
            progress_label.Text = "Reading Tables.."
            Application.DoEvents()
            For Each drow As DataRow In table_source.Rows
                tName = drow.Item("TABLE_NAME").ToString
                ' No match means the destination lacks the table, so it is built from the source
                ' definition; otherwise its columns are compared by SyncTable.
                selTable = table_dest.Select("TABLE_NAME='" & tName & "'")
                progress_label.Text = "Updating table: " & tName.ToLower
                Application.DoEvents()
                If selTable.Length = 0 Then
                    ' -1 tells CreateTable to leave out AUTO_INCREMENT; GetTableEngine overwrites
                    ' it with the source table's counter when the server reports one.
                    Dim nAutoIncrement As Integer = -1
                    Dim sTableEngine As String = GetTableEngine(tName, nAutoIncrement)
                    Dim sTable As String = CreateTable(tName, sTableEngine, nAutoIncrement)
                    If sTable.Trim.Length > 0 Then
                        CNG_COUNT += 1
                        ExecuteQry(sTable)
                    End If
                Else
                    ' SyncTable's own result is not used; it increments CNG_COUNT itself when it
                    ' sends statements.
                    SyncTable(tName)
                End If
                progress_bar.PerformStep()
                Application.DoEvents()
            Next
            'delete non existing table in source(drop Table in Dest)
            For Each drow As DataRow In table_dest.Rows
                tName = drow.Item("TABLE_NAME").ToString
                ' A destination base table with no same-named source table is dropped, so a table
                ' kept only in the destination is removed on each run.
                selTable = table_source.Select("TABLE_NAME='" & tName & "'")
                If selTable.Length = 0 Then
                    ExecuteQry("DROP TABLE IF EXISTS `" & tName & "`; commit;")
                End If
            Next
            'Sync Views
            progress_label.Text = "Reading Views.."
            Application.DoEvents()
            ' Routines are loaded only when the view pass reports success; otherwise they are
            ' skipped and Sync stays False.
            If SyncViews() Then
                'Update Routine
                progress_label.Text = "Reading Routines.."
                Application.DoEvents()
                Sync = SyncRutines()
            End If
            'check for search indices.
            progress_label.Text = "Checking Indices.."
            Application.DoEvents()
            ' Index creation and optimization sit outside the If, so they run whatever the view
            ' and routine results were.
            CreateIndex()

            'optimize tables.-------------------------------------------------------------------------
            OptimizeTables()
        Catch ex As Exception
            Sync = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Sync]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            table_source.Dispose()
            table_dest.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Compares SHOW FULL COLUMNS output for the same table in source and destination. It joins
    ''' ALTER TABLE statements for added and changed columns into one string and sends it in a
    ''' single ExecuteQry, which counts as one change however many columns differ. Destination
    ''' columns missing from the source are left in place.
    ''' </summary>
    Private Function SyncTable(ByVal pTable As String) As Boolean
        SyncTable = False
        Dim ds_source As New DataTable
        Dim ds_dest As New DataTable
        Dim selTable() As DataRow
        Dim sQry As String = ""
        Dim is_changed As Boolean = False
        Try
            ds_source = GetColumns(pTable, CONN_SOURCE_DB)
            ds_dest = GetColumns(pTable, CONN_DEST_DB)

            For Each drow As DataRow In ds_source.Rows
                Application.DoEvents()
                ' DataTable column lookup ignores case, so FIELD, TYPE and the other names match
                ' the Field, Type columns returned by the server; the value itself is matched
                ' exactly.
                selTable = ds_dest.Select("FIELD='" & drow.Item("FIELD").ToString & "'")
                ' A new column is appended after the existing ones with a quoted DEFAULT, and
                ' quotes in defaults and comments are doubled, e.g. it's becomes it''s. A NULL
                ' default reads as empty text and yields DEFAULT ''. Extra and Key are not copied.
                If selTable.Length = 0 Then
                    'Column does not exist, so add it.
                    sQry += "ALTER TABLE `" & pTable & "` " & _
                                            "ADD `" & drow.Item("FIELD").ToString & "` " & _
                                            drow.Item("TYPE").ToString & " " & _
                                            IIf(drow.Item("NULL").ToString = "NO", "NOT NULL", "") & _
                                            " DEFAULT '" & drow.Item("DEFAULT").ToString.Replace("'", "''") & "' " & _
                                            "COMMENT '" & drow.Item("COMMENT").ToString.Replace("'", "''") & "'; "
                Else
                    ' Any difference in type, default, nullability or comment, ignoring case,
                    ' rewrites the column with MODIFY. Extra and Key are not compared, so a change
                    ' only in auto-increment or indexing is not carried over. The MODIFY keeps an
                    ' auto-increment source column AUTO_INCREMENT, with no DEFAULT clause.
                    If drow.Item("TYPE").ToString.ToUpper = selTable(0).Item("TYPE").ToString.ToUpper Then
                        ' DBNull and an empty string both become empty text here, so a NULL
                        ' default and an empty-string default compare as equal.
                        If drow.Item("DEFAULT").ToString.ToUpper = selTable(0).Item("DEFAULT").ToString.ToUpper Then
                            If drow.Item("NULL").ToString.ToUpper = selTable(0).Item("NULL").ToString.ToUpper Then
                                If drow.Item("COMMENT").ToString.ToUpper = selTable(0).Item("COMMENT").ToString.ToUpper Then
                                    is_changed = False
                                Else
                                    is_changed = True
                                End If
                            Else
                                is_changed = True
                            End If
                        Else
                            is_changed = True
                        End If
                    Else
                        is_changed = True
                    End If
                    If is_changed Then
                        ' Each MODIFY ends with its own commit; e.g. two changed columns give two
                        ' ALTER TABLE ...; commit; pairs in the same batch.
                        sQry &= "ALTER TABLE `" & pTable & "` " & _
                                                "MODIFY `" & drow.Item("FIELD").ToString & "` " & _
                                                drow.Item("TYPE").ToString & " " & _
                                                IIf(drow.Item("NULL").ToString.ToUpper = "NO", "NOT NULL", "") & _
                                                IIf(drow.Item("EXTRA").ToString.ToUpper.Contains("AUTO_INCREMENT"), " AUTO_INCREMENT ", _
                                                " DEFAULT '" & drow.Item("DEFAULT").ToString.Replace("'", "''") & "' ") & _
                                                "COMMENT '" & drow.Item("COMMENT").ToString.Replace("'", "''") & "'; commit; "
                    End If
                    is_changed = False
                End If
            Next
            ' CNG_COUNT is incremented before the batch runs, so a batch that ExecuteQry rejects
            ' is still counted.
            If sQry.Trim.Length > 0 Then
                CNG_COUNT += 1
                ExecuteQry(sQry)
            End If
        Catch ex As Exception
            SyncTable = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SyncTable]", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            selTable = Nothing
            ds_source.Dispose()
            ds_dest.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Reads every view of the source schema from information_schema, drops the same-named
    ''' destination view and recreates it with the source definer, security type and body. Views are
    ''' not compared, so each run recreates all of them, and destination views absent from the
    ''' source are kept.
    ''' </summary>
    Private Function SyncViews() As Boolean
        SyncViews = False
        Dim sQry As String = ""
        Dim rs_views As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Try
            sQry = "SELECT Table_Name, View_Definition, Definer, Security_Type " & _
                              "FROM Information_Schema.Views WHERE (Table_Schema =@schema);"
            Using comm As New MySql.Data.MySqlClient.MySqlCommand(sQry, CONN_INF_SCHEMA)
                comm.Parameters.AddWithValue("@schema", SOURCE_DB)
                ' While this reader is open CONN_INF_SCHEMA cannot run other commands, so the DROP
                ' and CREATE below use the destination connection through ExecuteQry.
                rs_views = comm.ExecuteReader
                While rs_views.Read
                    ' The definer arrives as user@host, e.g. app@localhost becomes
                    ' `app`@`localhost`; only the first two parts of the split are used.
                    Dim sArr() As String = rs_views.GetString(2).Split("@"c)
                    Dim sDefiner As String = "`" & sArr(0) & "`@`" & sArr(1) & "`"
                    progress_label.Text = "Updating views: " & rs_views.GetString(0).ToLower
                    Application.DoEvents()
                    ' The CREATE runs only after a successful DROP; a failed CREATE leaves that
                    ' view missing from the destination.
                    If ExecuteQry("DROP VIEW IF EXISTS `" & rs_views.GetString(0) & "`; commit;") Then
                        ' Every occurrence of the source schema name in the body is replaced as
                        ' plain text, e.g. `schemasas`.`items` becomes `shopdb`.`items` when the
                        ' destination is shopdb; any other text containing that name is rewritten
                        ' too.
                        sQry = "CREATE DEFINER=" & sDefiner & " SQL SECURITY " & rs_views.GetString(3) & _
                                      " VIEW `" & rs_views.GetString(0) & "` AS " & _
                                      rs_views.GetString(1).Replace(SOURCE_DB, DEST_DB) & ";"
                        'Creating VIEW in Dest.DB
                        SyncViews = ExecuteQry(sQry)
                    End If
                    progress_bar.PerformStep()
                    Application.DoEvents()
                End While
            End Using
            ' Set after the loop whatever each CREATE returned, so only an exception makes this
            ' pass report False.
            SyncViews = True
        Catch ex As Exception
            SyncViews = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SyncViews]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Using disposes only the command, so the reader is closed here, including when the
            ' loop throws.
            If Not IsNothing(rs_views) Then
                rs_views.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Loads routines through UpdateRoutines, then reads the source routine list only to advance
    ''' the progress bar once per routine. The result reflects whether that listing query ran, not
    ''' whether the routine load succeeded.
    ''' </summary>
    Private Function SyncRutines() As Boolean
        SyncRutines = False
        Dim sQry As String = ""
        Dim rs As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim rs_view As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim sXRoutine As String = ""
        Dim sXMethod As String = ""
        Try
            UpdateRoutines()
            sQry = "SELECT Routine_Name,Routine_Type FROM Information_Schema.Routines WHERE (Routine_Schema=@schema);"
            Using comm As New MySql.Data.MySqlClient.MySqlCommand(sQry, CONN_INF_SCHEMA)
                comm.Parameters.AddWithValue("@schema", SOURCE_DB)
                rs = comm.ExecuteReader
                While rs.Read
                    progress_bar.PerformStep()
                    Application.DoEvents()
                End While
            End Using
            SyncRutines = True
        Catch ex As Exception
            SyncRutines = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SyncRutines]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(rs) Then
                rs.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Picks the index set from the first three letters of the destination database name,
    ''' lower-cased: "def" or "gar". Any other name adds nothing. Each index is added only when no
    ''' index with that key name exists, so repeated runs do not duplicate them.
    ''' </summary>
    Private Function CreateIndex() As Boolean
        CreateIndex = False
        Dim sQry As String = ""
        Try
            ' Mid is 1-based, so this takes the first three letters of the lower-cased current
            ' database name, which already includes DB_PREFIX; e.g. prefix "x_" and garretra2 give
            ' "x_g", matching neither case.
            Dim db_prefix As String = Mid(CONN_DEST_DB.Database.ToLower, 1, 3)
            Select Case db_prefix

                Case "def" 'defaultsas
                    ' ExecuteQry catches MySQL errors itself, so a failed index is shown and the
                    ' remaining ones are still attempted.
                    If Not IsIndexExists("gstr1_json", "ctin") Then
                        sQry = "alter table gstr1_json add index ctin (ctin);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("gstr1_json", "idt") Then
                        sQry = "alter table gstr1_json add index idt (idt);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("gstr1_json", "chksum") Then
                        sQry = "alter table gstr1_json add index chksum (chksum);"
                        ExecuteQry(sQry)
                    End If

                Case "gar" 'garretra2
                    If Not IsIndexExists("accountmaster", "gstin") Then
                        ' The key name gstin is put on column acexiseno; IsIndexExists checks the
                        ' key name, not the column.
                        sQry = "alter table accountmaster add index gstin (acexiseno);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("billmaster", "chksum") Then
                        sQry = "alter table billmaster add index chksum (chksum);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("itemmaster", "itemname") Then
                        sQry = "alter table itemmaster add index itemname (itemname);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("garretra", "fledger") Then
                        ' A composite index over three columns; whether it exists is judged only
                        ' by the name fledger.
                        sQry = "alter table garretra add index fledger (billid,actrnasid,companyid);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("logs", "coid") Then
                        sQry = "alter table logs add index coid (coid);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("logs", "menutype") Then
                        sQry = "alter table logs add index menutype (menutype);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("logs", "userid") Then
                        sQry = "alter table logs add index userid (userid);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("logs", "actiondt") Then
                        sQry = "alter table logs add index actiondt (actiondt);"
                        ExecuteQry(sQry)
                    End If
                    If Not IsIndexExists("logs", "actiontype") Then
                        sQry = "alter table logs add index actiontype (actiontype);"
                        ExecuteQry(sQry)
                    End If
            End Select

        Catch ex As Exception
            CreateIndex = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CreateIndex]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Runs SHOW INDEX filtered by key_name on the destination connection. Any error, such as a
    ''' missing table, is shown and treated as not existing, so the caller then tries to add the
    ''' index.
    ''' </summary>
    Private Function IsIndexExists(ByVal tablename As String, ByVal keyname As String) As Boolean
        'returns true if index exists.
        IsIndexExists = False
        Dim sQry As String = ""
        Dim dt As New DataTable
        Try
            sQry = "show index from `" & tablename & "` where (`key_name`=@keyname);"
            Using daQry As New MySql.Data.MySqlClient.MySqlDataAdapter(sQry, CONN_DEST_DB)
                daQry.SelectCommand.Parameters.AddWithValue("@keyname", keyname)
                daQry.Fill(dt)
            End Using
            IsIndexExists = dt.Rows.Count > 0
        Catch ex As Exception
            IsIndexExists = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [IsIndexExists]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Lists destination base tables whose free space rounds to at least 1 MB and runs OPTIMIZE
    ''' TABLE on each, with the progress bar recounted for only these tables. E.g. 0.4 MB free
    ''' rounds to 0 and is skipped, while 0.6 MB rounds to 1 and is optimized.
    ''' </summary>
    Private Sub OptimizeTables()
        Dim database As String = CONN_DEST_DB.Database
        Dim dt As New DataTable
        Dim sQry As String = ""

        Try
            progress_bar.Value = 0
            Application.DoEvents()
            sQry = "select table_name,round(data_length / 1024 / 1024) As data_length_mb,round(data_free / 1024 / 1024) As data_free_mb " & _
                   "from information_schema.tables where (round(data_free / 1024 / 1024) > 0) And (table_type ='BASE TABLE') " & _
                   "and (table_schema=@schema) order by table_name;"
            Using daQry As New MySql.Data.MySqlClient.MySqlDataAdapter(sQry, CONN_DEST_DB)
                daQry.SelectCommand.Parameters.AddWithValue("@schema", database)
                daQry.Fill(dt)
            End Using
            progress_bar.Maximum = dt.Rows.Count

            For Each drow As DataRow In dt.Rows
                progress_label.Text = "Optimizing Table: " & drow.Item("table_name").ToString.ToLower
                Application.DoEvents()
                sQry = "OPTIMIZE TABLE `" & drow.Item("table_name") & "`;"
                ' OPTIMIZE TABLE returns a result set, which ExecuteNonQuery does not hand back,
                ' so per-table outcomes are not inspected.
                ExecuteQry(sQry)
                progress_bar.PerformStep()
                Application.DoEvents()
            Next
        Catch ex As Exception
            ' Errors here go to autocloseDialog rather than a MessageBox, with the method name on
            ' the first line of the text.
            Dim obj As New autocloseDialog
            obj.ShowUI(My.Application.Info.Title, "[OptimizeTables]" & vbCrLf & ex.Message)
            obj = Nothing
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds, but does not run, a CREATE TABLE statement from SHOW FULL COLUMNS on the source
    ''' table. Each column gets its type, NOT NULL, a quoted DEFAULT when not NULL, its upper-cased
    ''' Extra and COMMENT. Columns marked PRI are gathered in column order into one PRIMARY KEY
    ''' clause; other keys and indexes are not reproduced.
    ''' </summary>
    Private Function CreateTable(ByVal Table As String, ByVal TableEngine As String, ByVal AutoIncrement As Integer) As String
        CreateTable = ""
        Dim rs As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim primary As String = String.Empty
        Dim PriKeyName As String = String.Empty
        Try

            CreateTable = "CREATE TABLE `" & Table & "` ("
            Using commde As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand("SHOW FULL COLUMNS FROM `" & Table & "`", CONN_SOURCE_DB)
                rs = commde.ExecuteReader
                While rs.Read()
                    CreateTable += "`" & rs.GetString("Field") & "` " & rs.GetString("Type")
                    If rs.GetString("Null") = "NO" Then CreateTable &= " NOT NULL "
                    If Not IsDBNull(rs.Item("Default")) Then
                        CreateTable += " DEFAULT '" & rs.GetString("Default").Replace("'", "''") & "'"
                    End If
                    ' In VB, a String compared with Nothing is compared with empty text, so an
                    ' empty Extra or comment adds nothing; e.g. auto_increment is written as
                    ' AUTO_INCREMENT.
                    If rs.GetString("Extra") <> Nothing Then CreateTable += " " & rs.GetString("Extra").ToUpper
                    If rs.GetString("comment") <> Nothing Then CreateTable += " COMMENT '" & rs.GetString("comment").Replace("'", "''") & "'"
                    If rs.GetString("Key") <> Nothing Then
                        If rs.GetString("Key") = "PRI" Then
                            If PriKeyName = String.Empty Then
                                PriKeyName = rs.GetString("Field")
                            Else
                                PriKeyName = PriKeyName & "," & rs.GetString("Field")
                            End If

                        End If
                    End If
                    ' Every column ends with a comma; the comma after the last column is either
                    ' removed below or followed by the PRIMARY KEY clause.
                    CreateTable += ","
                End While
            End Using
            ' E.g. id int PRI auto_increment and name varchar(50) give CREATE TABLE `t` (`id` int
            ' NOT NULL  AUTO_INCREMENT,`name` varchar(50),PRIMARY KEY (id)) ENGINE=InnoDB
            ' AUTO_INCREMENT=5 when the counter is 5.
            If PriKeyName = String.Empty Then
                CreateTable = CreateTable.Remove(CreateTable.Length - 1, 1)
            Else
                primary = "PRIMARY KEY (" & PriKeyName & ")"
            End If
            CreateTable = CreateTable & primary & ") "
            CreateTable = CreateTable & "ENGINE=" & TableEngine
            ' -1 means the server gave no counter, so the clause is left out; 0 or more is written
            ' as the table's next value.
            If AutoIncrement >= 0 Then
                CreateTable = CreateTable & " AUTO_INCREMENT=" & AutoIncrement
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CreateTable]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            If Not IsNothing(rs) Then
                rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Looks up the engine and next auto-increment value of a source base table. InnoDB is used
    ''' when no row comes back or the query fails, and pAutoIncrement then keeps the caller's value.
    ''' IFNULL turns a missing counter into '-1', which VB converts to Integer on assignment.
    ''' </summary>
    Private Function GetTableEngine(ByVal pTable As String, ByRef pAutoIncrement As Integer) As String
        GetTableEngine = "InnoDB"
        Dim rs As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim sQry As String = ""
        Try
            sQry = "SELECT Engine, IFNULL(Auto_Increment,'-1') AS Auto_Increment FROM Information_Schema.Tables " & _
                        " WHERE (Table_Type = 'BASE TABLE') AND (Table_Schema = @schema) AND (Table_Name =@table);"
            Using comm As New MySql.Data.MySqlClient.MySqlCommand(sQry, CONN_INF_SCHEMA)
                comm.Parameters.AddWithValue("@schema", SOURCE_DB)
                comm.Parameters.AddWithValue("@table", pTable)
                rs = comm.ExecuteReader
                While rs.Read
                    GetTableEngine = rs.GetString("Engine")
                    pAutoIncrement = rs.GetString("Auto_Increment")
                End While
            End Using
        Catch ex As Exception
            GetTableEngine = "InnoDB"
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetTableEngine]", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(rs) Then
                rs.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Runs any statement text on the destination connection and returns True on success. Only
    ''' MySqlException is caught: messages containing BLOB/TEXT COLUMN are dropped silently, others
    ''' are shown, and both return False; other exception types reach the caller's handler.
    ''' </summary>
    Private Function ExecuteQry(ByVal pQry As String) As Boolean
        ExecuteQry = False
        Try

            Using comm As New MySql.Data.MySqlClient.MySqlCommand(pQry, CONN_DEST_DB)
                comm.CommandType = CommandType.Text
                ' The connection's connect timeout in seconds becomes each statement's timeout,
                ' e.g. Connect Timeout=15 allows every statement 15 seconds.
                comm.CommandTimeout = CONN_DEST_DB.ConnectionTimeout
                comm.ExecuteNonQuery()
            End Using
            ExecuteQry = True
        Catch ex As MySql.Data.MySqlClient.MySqlException
            If ex.Message.ToUpper.Contains("BLOB/TEXT COLUMN") Then
            Else
                MessageBox.Show(ex.Message, My.Application.Info.Title & " [ExecuteQry]", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function
    ''' <summary>
    ''' The unqualified TABLES name resolves because CONN_INF_SCHEMA's current database is
    ''' information_schema. The parameter is the bare schema name without DB_PREFIX, and a failure
    ''' returns an empty table.
    ''' </summary>
    Private Function GetTables(ByVal pTbleName As String) As DataTable
        GetTables = New DataTable
        Dim sQry As String = "SELECT * FROM `TABLES` WHERE (TABLE_SCHEMA=@schema AND TABLE_TYPE='BASE TABLE') ORDER BY TABLE_NAME;"
        Try
            Using daQry As New MySql.Data.MySqlClient.MySqlDataAdapter(sQry, CONN_INF_SCHEMA)
                daQry.SelectCommand.Parameters.AddWithValue("@schema", pTbleName)
                daQry.Fill(GetTables)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetTables]", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' The caller picks the connection, so the same table name is read from whichever schema that
    ''' connection is on. A failure returns an empty table, which in SyncTable makes every source
    ''' column look missing from the destination.
    ''' </summary>
    Private Function GetColumns(ByVal pTbleName As String, ByVal pConn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        GetColumns = New DataTable
        Dim sQry As String = "SHOW FULL COLUMNS FROM `" & pTbleName & "`;"
        Try
            Using daQry As New MySql.Data.MySqlClient.MySqlDataAdapter(sQry, pConn)
                daQry.Fill(GetColumns)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetColumns]", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Counts source base tables and views, then adds the source routine count; e.g. 40 tables, 5
    ''' views and 12 routines give 57. Any error gives 0.
    ''' </summary>
    Private Function MaxItems() As Integer
        MaxItems = 0
        Dim sQry As String = ""
        Dim dt As New DataTable
        Try
            sQry = "SELECT * FROM `TABLES` WHERE (`Table_Schema`=@schema) AND (`Table_Type`='BASE TABLE' OR `Table_Type`='VIEW');"
            Using daQry As New MySql.Data.MySqlClient.MySqlDataAdapter(sQry, CONN_INF_SCHEMA)
                daQry.SelectCommand.Parameters.AddWithValue("@schema", SOURCE_DB)
                daQry.Fill(dt)
            End Using
            MaxItems = dt.Rows.Count
            ' Reset clears rows and columns, so the second Fill builds the ROUTINES columns fresh
            ' and the row count covers routines only.
            dt.Reset()
            sQry = "SELECT * FROM `ROUTINES` WHERE (`routine_Schema`=@schema);"
            Using daQry As New MySql.Data.MySqlClient.MySqlDataAdapter(sQry, CONN_INF_SCHEMA)
                daQry.SelectCommand.Parameters.AddWithValue("@schema", SOURCE_DB)
                daQry.Fill(dt)
            End Using
            MaxItems = MaxItems + dt.Rows.Count
        Catch ex As Exception
            MaxItems = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [MaxItems]", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Loads stored routines by feeding the decrypted reference file to the mysql command-line
    ''' client against the destination database. Server, user, password and port come from
    ''' GARRETRA.Live.Core, not from the connection string given to New. The Finally block deletes the
    ''' decrypted file whether or not the load worked, so a second Sync on the same instance has no
    ''' file to feed and returns False here.
    ''' </summary>
    Private Function UpdateRoutines() As Boolean
        UpdateRoutines = False
        Dim Arg As String = ""
        Dim sConn As New GARRETRA.Live.Core("defaultsas")
        Dim sMySqlPath As String = ""
        Try
            Using fs As New GARRETRA.Core.Server("defaultsas")
                sMySqlPath = fs.BaseDirectory & "/bin"
                sMySqlPath = GetShortPathName(sMySqlPath)
            End Using
            ' Forward slashes from the base directory become backslashes, so the executable path
            ' ends as, e.g., C:\PROGRA~1\SERVER\bin\mysql.exe.
            sMySqlPath = sMySqlPath.Replace("/", "\")
            progress_label.Text = "Updating routines. Please wait.."
            Application.DoEvents()
            ' Text values are wrapped by QuoteArg, and the port goes in as a bare number. The last
            ' argument makes DEST_DB the default database for the statements read from standard
            ' input. The password is not on the command line; DOSShell passes it in an environment
            ' variable.
            Arg = " -h" & QuoteArg(sConn.GetServer.ToLower) & _
                        " -u" & QuoteArg(sConn.GetUser) & _
                        " -P" & sConn.GetPort.ToString & _
                        " " & QuoteArg(DEST_DB)
            UpdateRoutines = DOSShell(sMySqlPath & "\mysql.exe", Arg, SOURCE_SP_FILE, sConn.Password)
        Catch ex As Exception
            UpdateRoutines = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [UpdateRoutines] ", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            sConn = Nothing
            ''clear sp file.
            IO.File.Delete(SOURCE_SP_FILE)
        End Try
    End Function
    ''' <summary>
    ''' Wraps a value in double quotes and puts a backslash before each inner quote; "" &amp; value
    ''' turns Nothing into empty text. E.g. ab"c becomes "ab\"c", and Nothing becomes a pair of
    ''' quotes.
    ''' </summary>
    Private Function QuoteArg(ByVal value As String) As String
        Return """" & ("" & value).Replace("""", "\""") & """"
    End Function
    ''' <summary>
    ''' Starts the program without a shell or window, streams the input file into its standard
    ''' input, closes it, then waits for exit. True means the process ran to exit; the exit code is
    ''' not read, so SQL errors inside the client do not make this False.
    ''' </summary>
    Private Function DOSShell(ByVal fileName As String, ByVal arg As String, ByVal inputFile As String, ByVal password As String) As Boolean
        DOSShell = False
        Dim pStart As New System.Diagnostics.Process
        Dim p As New System.Diagnostics.Process
        Try
            'Start the process
            p.StartInfo.FileName = fileName
            p.StartInfo.Arguments = arg
            p.StartInfo.UseShellExecute = False
            ' Environment variables can be set only with UseShellExecute False. The child receives
            ' the parent's environment plus MYSQL_PWD, which the mysql client reads as its
            ' password.
            p.StartInfo.EnvironmentVariables("MYSQL_PWD") = password
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.RedirectStandardOutput = False
            p.StartInfo.RedirectStandardInput = True
            p.Start()
            Using fsInput As IO.FileStream = IO.File.OpenRead(inputFile)
                fsInput.CopyTo(p.StandardInput.BaseStream)
            End Using
            ' Closing standard input signals end of file; without it the client keeps waiting for
            ' more statements and WaitForExit does not return.
            p.StandardInput.Close()
            p.WaitForExit()
            DOSShell = True
        Catch ex As System.ComponentModel.Win32Exception
            DOSShell = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Win32Exception [DOSShell]",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            DOSShell = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Exception [DOSShell]",
                               MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Dispose releases the process handle; by this point the process has either exited or
            ' failed to start.
            p.Dispose()
        End Try


    End Function
End Class
