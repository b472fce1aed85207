Imports System.ComponentModel
Imports System.IO
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Brings the databases to the schema of a new release, the way SyncShema's SyncSchema does it.
''' The release's upd folder holds the reference schemas, encrypted: SSAS.ssf (year databases,
''' loaded into the staging database schemasas) and DSAS.ssf (defaultsas, into schemadsas), and
''' their routines, SSAS.ssp and DSAS.ssp. PrepareSourceDatabases loads the staging databases,
''' UpdateDatabaseStructure brings one database in line with its staging database, and
''' FinalizeUpdate drops the staging databases again. Both long steps run in the background: the
''' caller waits for ProcessCompleted, which turns True when the step has ended, also after an
''' error (shown in a message).
''' </summary>
Public Class UpdateDatabase

    Private Const YEAR_SOURCE_DB As String = "schemasas"
    Private Const DEFAULT_SOURCE_DB As String = "schemadsas"

    Private live_core As Core
    Private database_name As String
    Private source_upd_path As String
    Private mysql_bin_dir As String
    Private Control_ProgressBar As ProgressBarControl
    Private Control_Progress_Msg As LabelControl
    Private WithEvents Bck_Worker As BackgroundWorker
    Private process_completed As Boolean = False
    Private prepare_source As Boolean

    ''' <summary>
    ''' For FinalizeUpdate and MySqlServerUpdate, which need no database of their own.
    ''' </summary>
    Public Sub New()
        Me.New("mysql", "", False)
    End Sub

    ''' <summary>
    ''' databaseName is the database to update, or "mysql" with IsSource True for the instance that
    ''' prepares the staging databases. sourceUpdPath is the upd folder, ending with "\".
    ''' </summary>
    Public Sub New(databaseName As String, sourceUpdPath As String, IsSource As Boolean)
        database_name = databaseName.Trim
        source_upd_path = sourceUpdPath
        prepare_source = IsSource
        live_core = New Core(database_name)
        Bck_Worker = New BackgroundWorker
        Bck_Worker.WorkerReportsProgress = True
        Bck_Worker.WorkerSupportsCancellation = True
    End Sub

    Public WriteOnly Property SetProgressBarControl() As ProgressBarControl
        Set(value As ProgressBarControl)
            Control_ProgressBar = value
        End Set
    End Property

    Public WriteOnly Property SetProgressMessageControl() As LabelControl
        Set(value As LabelControl)
            Control_Progress_Msg = value
        End Set
    End Property

    Public ReadOnly Property ProcessCompleted() As Boolean
        Get
            Return process_completed
        End Get
    End Property

    ''' <summary>
    ''' The staging database a database is synchronized from: schemadsas for defaultsas, schemasas
    ''' for the year databases (garretra...), "" for any other.
    ''' </summary>
    Private Shared Function GetSourceDatabase(databaseName As String) As String
        Dim db As String = databaseName.Trim.ToLower
        If db.StartsWith("defaultsas") Then Return DEFAULT_SOURCE_DB
        If db.StartsWith("garretra") Then Return YEAR_SOURCE_DB
        Return ""
    End Function

    Public Sub PrepareSourceDatabases()
        StartProcess(True)
    End Sub

    Public Sub UpdateDatabaseStructure()
        StartProcess(False)
    End Sub

    Private Sub StartProcess(prepare As Boolean)
        process_completed = False
        prepare_source = prepare
        ' The server's own mysql client loads the scripts; its folder is read here, on the
        ' caller's thread, as SyncSchema and syncform read it.
        Using gs As New GARRETRA.Core.Server("defaultsas")
            mysql_bin_dir = (gs.BaseDirectory & "/bin").Replace("/", "\")
        End Using
        If Not Bck_Worker.IsBusy Then Bck_Worker.RunWorkerAsync()
    End Sub

    Private Sub Bck_Worker_DoWork(sender As Object, e As DoWorkEventArgs) Handles Bck_Worker.DoWork
        Try
            If prepare_source Then
                LoadSourceDatabases()
            Else
                SyncDatabase()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateDatabase]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            process_completed = True
        End Try
    End Sub

    Private Sub Bck_Worker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles Bck_Worker.ProgressChanged
        If Not IsNothing(Control_ProgressBar) Then Control_ProgressBar.EditValue = e.ProgressPercentage
        If Not IsNothing(Control_Progress_Msg) Then Control_Progress_Msg.Text = CStr(e.UserState)
    End Sub

    Private Sub Progress(done As Integer, total As Integer, message As String)
        Bck_Worker.ReportProgress(If(total > 0, CInt(done * 100 / total), 0), message)
    End Sub

    ''' <summary>
    ''' Drops and recreates both staging databases and loads each one's schema file into it.
    ''' </summary>
    Private Function LoadSourceDatabases() As Boolean
        Dim conn As MySqlConnection = Nothing
        Try
            conn = New MySqlConnection(live_core.GetConnectionString)
            conn.Open()
            For Each source As String() In {New String() {YEAR_SOURCE_DB, "SSAS.ssf"}, New String() {DEFAULT_SOURCE_DB, "DSAS.ssf"}}
                Progress(0, 0, "Preparing " & source(0) & "...")
                If Not live_core.ExecuteQuery("drop database if exists `" & source(0) & "`; create database `" & source(0) & "`; commit;", conn) Then Return False
                If Not live_core.DumpScript(mysql_bin_dir, source(0), source_upd_path & source(1), True) Then Return False
            Next
            Return True
        Finally
            If Not IsNothing(conn) Then conn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The order is SyncSchema's: tables are created or get their missing and changed columns
    ''' (columns only the database has are kept), tables the source lacks are dropped, views are
    ''' recreated, routines loaded, the search indexes added and fragmented tables optimized.
    ''' </summary>
    Private Function SyncDatabase() As Boolean
        Dim source_db As String = GetSourceDatabase(database_name)
        Dim conn As MySqlConnection = Nothing
        If source_db.Length = 0 Then Return False
        Try
            conn = New MySqlConnection(live_core.GetConnectionString)
            conn.Open()
            ' As in SyncSchema, a year database's barcodes are emptied before it is synchronized.
            If source_db = YEAR_SOURCE_DB Then live_core.ExecuteQuery("delete from barcodes; commit;", conn)

            Dim source_tables As List(Of String) = GetTables(source_db, conn)
            Dim dest_tables As List(Of String) = GetTables(database_name, conn)
            Dim done As Integer = 0
            For Each table As String In source_tables
                Progress(done, source_tables.Count, "Updating table: " & database_name & "." & table.ToLower)
                If dest_tables.Contains(table, StringComparer.OrdinalIgnoreCase) Then
                    SyncTable(source_db, table, conn)
                Else
                    live_core.ExecuteQuery("create table `" & table & "` like `" & source_db & "`.`" & table & "`;", conn)
                End If
                done += 1
            Next
            For Each table As String In dest_tables
                If Not source_tables.Contains(table, StringComparer.OrdinalIgnoreCase) Then
                    live_core.ExecuteQuery("drop table if exists `" & table & "`; commit;", conn)
                End If
            Next
            SyncViews(source_db, conn)
            Progress(0, 0, "Updating routines: " & database_name)
            live_core.DumpScript(mysql_bin_dir, database_name, source_upd_path & If(source_db = YEAR_SOURCE_DB, "SSAS.ssp", "DSAS.ssp"), True)
            Progress(0, 0, "Checking indices: " & database_name)
            CreateIndex(conn)
            OptimizeTables(conn)
            Return True
        Finally
            If Not IsNothing(conn) Then conn.Dispose()
        End Try
    End Function

    Private Function GetTables(schema As String, conn As MySqlConnection) As List(Of String)
        Dim tables As New List(Of String)
        Using cmd As New MySqlCommand("select table_name from information_schema.tables where (table_schema=@schema) and (table_type='BASE TABLE') order by table_name;", conn)
            cmd.Parameters.AddWithValue("@schema", schema)
            Using rd As MySqlDataReader = cmd.ExecuteReader
                While rd.Read
                    tables.Add(rd.GetString(0))
                End While
            End Using
        End Using
        Return tables
    End Function

    Private Function GetColumns(schema As String, table As String, conn As MySqlConnection) As DataTable
        Return live_core.GetData("show full columns from `" & schema & "`.`" & table & "`;", conn)
    End Function

    ''' <summary>
    ''' A source column the table lacks is added; one whose type, default, nullability or comment
    ''' differs (ignoring case) is modified. All statements for the table go in one call.
    ''' </summary>
    Private Sub SyncTable(source_db As String, table As String, conn As MySqlConnection)
        Dim source_cols As DataTable = GetColumns(source_db, table, conn)
        Dim dest_cols As DataTable = GetColumns(database_name, table, conn)
        Dim sql As New System.Text.StringBuilder
        For Each col As DataRow In source_cols.Rows
            Dim found() As DataRow = dest_cols.Select("Field='" & col("Field").ToString.Replace("'", "''") & "'")
            If found.Length = 0 Then
                sql.Append("alter table `" & table & "` add " & ColumnDefinition(col) & "; ")
            ElseIf Not SameColumn(col, found(0)) Then
                sql.Append("alter table `" & table & "` modify " & ColumnDefinition(col) & "; ")
            End If
        Next
        If sql.Length > 0 Then live_core.ExecuteQuery(sql.ToString & "commit;", conn)
    End Sub

    Private Shared Function SameColumn(a As DataRow, b As DataRow) As Boolean
        For Each field As String In {"Type", "Default", "Null", "Comment"}
            If a(field).ToString.ToUpper <> b(field).ToString.ToUpper Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' `name` type [NOT NULL] [DEFAULT ...] COMMENT '...' from a SHOW FULL COLUMNS row. A NULL
    ''' default gives no DEFAULT clause; current_timestamp defaults stay unquoted.
    ''' </summary>
    Private Shared Function ColumnDefinition(col As DataRow) As String
        Dim def As String = "`" & col("Field").ToString & "` " & col("Type").ToString
        If col("Null").ToString.ToUpper = "NO" Then def &= " NOT NULL"
        If Not IsDBNull(col("Default")) Then
            Dim value As String = col("Default").ToString
            If value.ToLower.StartsWith("current_timestamp") Then
                def &= " DEFAULT " & value
            Else
                def &= " DEFAULT '" & value.Replace("'", "''") & "'"
            End If
        End If
        Return def & " COMMENT '" & col("Comment").ToString.Replace("'", "''") & "'"
    End Function

    Private Sub SyncViews(source_db As String, conn As MySqlConnection)
        Dim views As New DataTable
        Using adp As New MySqlDataAdapter("select table_name, view_definition, definer, security_type from information_schema.views where (table_schema=@schema);", conn)
            adp.SelectCommand.Parameters.AddWithValue("@schema", source_db)
            adp.Fill(views)
        End Using
        For Each v As DataRow In views.Rows
            Progress(0, 0, "Updating view: " & v("table_name").ToString.ToLower)
            Dim definer() As String = v("definer").ToString.Split("@"c)
            If live_core.ExecuteQuery("drop view if exists `" & v("table_name").ToString & "`; commit;", conn) Then
                live_core.ExecuteQuery("create definer=`" & definer(0) & "`@`" & definer(1) & "` sql security " & v("security_type").ToString &
                                       " view `" & v("table_name").ToString & "` as " & v("view_definition").ToString.Replace(source_db, database_name) & ";", conn)
            End If
        Next
    End Sub

    ''' <summary>
    ''' SyncSchema's search indexes, each added only when no index of that name exists.
    ''' </summary>
    Private Sub CreateIndex(conn As MySqlConnection)
        Dim indexes As String(,)
        If GetSourceDatabase(database_name) = DEFAULT_SOURCE_DB Then
            indexes = {{"gstr1_json", "ctin", "ctin"}, {"gstr1_json", "idt", "idt"}, {"gstr1_json", "chksum", "chksum"}}
        Else
            indexes = {{"accountmaster", "gstin", "acexiseno"}, {"billmaster", "chksum", "chksum"}, {"itemmaster", "itemname", "itemname"},
                       {"garretra", "fledger", "billid,actrnasid,companyid"}, {"logs", "coid", "coid"}, {"logs", "menutype", "menutype"},
                       {"logs", "userid", "userid"}, {"logs", "actiondt", "actiondt"}, {"logs", "actiontype", "actiontype"}}
        End If
        For i As Integer = 0 To indexes.GetLength(0) - 1
            If Not IsIndexExists(indexes(i, 0), indexes(i, 1), conn) Then
                live_core.ExecuteQuery("alter table `" & indexes(i, 0) & "` add index `" & indexes(i, 1) & "` (" & indexes(i, 2) & ");", conn)
            End If
        Next
    End Sub

    Private Function IsIndexExists(table As String, keyname As String, conn As MySqlConnection) As Boolean
        Using cmd As New MySqlCommand("select count(*) from information_schema.statistics where (table_schema=@schema) and (table_name=@table) and (index_name=@keyname);", conn)
            cmd.Parameters.AddWithValue("@schema", database_name)
            cmd.Parameters.AddWithValue("@table", table)
            cmd.Parameters.AddWithValue("@keyname", keyname)
            Return CInt(cmd.ExecuteScalar()) > 0
        End Using
    End Function

    ''' <summary>
    ''' Base tables whose free space rounds to at least 1 MB are optimized.
    ''' </summary>
    Private Sub OptimizeTables(conn As MySqlConnection)
        Dim tables As New List(Of String)
        Using cmd As New MySqlCommand("select table_name from information_schema.tables where (round(data_free / 1024 / 1024) > 0) and (table_type='BASE TABLE') and (table_schema=@schema) order by table_name;", conn)
            cmd.Parameters.AddWithValue("@schema", database_name)
            Using rd As MySqlDataReader = cmd.ExecuteReader
                While rd.Read
                    tables.Add(rd.GetString(0))
                End While
            End Using
        End Using
        For i As Integer = 0 To tables.Count - 1
            Progress(i, tables.Count, "Optimizing table: " & tables(i).ToLower)
            live_core.ExecuteQuery("optimize table `" & tables(i) & "`;", conn)
        Next
    End Sub

    ''' <summary>
    ''' Runs the server's mysql_upgrade after the product update, so the system tables match the
    ''' server binaries the update may have brought. True when it ran; its exit code is not read.
    ''' </summary>
    Public Function MySqlServerUpdate() As Boolean
        Dim bin_dir As String
        Using gs As New GARRETRA.Core.Server("defaultsas")
            bin_dir = (gs.BaseDirectory & "/bin").Replace("/", "\")
        End Using
        Try
            Using proc As New Process
                proc.StartInfo.FileName = bin_dir & "\mysql_upgrade.exe"
                proc.StartInfo.Arguments = QuoteArg("-h" & live_core.GetServer) & " " & QuoteArg("-u" & live_core.GetUser) & " " &
                                           QuoteArg("-P" & live_core.GetPort)
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.EnvironmentVariables("MYSQL_PWD") = live_core.Password
                proc.StartInfo.CreateNoWindow = True
                proc.Start()
                proc.WaitForExit()
            End Using
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[MySqlServerUpdate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Shared Function QuoteArg(value As String) As String
        Return """" & value.Replace("""", "\""") & """"
    End Function

    ''' <summary>
    ''' Drops the staging databases, which only served the update.
    ''' </summary>
    Public Function FinalizeUpdate() As Boolean
        Using conn As New MySqlConnection(live_core.GetConnectionString)
            conn.Open()
            Return live_core.ExecuteQuery("drop database if exists `" & YEAR_SOURCE_DB & "`; drop database if exists `" & DEFAULT_SOURCE_DB & "`; commit;", conn)
        End Using
    End Function

    Public Sub DisposeMe()
        Try
            If Not IsNothing(Bck_Worker) Then
                Bck_Worker.CancelAsync()
                Bck_Worker.Dispose()
            End If
            If Not IsNothing(live_core) Then live_core.DisposeMe()
        Catch ex As Exception

        End Try
    End Sub
End Class
