Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The data tools of 063 against a scratch year database loaded from table.sql: the broker-code
''' repair lists the sale bills whose broker code names no account; backup and restore carry a
''' year database through mysqldump and mysql; the server connection of GARRETRA.Core reads the
''' key as it is written. Needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DataToolsTests

    Private Const ScratchDb As String = "garretra_datatoolstest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = "")
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Sub NewYearDatabase()
        Exec("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
    End Sub

    <Fact>
    Public Sub BrokerRepairListsEachMissingSaleBrokerCodeOnce()
        NewYearDatabase()
        Try
            ' Code 55 (two sale bills) names no account, code 6 is a broker; code 77 is on a
            ' purchase bill only.
            Exec("INSERT INTO accountmaster (trnasid, acname) VALUES (3,'ASHA TEXTILES'), (6,'RAMESH BROKER');" &
                 "INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, AcTrnasID, Bill, BillDate, BrokerCode) VALUES " &
                 "(1,'1',1,201,3,'S1','2026-05-01',55), (2,'2',1,201,3,'S2','2026-05-02',55), (3,'3',1,201,3,'S3','2026-05-03',6), (4,'1',1,101,3,'P1','2026-05-03',77);", ScratchDb)
            Using f As New GARRETRA.Data.updbillbroker(ScratchDb)
                f.GetType.GetMethod("SetGrd", Flags).Invoke(f, Nothing)
                Assert.True(CBool(f.GetType.GetMethod("GetMissingEntries", Flags).Invoke(f, Nothing)))
                Dim flx As C1.Win.C1FlexGrid.C1FlexGrid = CType(f.GetType.GetProperty("flx", Flags).GetValue(f), C1.Win.C1FlexGrid.C1FlexGrid)
                Assert.Equal(2, flx.Rows.Count)
                Assert.Equal(55.0, Val(flx.GetDataDisplay(1, 10)))
                Assert.Equal("ASHA TEXTILES", flx.GetDataDisplay(1, 5))
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & ScratchDb)
        End Try
    End Sub
    <Fact>
    Public Sub BackupThenRestoreBringsTheYearDatabaseBack()
        Const db As String = "garretra_datatools_bk"
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), db)
        IO.Directory.CreateDirectory(folder)
        MiscDb.NewYearDatabase(db)
        Dim appPath As String = ""
        Try
            Using Masters074Tests.CloseDialogsSoon()
                MiscDb.Exec(db, "INSERT INTO accountmaster (trnasid, acname) VALUES (3,'ASHA TEXTILES');")
                ' Backup: mysqldump through the shell into a temp file, encrypted into the folder.
                Using f As New GARRETRA.Data.xtraBackUp("2071-2072")
                    MiscDb.Run(f, "SetCrl")
                    CType(MiscDb.Member(f, "TXT_MLOC"), Control).Text = folder
                    Assert.True(CBool(MiscDb.Run(f, "CreateBackup", db, "2071-2072")))
                    ' A dump that fails (no such database) is no backup.
                    Assert.False(CBool(MiscDb.Run(f, "CreateBackup", "garretra_datatools_none", "2071-2072")))
                End Using
                Dim file As String = IO.Directory.GetFiles(folder, db & "_*_3310.sbkup").Single()
                Assert.DoesNotContain("ASHA TEXTILES", IO.File.ReadAllText(file))
                MiscDb.Exec(db, "DELETE FROM accountmaster;")
                ' Restore as btn_restore_Click does after its Yes: decrypt beside the program, feed to mysql.
                Dim r As New GARRETRA.Data.restorefrm()
                Assert.True(CBool(MiscDb.Run(r, "GetDatabases")))
                CType(MiscDb.Member(r, "cmb_dbs"), Control).Text = db
                appPath = CStr(MiscDb.Member(r, "APP_PATH"))
                Using xf As New GARRETRA.Core.CryptFile()
                    xf.DecryptFile(file, "sbaks.sql", appPath)
                End Using
                Assert.True(CBool(MiscDb.Run(r, "DoDump", appPath & "sbaks.sql")))
                Assert.Equal("ASHA TEXTILES", MiscDb.Rows(db, "SELECT acname FROM accountmaster").Rows(0)(0))
                ' Nor is a restore whose mysql fails (a dump that names no table of the database).
                IO.File.WriteAllText(appPath & "sbaks.sql", "INSERT INTO no_such_table VALUES (1);")
                Assert.False(CBool(MiscDb.Run(r, "DoDump", appPath & "sbaks.sql")))
            End Using
        Finally
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & db)
            IO.Directory.Delete(folder, True)
            If appPath <> "" Then IO.File.Delete(appPath & "sbaks.sql")
        End Try
    End Sub

    <Fact>
    Public Sub TheMachineOfTheDatabaseServerIsTheServerWithoutAKeyBox()
        ' Backup and Restore open only where Server says this is the server: the key of
        ' server.garretra decrypts without a box, and the basedir decides where there is no
        ' service list.
        Dim shown As New List(Of String)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Modal Then shown.Add(f.Text) : f.Close()
                                   Next
                               End Sub
            t.Start()
            Using s As New GARRETRA.Core.Server("defaultsas")
                Assert.True(s.IsthisServer)
            End Using
        End Using
        Assert.Empty(shown)
    End Sub
End Class
