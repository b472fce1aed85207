' Tests that the privilege checker reads user rights as they are stored. Each test opens one
' connection and calls AddUser, which starts a transaction and inserts a user plus any usersub
' rows. A Privileges instance then queries over that same connection, so it sees the uncommitted
' rows. The Finally block rolls everything back, so the fixed ids can be reused by the next test.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Users
Imports Xunit

''' <summary>
''' GARRETRA.Users.Privileges: the rights the user manager saves in defaultsas.usersub, as the
''' forms ask for them. Needs MariaDB on 127.0.0.1:3310 with the defaultsas schema (db.sh); each
''' test works inside a transaction it rolls back.
''' </summary>
Public Class UsersTests

    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;database=defaultsas;SslMode=none"
    ''' <summary>
    ''' Every test inserts this same uid, which only works because each test's rows are rolled back
    ''' before the next one runs.
    ''' </summary>
    Private Const UserID As Integer = 9901

    ''' <summary>
    ''' Runs a statement and discards any result; it also sends the transaction control statements.
    ''' </summary>
    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Adds the user with rows (trtype, keyid, addnew, edit, remove) in an open transaction.</summary>
    Private Shared Sub AddUser(ByVal conn As MySqlConnection, ByVal utype As String, ParamArray rows As Object()())
        ' The transaction belongs to this connection, so Privileges must be given the same conn to
        ' see these rows.
        Exec(conn, "START TRANSACTION")
        Exec(conn, "INSERT INTO usermster (uid,uname,ulogname,utype) VALUES (" & UserID & ",'T','t','" & utype & "')")
        ' Row ids count up from here, so the first row gets 990101, the second 990102, and so on.
        Dim id As Integer = 990100
        For Each r As Object() In rows
            id += 1
            ' Each row must hold five values in the order trtype, keyid, addnew, edit, remove;
            ' only trtype is quoted, the rest go in as raw numbers.
            Exec(conn, String.Format("INSERT INTO usersub (trnasid,uid,trtype,keyid,addnew,edit,remove) VALUES ({0},{1},'{2}',{3},{4},{5},{6})", id, UserID, r(0), r(1), r(2), r(3), r(4)))
        Next
    End Sub

    <Fact>
    Public Sub OperatorHoldsOnlyTheStandardRightsSavedForHim()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            ' Row -9 has only addnew set, while row -11 has every flag at zero.
            AddUser(conn, "OPERATORS", New Object() {"OTHR", -9, 1, 0, 0}, New Object() {"OTHR", -11, 0, 0, 0})
            Try
                Using p As New Privileges
                    Assert.False(p.IsThisAdmin(UserID, conn))
                    ' Every report form's name reads the "Reports [All]" box (-9).
                    Assert.True(p.GetStandardPrivilege(UserID, Privileges.StdPrivilegesTypeEnum.ReportAccess, conn))
                    Assert.True(p.GetStandardPrivilege(UserID, Privileges.StdPrivilegesTypeEnum.StockReport, conn))
                    Assert.False(p.GetStandardPrivilege(UserID, Privileges.StdPrivilegesTypeEnum.TrialBalance, conn))
                    ' No row at all: no right.
                    Assert.False(p.GetStandardPrivilege(UserID, Privileges.StdPrivilegesTypeEnum.spSaleRatePriceChange, conn))
                End Using
            Finally
                ' Runs even when an assertion fails, removing the user and its rows.
                Exec(conn, "ROLLBACK")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AdministratorHoldsEveryRightWithoutRows()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            ' No rows are passed, so every right asserted below can come only from the user's
            ' type.
            AddUser(conn, "administrators")
            Try
                Using p As New Privileges
                    Assert.True(p.IsThisAdmin(UserID, conn))
                    Assert.True(p.GetStandardPrivilege(UserID, Privileges.StdPrivilegesTypeEnum.Tally, conn))
                    Assert.True(p.GetMenuPrivilege(UserID, 12, Privileges.ModeEnum.DeleteMode, conn))
                End Using
            Finally
                Exec(conn, "ROLLBACK")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MenuRightReadsTheColumnOfTheMode()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            ' Menu 12 has addnew and remove set; menu 13 has only edit set. The asserts below pin
            ' which column each mode reads.
            AddUser(conn, "OPERATORS", New Object() {"MENU", 12, 1, 0, 1}, New Object() {"MENU", 13, 0, 1, 0})
            Try
                Using p As New Privileges
                    Assert.True(p.GetMenuPrivilege(UserID, 12, Privileges.ModeEnum.Save, conn))
                    Assert.False(p.GetMenuPrivilege(UserID, 12, Privileges.ModeEnum.Update, conn))
                    Assert.True(p.GetMenuPrivilege(UserID, 12, Privileges.ModeEnum.ViewOnly, conn))
                    Assert.True(p.GetMenuPrivilege(UserID, 13, Privileges.ModeEnum.Modify, conn))
                    Assert.False(p.GetMenuPrivilege(UserID, 13, Privileges.ModeEnum.Insert, conn))
                End Using
            Finally
                Exec(conn, "ROLLBACK")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AllowedCompaniesAreTheCheckedOnesAsAnInList()
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            ' Companies 4, 3 and 2 have addnew 1, 0 and 1, and a MENU row is also checked. The
            ' expected "2,4" keeps only checked COMP rows, in ascending order, joined by commas.
            AddUser(conn, "AUDITOR", New Object() {"COMP", 4, 1, 0, 0}, New Object() {"COMP", 3, 0, 0, 0}, New Object() {"COMP", 2, 1, 0, 0}, New Object() {"MENU", 5, 1, 0, 0})
            Try
                Using p As New Privileges
                    Assert.Equal("2,4", p.GetCompanyAllowedIDsOfUser(UserID, conn))
                End Using
            Finally
                Exec(conn, "ROLLBACK")
            End Try
        End Using
    End Sub
End Class
