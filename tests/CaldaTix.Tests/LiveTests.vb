' Exercises GARRETRA.Live against a local MariaDB. Each fact opens its own root connection, saves
' or creates the rows and databases it will touch, and runs Core or UpdateDatabase inside a
' CloseDialogsSoon timer so any modal dialog they raise gets dismissed. It then checks the outcome
' with plain SQL and undoes its changes in Finally. Exec and Scalar are one-command helpers that
' dispose each command. The structure test polls ProcessCompleted while pumping messages, because
' the update may still be running when UpdateDatabaseStructure returns.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Live
Imports Xunit

''' <summary>
''' GARRETRA.Live: the version record the live update keeps in defaultsas.sysparam, the databases
''' it picks for an update, and UpdateDatabase bringing defaultsas-like databases in line with the
''' staging database schemadsas. Needs MariaDB on 127.0.0.1:3310 with the defaultsas schema
''' (db.sh); scratch databases are created and dropped. Core shows message boxes here (its hidden
''' key does not open this machine's settings, so it connects with an empty password, and there is
''' no mysql client to load routines); the tests close them.
''' </summary>
<Collection("LiveMessageBoxes")>
Public Class LiveTests

    ''' <summary>
    ''' No database is named, so every query qualifies its tables with the schema, as in
    ''' defaultsas.sysparam or garretra9912.t.
    ''' </summary>
    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Scalar(ByVal conn As MySqlConnection, ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A Tick-based timer runs on the message loop, so it fires only while something pumps
    ''' messages, such as a dialog's own modal loop or Application.DoEvents; callers dispose it with
    ''' Using, which stops it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot, because closing a form changes
                               ' Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub DatabaseVersionIsStoredTrimmedUpperCaseInOneRow()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Dim saved As New DataTable
            ' The existing rows are copied first so Finally can put back exactly what was there.
            Using adp As New MySqlDataAdapter("SELECT * FROM defaultsas.sysparam WHERE parname IN ('SOFT_DBVER','SOFT_LSTUPD')", conn)
                adp.Fill(saved)
            End Using
            Try
                Using CloseDialogsSoon()
                    Dim core As New Core("defaultsas")
                    ' The second call must replace the first value instead of adding a row, and "
                    ' v2.2b " trimmed and upper-cased gives "V2.2B".
                    Assert.True(core.UpdateDatabaseUpdateInfo(" v2.1a "))
                    Assert.True(core.UpdateDatabaseUpdateInfo(" v2.2b "))
                    Assert.Equal("V2.2B", core.GetDatabaseVersion(conn))
                    ' The stored time is not fixed, so the test only rules out the fallback text.
                    Assert.NotEqual("Not available", core.GetDatabaseLastUpdatedDate(conn))
                End Using
                ' A count of one proves the two updates did not insert a second SOFT_DBVER row.
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM defaultsas.sysparam WHERE parname='SOFT_DBVER'")))
            Finally
                ' Deleting and then reinserting the saved rows restores the prior state; if none
                ' existed, saved is empty and the table stays without them.
                Exec(conn, "DELETE FROM defaultsas.sysparam WHERE parname IN ('SOFT_DBVER','SOFT_LSTUPD')")
                For Each r As DataRow In saved.Rows
                    Using cmd As New MySqlCommand("INSERT INTO defaultsas.sysparam (pardesc,parname,parvalue) VALUES (@d,@n,@v)", conn)
                        cmd.Parameters.AddWithValue("@d", r("pardesc"))
                        cmd.Parameters.AddWithValue("@n", r("parname"))
                        cmd.Parameters.AddWithValue("@v", r("parvalue"))
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UpdatableDatabasesAreDefaultsasAndTheLastThreeYears()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Try
                ' Each of these databases gets a table, while 9914 is left empty below.
                For Each y As Integer In {9912, 9913, 9915, 9916}
                    Exec(conn, "CREATE DATABASE IF NOT EXISTS garretra" & y & "; CREATE TABLE IF NOT EXISTS garretra" & y & ".t (x INT);")
                Next
                ' A database without tables is not counted.
                Exec(conn, "CREATE DATABASE IF NOT EXISTS garretra9914")
                Using CloseDialogsSoon()
                    Dim core As New Core("defaultsas")
                    Dim dbs As ArrayList = core.GetUpdatableDatabases("garretra9915")
                    ' The order expected is defaultsas, then the given database, then older years
                    ' newest first; 9916 is left out although it has a table, and 9914 is left out
                    ' for having none.
                    Assert.Equal(New Object() {"defaultsas", "garretra9915", "garretra9913", "garretra9912"}, dbs.ToArray())
                End Using
            Finally
                For Each y As Integer In {9912, 9913, 9914, 9915, 9916}
                    Exec(conn, "DROP DATABASE IF EXISTS garretra" & y)
                Next
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StructureUpdateBringsTheDatabaseToTheStagingSchema()
        Const dest As String = "defaultsas_livetest"
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Try
                ' Both databases are recreated from nothing, so leftovers from an earlier failed
                ' run cannot change the result.
                Exec(conn, "DROP DATABASE IF EXISTS schemadsas; CREATE DATABASE schemadsas; DROP DATABASE IF EXISTS " & dest & "; CREATE DATABASE " & dest & ";")
                ' The staging schema differs from dest in four ways: gstr1_json gains newcol, idt
                ' widens from 5 to 10, new_tbl adds key kb, and view v_ctin appears.
                Exec(conn, "CREATE TABLE schemadsas.gstr1_json (ctin VARCHAR(15), idt VARCHAR(10), chksum VARCHAR(64), newcol VARCHAR(10) NOT NULL DEFAULT 'x' COMMENT 'n');" &
                           "CREATE TABLE schemadsas.new_tbl (a INT NOT NULL AUTO_INCREMENT, b VARCHAR(5), PRIMARY KEY (a), KEY kb (b));" &
                           "CREATE VIEW schemadsas.v_ctin AS SELECT ctin FROM schemadsas.gstr1_json;")
                ' old_tbl exists only in dest, so the update has to remove it.
                Exec(conn, "CREATE TABLE " & dest & ".gstr1_json (ctin VARCHAR(15), idt VARCHAR(5), chksum VARCHAR(64));" &
                           "CREATE TABLE " & dest & ".old_tbl (x INT);")

                Using CloseDialogsSoon()
                    Dim upd As New UpdateDatabase(dest, IO.Path.GetTempPath(), False)
                    upd.UpdateDatabaseStructure()
                    ' The loop waits at most 60 seconds, and DoEvents lets the dialog timer and
                    ' queued UI work run between checks.
                    Dim until As Date = Now.AddSeconds(60)
                    While Not upd.ProcessCompleted AndAlso Now < until
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    End While
                    Assert.True(upd.ProcessCompleted)
                    upd.DisposeMe()
                End Using

                ' Trim strips quotes, so the check passes whether the default is reported as x or
                ' 'x'.
                Assert.Equal("x", Scalar(conn, "SELECT column_default FROM information_schema.columns WHERE table_schema='" & dest & "' AND table_name='gstr1_json' AND column_name='newcol'").ToString.Trim("'"c))
                Assert.Equal("varchar(10)", Scalar(conn, "SELECT column_type FROM information_schema.columns WHERE table_schema='" & dest & "' AND table_name='gstr1_json' AND column_name='idt'"))
                Assert.Equal(3L, CLng(Scalar(conn, "SELECT COUNT(DISTINCT index_name) FROM information_schema.statistics WHERE table_schema='" & dest & "' AND table_name='gstr1_json'")))
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM information_schema.statistics WHERE table_schema='" & dest & "' AND table_name='new_tbl' AND index_name='kb'")))
                ' old_tbl is gone because staging has no such table.
                Assert.Equal(0L, CLng(Scalar(conn, "SELECT COUNT(*) FROM information_schema.tables WHERE table_schema='" & dest & "' AND table_name='old_tbl'")))
                ' The copied view must refer to dest rather than schemadsas.
                Assert.Contains(dest, Scalar(conn, "SELECT view_definition FROM information_schema.views WHERE table_schema='" & dest & "' AND table_name='v_ctin'").ToString)
            Finally
                Exec(conn, "DROP DATABASE IF EXISTS schemadsas; DROP DATABASE IF EXISTS " & dest & ";")
            End Try
        End Using
    End Sub
End Class

''' <summary>
''' Tests whose code shows message boxes run alone: Mono's font lookup fails when two threads
''' lay out dialogs at once.
''' </summary>
<CollectionDefinition("LiveMessageBoxes", DisableParallelization:=True)>
Public Class LiveMessageBoxesCollection
End Class
