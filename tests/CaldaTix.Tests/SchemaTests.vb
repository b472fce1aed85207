' Loads table.sql into a freshly created scratch database through the mysql command-line client,
' then checks Fetch's menu numbering against that database and its company-nature lookup against
' defaultsas. DatabaseFile finds the script by climbing up from the test binaries' folder.
' NewYearDatabase drops and recreates the scratch database and hands back an open connection to
' it, which the caller must dispose. Each test that uses it drops the database in its own Finally.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' The year schema (105_CaldaTix/src/Database/table.sql, loaded as table.bat loads it) and the
''' defaultsas rows (defaultsas.sql, loaded by db.sh) under the code that reads them. Needs
''' MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class SchemaTests

    Private Const ScratchDb As String = "garretra_schematest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Checks each ancestor of the binaries' folder in turn, so the script is found at any depth of
    ''' build output. Reaching the file-system root without a match throws with only the file name.
    ''' </summary>
    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Creates the scratch year database and pipes table.sql into the mysql client.</summary>
    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' A connection without a database is used here, because the scratch database may not
            ' exist yet.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Standard error is read to its end before WaitForExit, so a client that writes much
            ' error text cannot block on a full pipe while the test waits for it. The text then
            ' explains a failed exit code.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    <Fact>
    Public Sub NewMenuPointsAreNumberedInTheirHeadBlockPerMenuKind()
        Dim f As New Fetch("defaultsas")
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                ' With no menu points yet, block 2 starts at 201. Once 201 is stored, the next
                ' transaction number is 202, while the inventory point 250 makes the next
                ' inventory number 251 without moving the transaction count.
                Assert.Equal(201, f.GenerateMenuType(2, Fetch.MenuForEnum.Transactions, conn))
                Exec(conn, "INSERT INTO menumaster (TrnasID,MenuType,menu_for,MenuDesc,ParantMenu) VALUES (1,201,'T','SALES','Sales');")
                ' An inventory point in the same block does not move the transaction numbering.
                Exec(conn, "INSERT INTO menumaster (TrnasID,MenuType,menu_for,MenuDesc,ParantMenu) VALUES (2,250,'I','CHALLAN','Sale Challan');")
                Assert.Equal(202, f.GenerateMenuType(2, Fetch.MenuForEnum.Transactions, conn))
                Assert.Equal(251, f.GenerateMenuType(2, Fetch.MenuForEnum.Inventories, conn))
            Finally
                ' The drop runs through the connection being tested, before Using disposes it, so
                ' the database is removed even when an assertion fails.
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CompanyNatureNamesResolveToTheirDefaultsasCodes()
        Dim f As New Fetch("defaultsas")
        ' Reads defaultsas itself rather than a scratch database. An unknown nature name yields 0
        ' rather than an error.
        Using conn As New MySqlConnection(f.GetConnectionString)
            conn.Open()
            Assert.Equal(3, f.GetCompanyNatureCode("TRADERS", conn))
            Assert.Equal(1, f.GetCompanyNatureCode("AGENCY", conn))
            Assert.Equal(0, f.GetCompanyNatureCode("NO SUCH NATURE", conn))
        End Using
    End Sub

End Class
