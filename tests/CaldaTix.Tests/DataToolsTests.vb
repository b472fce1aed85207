Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The data tools of 063 against a scratch year database loaded from table.sql: the broker-code
''' repair lists the sale bills whose broker code names no account. Needs MariaDB on
''' 127.0.0.1:3310 and the mysql client.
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
End Class
