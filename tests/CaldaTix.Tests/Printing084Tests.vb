' Each test builds its own scratch schema through NewYearDatabase, seeds master and transaction
' rows, and calls one GetData builder. Finally drops the schema on the test's own connection
' before that connection is disposed. The stock test checks the table the builder returns. The
' barcode test reads back the XML file the builder writes under the application's Reports folder.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printing
Imports Xunit

''' <summary>
''' The printing data builders of 084 (GARRETRA.Printing.GetData): what a product stock report and
''' a barcode print are given, in a scratch year database made from table.sql. Needs MariaDB on
''' 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class Printing084Tests

    Private Const ScratchDb As String = "garretra_printing084test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Climbs parent directories from the output folder until the named database file is found,
    ''' throwing FileNotFoundException once the root is passed.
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

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' The schema script is piped to the mysql client's standard input; the client's exit code
        ' and error text decide whether the test goes on.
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
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    <Fact>
    Public Sub ProductStock_IsOpeningPlusPurchasesLessSales_ForStockItemsOfTheChosenCompanies()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                ' SILK is marked as a stock item and SERVICE is not, so only SILK may appear in
                ' the result.
                Exec(conn, "INSERT INTO itemmaster (trnasid, itemname, gpname, stock) VALUES (1, 'SILK', 'FABRIC', '1'), (2, 'SERVICE', 'OTHERS', '0');")
                Exec(conn, "INSERT INTO itemopeningmst (trnasid, itemid, companyid, oppieces, opmeters) VALUES (1, 1, 1, 50, 500);")
                ' Purchases (101-199) of 80 + 40 pieces, a sale (201-299) of 70 pieces, and rows
                ' of another company and of a non-stock item that must not count.
                Exec(conn, "INSERT INTO btrans (trnasid, itemcode, companyid, menu_type, ppcs, pqty, spcs, sqty, rate) VALUES " &
                           "(1, 1, 1, 101, 80, 800, 0, 0, 10), (2, 1, 1, 102, 40, 400, 0, 0, 12), (3, 1, 1, 201, 0, 0, 70, 700, 15), " &
                           "(4, 1, 2, 101, 500, 5000, 0, 0, 10), (5, 2, 1, 101, 9, 90, 0, 0, 1);")
                Using gd As New GetData("")
                    ' Worked through: the opening is 50 pieces, purchases of menus 101 and 102
                    ' bring 80 + 40 = 120 inward, and the sale of menu 201 takes 70 outward, so
                    ' the balance is 50 + 120 - 70 = 100. Company 2's 500 and the non-stock item's
                    ' 9 do not count.
                    Dim t As DataTable = gd.GetProductStockData(conn, GetData.PROVALUEMETHOD.AVERAGERATE, "", "1", False)
                    Assert.Equal(1, t.Rows.Count)
                    Dim r As DataRow = t.Rows(0)
                    Assert.Equal("SILK", r("PRODUCT").ToString)
                    Assert.Equal(50.0, CDbl(r("OP_PCS")))
                    Assert.Equal(120.0, CDbl(r("INWARD")))
                    Assert.Equal(70.0, CDbl(r("OUTWARD")))
                    Assert.Equal(100.0, CDbl(r("BALNCE")))

                    ' On quantity (meters) the same movements give 500 + 1200 - 700.
                    Dim q As DataTable = gd.GetProductStockData(conn, GetData.PROVALUEMETHOD.AVERAGERATE, "1", "1", True)
                    ' With the last argument True the figures are expected in meters: 500 opening
                    ' plus 800 + 400 in, less 700 out, gives 1000.
                    Assert.Equal(1000.0, CDbl(q.Rows(0)("BALNCE")))
                End Using
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ItemCodeBarcodes_AreWrittenWithTheirCompany_ToTheItemCodeBarcodeFile()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                Exec(conn, "INSERT INTO companymaster (trnasid, coname, coshtname) VALUES (1, 'ACME TEXTILES', 'ACME');")
                Exec(conn, "INSERT INTO barcodes (trnasid, billtransid, companyid, itemid) VALUES (1, 7, 1, 1), (2, 7, 1, 1), (3, 8, 1, 1);")
                ' The builder writes to this fixed file beside the application, so any stale copy
                ' is deleted first and the read-back can only see this call's output.
                Dim folder As String = My.Application.Info.DirectoryPath & "\Reports\" & "ItmCdBarCd\"
                IO.Directory.CreateDirectory(folder)
                Dim file As String = folder & "ItmCdBarCd.xml"
                If IO.File.Exists(file) Then IO.File.Delete(file)

                Dim ds As New DataSet("BARCODE")
                Using gd As New GetData("")
                    ' Asks for bill 7 only; barcode 3 belongs to bill 8 and is expected to be left
                    ' out, leaving 2 rows.
                    gd.GetRetailerBarCodeData(ds, conn, 7, GetData.BARCODE.ITEMCODEBASE)
                End Using

                Dim back As New DataSet()
                back.ReadXml(file)
                Dim t As DataTable = back.Tables("BARCODES")
                Assert.Equal(2, t.Rows.Count)
                ' Each written row is expected to carry company 1's full name in COMPANY and its
                ' short name in COSHRT, both from companymaster.
                Assert.Equal("ACME TEXTILES", t.Rows(0)("COMPANY").ToString)
                Assert.Equal("ACME", t.Rows(1)("COSHRT").ToString)
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub
End Class
