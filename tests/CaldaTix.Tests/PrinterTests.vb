' Exercises the printer library directly against a scratch database. NewYearDatabase recreates the
' database and loads table.sql through the mysql client, each test seeds a company and hands the
' printer a DataTable, and the Finally drops the database on the same connection. The first test
' reads back the XML written to the model's Reports folder. The second calls the private
' GetFinalReportData by reflection to check the totals it adds, and the third prints into a
' preview control and counts its pages.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printer
Imports Xunit

''' <summary>
''' The printer library (081 GARRETRA.Printer.Printer): a print model's data is laid out under the
''' company header, written as the model's XML in its Reports folder and bound to its report;
''' run without a printer (design-page method), in a scratch year database made from table.sql.
''' Needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class PrinterTests

    ''' <summary>
    ''' Every test here drops and recreates this database, and drops it again at its end.
    ''' </summary>
    Private Const ScratchDb As String = "garretra_printertest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Walks from the test binaries' folder up through each parent until the file is found under
    ''' the source database folder, so the tests run from any output depth. Past the drive root
    ''' Parent is Nothing, and the search ends with FileNotFoundException.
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
            ' The drop comes first, so a database left by an aborted run is replaced rather than
            ' reused.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' The schema is fed to the mysql command-line client on standard input.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing stdin ends the script so the client can exit. Standard error is read to its
            ' end before WaitForExit, so a full error pipe cannot leave both processes waiting on
            ' each other.
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            ' A failed load stops the test here, with the client's own error text in the message.
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' Returned open; the caller owns the connection and disposes it through Using.
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    <Fact>
    Public Sub GstrSummary_CallersRowsAreWrittenUnderTheCompanyHeader_AndPrinted()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                Exec(conn, "INSERT INTO companymaster (trnasid, coname, groupname) VALUES (3, 'ACME TEXTILES', 'ACME GROUP');")
                Dim rows As New DataTable("SUMMARY")
                rows.Columns.Add("HSN", GetType(String))
                rows.Columns.Add("TAXABLE", GetType(Double))
                rows.Rows.Add("5407", 1000.5)
                rows.Rows.Add("5208", 250.0)

                ' Company id 3 picks the header row seeded above.
                Dim prn As New Printer(conn, PRINTMODEL.GSTR1SUM, 0, 0, 3)
                prn.ReportParamDataTable = rows
                Assert.True(prn.ReportPrint(Nothing, PrintMethod.DesignPage))

                ' The model's own folder and file; each row carries the company header before its
                ' own columns.
                Dim xml As String = My.Application.Info.DirectoryPath & "\Reports\GSTR1SUM" & "\GSTR1SUM.xml"
                Dim ds As New DataSet()
                ds.ReadXml(xml)
                Dim t As DataTable = ds.Tables("GSTR1SUM")
                Assert.Equal(2, t.Rows.Count)
                Assert.Equal("CO_NAME", t.Columns(0).ColumnName)
                Assert.True(t.Columns.IndexOf("CO_NAME") < t.Columns.IndexOf("HSN"))
                Assert.Equal({"ACME TEXTILES", "ACME TEXTILES"}, {t.Rows(0)("CO_NAME").ToString, t.Rows(1)("CO_NAME").ToString})
                Assert.Equal({"5407", "5208"}, {t.Rows(0)("HSN").ToString, t.Rows(1)("HSN").ToString})
                ' The fraction of 1000.5 survives the round trip through the XML.
                Assert.Equal(1000.5, CDbl(t.Rows(0)("TAXABLE")))
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Ledger with totals and balance: the running debit total and the book's debit and credit
    ''' totals keep the paise, as the running credit total does.
    ''' </summary>
    <Fact>
    Public Sub LedgerWithTotals_DebitTotalsKeepThePaise()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                Exec(conn, "INSERT INTO companymaster (trnasid, coname) VALUES (3, 'ACME TEXTILES');")
                Dim rows As New DataTable("LEDGER")
                rows.Columns.Add("BOOKID", GetType(Integer))
                rows.Columns.Add("COM_ID", GetType(Integer))
                rows.Columns.Add("BNO", GetType(String))
                rows.Columns.Add("DR", GetType(Double))
                rows.Columns.Add("CR", GetType(Double))
                rows.Rows.Add(7, 3, "1", 100.25, 0)
                rows.Rows.Add(7, 3, "2", 0, 40.5)
                Dim prn As New Printer(conn, PRINTMODEL.LEDGER_WITH_TOTAL_AND_BALANCE, 0, 0, 3)
                ' The private method is invoked by reflection with the rows and a table name, and
                ' its returned table is checked directly.
                Dim t As DataTable = CType(GetType(Printer).GetMethod("GetFinalReportData", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(prn, {rows, "LEDGER"}), DataTable)
                Assert.Equal(2, t.Rows.Count)
                ' Row 1 holds the totals after both rows: debit 100.25 + 0 and credit 0 + 40.5,
                ' with the paise kept.
                Assert.Equal(100.25, CDbl(t.Rows(1)("TOT_DR")))
                Assert.Equal(40.5, CDbl(t.Rows(1)("TOT_CR")))
                Assert.Equal(100.25, CDbl(t.Rows(1)("ACTUAL_DR")))
                Assert.Equal(40.5, CDbl(t.Rows(1)("ACTUAL_CR")))
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Preview_ShowsTheBoundReportsPagesInThePreviewControl()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                Exec(conn, "INSERT INTO companymaster (trnasid, coname) VALUES (3, 'ACME TEXTILES');")
                Dim rows As New DataTable("SUMMARY")
                rows.Columns.Add("HSN", GetType(String))
                rows.Rows.Add("5407")
                Using preview As New GARRETRAPreviewCtrl()
                    Dim prn As New Printer(conn, PRINTMODEL.GSTR1SUM, 0, 0, 3)
                    prn.ReportParamDataTable = rows
                    Assert.True(prn.ReportPrint(Nothing, PrintMethod.PrintPreview, preview))
                    ' PRINTCTRL is read by reflection with both public and non-public flags, so
                    ' the lookup finds it however it is declared.
                    Dim ctrl = CType(GetType(GARRETRAPreviewCtrl).GetProperty("PRINTCTRL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(preview), DevExpress.XtraPrinting.Control.PrintControl)
                    ' At least one rendered page shows the report was bound and laid out in the
                    ' control.
                    Assert.True(ctrl.PrintingSystem.Pages.Count >= 1)
                End Using
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub
End Class
