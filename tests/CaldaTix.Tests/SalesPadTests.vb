Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' The sales pad's next bill number (104 Fetch.GenerateVoucherNumber, called by 050 salesfrm's
''' AutoGenerations): while a reservation of another pad is held, the number follows the larger
''' of the last saved bill and the reserved one, compared as numbers. A scratch year database
''' from table.sql on MariaDB 127.0.0.1:3310 (db.sh).
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SalesPadTests

    Private Const Db As String = "garretra_salespad_t"

    <Fact>
    Public Sub NextBillFollowsTheLastSavedBillWhileAnotherPadHoldsAReservation()
        NewYearDatabase(Db)
        Try
            Dim bills As New List(Of String)
            For i As Integer = 1 To 10
                bills.Add("(" & i & "," & i & ",'" & i & "'," & i & ",201,1)")
            Next
            Exec(Db, "INSERT INTO billmaster (trnasid,voucherno,bill,billno,menutype,coid) VALUES " & String.Join(",", bills) & ";" &
                     "INSERT INTO getvourcherno (trnasid,drvserial,vouchrno,billno,menutype,coid) VALUES (1,'OTHERPC','9','9',201,1);")
            Using conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                Dim gen() As String = New Fetch("defaultsas").GenerateVoucherNumber(VoucherFor.Bill, "THISPC", 201, 1, conn).Split(";"c)
                Assert.Equal("11", gen(1))
            End Using
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
