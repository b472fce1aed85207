' Runs SyncShema.SyncSchema against two scratch databases on the local MariaDB. Each test drops
' and recreates schemasas and a year database, builds tables in both with chosen differences, and
' runs Synchronize while a timer closes any modal box. It then reads information_schema to see
' what changed. RemakeStaging runs in each test's Finally, dropping both databases and rebuilding
' schemasas with db.sh, so a failed assertion still leaves staging as db.sh makes it. Tests
' sharing the LiveMessageBoxes collection run one after another.
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' SyncShema's SyncSchema: a year database (garretra2...) brought in line with the staging
''' database schemasas. Works on scratch databases it creates and drops (schemasas is made again
''' by db.sh afterwards), on MariaDB at 127.0.0.1:3310 (db.sh). The routines step finds no script or mysql client here and says so in
''' message boxes, which the test closes.
''' </summary>
<Collection("LiveMessageBoxes")>
Public Class SyncShemaTests

    ''' <summary>
    ''' No database is named here: every statement qualifies its tables with schemasas or Dest, and
    ''' several statements go in one command string.
    ''' </summary>
    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"
    Private Const Dest As String = "garretra2_synctest"

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as a Long, which the COUNT queries below compare
    ''' with 1L, 0L and so on.
    ''' </summary>
    Private Shared Function Scalar(ByVal conn As MySqlConnection, ByVal sql As String) As Long
        Using cmd As New MySqlCommand(sql, conn)
            Return CLng(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Tick is raised through the message loop, and a shown message box runs its own loop, so each
    ''' box is closed from inside that loop within about 200 ms. The timer is returned so that a
    ''' Using block disposes it and the ticks stop.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied first, since closing one changes the
                               ' collection being walked.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub YearDatabaseGetsMissingColumnsTablesAndSearchIndexes()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Try
                Exec(conn, "DROP DATABASE IF EXISTS schemasas; CREATE DATABASE schemasas; DROP DATABASE IF EXISTS " & Dest & "; CREATE DATABASE " & Dest & ";")
                ' Staging holds six tables. The year database below has accountmaster without
                ' gstno, barcodes with one row, and old_tbl, which staging lacks.
                Exec(conn, "CREATE TABLE schemasas.accountmaster (acexiseno VARCHAR(20) NOT NULL DEFAULT '', gstno VARCHAR(15) NOT NULL DEFAULT '' COMMENT 'gst no');" &
                           "CREATE TABLE schemasas.barcodes (code VARCHAR(20));" &
                           "CREATE TABLE schemasas.billmaster (chksum VARCHAR(40));" &
                           "CREATE TABLE schemasas.itemmaster (itemname VARCHAR(60));" &
                           "CREATE TABLE schemasas.garretra (billid INT, actrnasid INT, companyid INT);" &
                           "CREATE TABLE schemasas.logs (coid INT, menutype INT, userid INT, actiondt VARCHAR(20), actiontype VARCHAR(10));")
                Exec(conn, "CREATE TABLE " & Dest & ".accountmaster (acexiseno VARCHAR(20) NOT NULL DEFAULT '');" &
                           "CREATE TABLE " & Dest & ".barcodes (code VARCHAR(20)); INSERT INTO " & Dest & ".barcodes VALUES ('B1');" &
                           "CREATE TABLE " & Dest & ".old_tbl (x INT);")

                Dim ss As SyncShema.SyncSchema
                Using CloseDialogsSoon()
                    ss = New SyncShema.SyncSchema(ConnText, Dest, IO.Path.GetTempPath(), New ProgressBar, New Label)
                    Assert.True(ss.Synchronize)
                    ss.CloseConnections()
                End Using

                ' accountmaster altered, billmaster, itemmaster, garretra and logs created.
                Assert.Equal(5, ss.Changes)
                Assert.Equal(1L, Scalar(conn, "SELECT COUNT(*) FROM information_schema.columns WHERE table_schema='" & Dest & "' AND table_name='accountmaster' AND column_name='gstno' AND column_comment='gst no'"))
                ' old_tbl, absent from staging, is dropped. barcodes keeps its matching definition
                ' yet is asserted next to end with no rows.
                Assert.Equal(0L, Scalar(conn, "SELECT COUNT(*) FROM information_schema.tables WHERE table_schema='" & Dest & "' AND table_name='old_tbl'"))
                Assert.Equal(0L, Scalar(conn, "SELECT COUNT(*) FROM " & Dest & ".barcodes"))
                ' The year set of search indexes, gstin on acexiseno among them.
                Assert.Equal(1L, Scalar(conn, "SELECT COUNT(*) FROM information_schema.statistics WHERE table_schema='" & Dest & "' AND table_name='accountmaster' AND index_name='gstin' AND column_name='acexiseno'"))
                ' information_schema.statistics holds one row per index column. So 3 means fledger
                ' spans three columns of garretra, and logs ends with five distinct index names
                ' although staging declared none.
                Assert.Equal(3L, Scalar(conn, "SELECT COUNT(*) FROM information_schema.statistics WHERE table_schema='" & Dest & "' AND table_name='garretra' AND index_name='fledger'"))
                Assert.Equal(5L, Scalar(conn, "SELECT COUNT(DISTINCT index_name) FROM information_schema.statistics WHERE table_schema='" & Dest & "' AND table_name='logs'"))
            Finally
                RemakeStaging(conn)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StagingDatabaseWithoutTablesLeavesTheYearTablesInPlace()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Try
                Exec(conn, "DROP DATABASE IF EXISTS schemasas; CREATE DATABASE schemasas; DROP DATABASE IF EXISTS " & Dest & "; CREATE DATABASE " & Dest & ";")
                Exec(conn, "CREATE TABLE " & Dest & ".ledger (x INT); INSERT INTO " & Dest & ".ledger VALUES (1);")
                Using CloseDialogsSoon()
                    Dim ss As New SyncShema.SyncSchema(ConnText, Dest, IO.Path.GetTempPath(), New ProgressBar, New Label)
                    ' With no tables in staging, Synchronize returns False and the year table
                    ' ledger survives with its row.
                    Assert.False(ss.Synchronize)
                    ss.CloseConnections()
                End Using
                Assert.Equal(1L, Scalar(conn, "SELECT COUNT(*) FROM information_schema.tables WHERE table_schema='" & Dest & "' AND table_name='ledger'"))
            Finally
                RemakeStaging(conn)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ChangedCommentOnAutoIncrementColumnKeepsItAutoIncrement()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Try
                Exec(conn, "DROP DATABASE IF EXISTS schemasas; CREATE DATABASE schemasas; DROP DATABASE IF EXISTS " & Dest & "; CREATE DATABASE " & Dest & ";")
                ' The only difference is the comment on an AUTO_INCREMENT primary key. The check
                ' reads both the new comment and the auto_increment kept in the extra column.
                Exec(conn, "CREATE TABLE schemasas.barcodes (id INT NOT NULL AUTO_INCREMENT PRIMARY KEY COMMENT 'row id', code VARCHAR(20));")
                Exec(conn, "CREATE TABLE " & Dest & ".barcodes (id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, code VARCHAR(20));")
                Using CloseDialogsSoon()
                    Dim ss As New SyncShema.SyncSchema(ConnText, Dest, IO.Path.GetTempPath(), New ProgressBar, New Label)
                    Dim synced As Boolean = ss.Synchronize
                    ss.CloseConnections()
                End Using
                Assert.Equal(1L, Scalar(conn, "SELECT COUNT(*) FROM information_schema.columns WHERE table_schema='" & Dest & "' AND table_name='barcodes' AND column_name='id' AND column_comment='row id' AND extra LIKE '%auto_increment%'"))
            Finally
                RemakeStaging(conn)
            End Try
        End Using
    End Sub

    Private Shared Sub RemakeStaging(ByVal conn As MySqlConnection)
        ' Both scratch databases go first, so the next test starts from what db.sh makes.
        Exec(conn, "DROP DATABASE IF EXISTS schemasas; DROP DATABASE IF EXISTS " & Dest & ";")
        ' schemasas is the staging year that db.sh makes for a new year: made again as db.sh makes it.
        Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Climbs from the test binaries' folder to the nearest ancestor folder that holds db.sh.
        While Not IO.File.Exists(IO.Path.Combine(root.FullName, "db.sh"))
            root = root.Parent
        End While
        ' bash runs the script directly, and WaitForExit holds the test until schemasas exists
        ' again.
        Using p As Process = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(root.FullName, "db.sh")) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub
End Class
