' Two facts check licence reads against the live defaultsas tables through
' CommonTests.OpenConnection. Each one starts a transaction before changing any row, asserts on
' what the library returns, and rolls back in Finally, so a failed assertion still leaves the data
' untouched.
Imports GARRETRA.License
Imports Xunit

''' <summary>
''' GARRETRA.License against defaultsas on MariaDB; each test changes rows inside a transaction
''' that is rolled back.
''' </summary>
Public Class LicenseTests

    <Fact>
    Public Sub GetBlockApp_ReturnsTheBlockFlagOfWebservices()
        Using conn = CommonTests.OpenConnection()
            CommonTests.Exec(conn, "start transaction;")
            Try
                Dim ws As New WebService
                ' With no WHERE, every webservices row gets the value, whichever row GetBlockApp
                ' reads; reading 0 and then 1 shows the result follows the column rather than a
                ' constant.
                CommonTests.Exec(conn, "update defaultsas.webservices set blc_app=0;")
                Assert.Equal(0, ws.GetBlockApp(conn))
                CommonTests.Exec(conn, "update defaultsas.webservices set blc_app=1;")
                Assert.Equal(1, ws.GetBlockApp(conn))
            Finally
                CommonTests.Exec(conn, "rollback;")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ValidateLicense_WithoutLicenceRow_IsNotActivated()
        Using conn = CommonTests.OpenConnection()
            CommonTests.Exec(conn, "start transaction;")
            Try
                ' Emptying licx inside the transaction leaves ValidateLicense with no licence row
                ' to find.
                CommonTests.Exec(conn, "delete from defaultsas.licx;")
                ' Each ByRef argument starts at a value the call must overwrite: status "?" must
                ' become "Not Activated" and copied True must become False.
                Dim status As String = "?"
                Dim balDays As Integer = -1
                Dim clientDays As Integer = 0
                Dim copied As Boolean = True
                Assert.False(New Licx().ValidateLicense(conn, status, Now.Date, balDays, clientDays, copied))
                Assert.Equal("Not Activated", status)
                Assert.False(copied)
            Finally
                CommonTests.Exec(conn, "rollback;")
            End Try
        End Using
    End Sub

End Class
