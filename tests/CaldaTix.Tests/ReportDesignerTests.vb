Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The report designer's register job (046): DirectReport reads the rows of a query, writes them
''' into an SlReport grid and adds the total lines the columns' summary options ask for. Runs on a
''' scratch database in MariaDB on 127.0.0.1:3310 (dropped afterwards).
''' </summary>
Public Class ReportDesignerTests

    Private Const ScratchDb As String = "garretra_rdtest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String, ParamArray aValues As Object())
        Using cmd As New MySqlCommand(sql, conn)
            For i As Integer = 0 To aValues.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, aValues(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A company with two decimals and the rows (party, amount) of a register.</summary>
    Private Shared Function NewScratch(ByVal aRows As Object()()) As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Exec(conn, "CREATE TABLE companymaster (TrnasID INT, decimals INT); CREATE TABLE rpt (PARTY VARCHAR(20), AMOUNT DECIMAL(12,2));")
        Exec(conn, "INSERT INTO companymaster VALUES (@p0, @p1)", 1, 2)
        For Each aRow In aRows
            Exec(conn, "INSERT INTO rpt VALUES (@p0, @p1)", aRow(0), aRow(1))
        Next
        Return conn
    End Function

    Private Shared Sub DropScratch(ByVal conn As MySqlConnection)
        conn.Close()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb)
        End Using
    End Sub

    ''' <summary>Field errors are reported in a modal box: closed here so a failure fails the test instead of hanging.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' An SlReport with PARTY, AMOUNT (sum), AVGAMT (average) and CNT (count) columns, and the
    ''' DirectReport that SlReport.LoadReport makes for it, reading the cursor of cSql. (LoadReport
    ''' itself takes its cursor from the program's SQL Server connection, so the cursor is given here.)
    ''' </summary>
    Private Shared Function NewJob(ByVal conn As MySqlConnection, ByVal cSql As String, ByRef oReport As ReportDesignerIxvezo.SlReport) As ReportDesignerIxvezo.DirectReport
        oReport = New ReportDesignerIxvezo.SlReport(ScratchDb, 1, conn)
        oReport.AddColumn("PARTY", "PARTY", "C", 20)
        oReport.AddColumn("AMOUNT", "AMOUNT", "N", 12, "0.00", True, MIVOTOR.Class1.SummaryOption.Summation)
        oReport.AddColumn("AVGAMT", "AVGAMT", "N", 12, "0.00", True, MIVOTOR.Class1.SummaryOption.Average)
        oReport.AddColumn("CNT", "CNT", "C", 5, "", True, MIVOTOR.Class1.SummaryOption.COUNT)
        Dim oJob As New ReportDesignerIxvezo.DirectReport
        oJob.oGrid = oReport.oGrid
        oJob.nTotCol = oReport.nTotCol
        oJob.aColInfo = CType(GetType(ReportDesignerIxvezo.SlReport).GetField("aColInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oReport), String()())
        oJob.ReportObject = oReport
        SetField(oJob, "oReportCursor", New MIVOTOR.sqlCursor(cSql, conn))
        SetField(oJob, "opBar", New MIVOTOR.FrmOpBar)
        Return oJob
    End Function

    ''' <summary>The values written in bold (the total lines) into a column, top to bottom.</summary>
    Private Shared Function TotalsOf(ByVal oReport As ReportDesignerIxvezo.SlReport, ByVal cCol As String) As List(Of Decimal)
        Dim aTotals As New List(Of Decimal)
        For Each oRow In oReport.oGrid.DataRows
            Dim oCell = oRow.Cells(cCol)
            If oCell.Font IsNot Nothing AndAlso oCell.Font.Bold Then aTotals.Add(CDec(oCell.Value))
        Next
        Return aTotals
    End Function

    Private Const RowsSql As String = "SELECT PARTY, AMOUNT, AMOUNT AS AVGAMT, PARTY AS CNT FROM rpt ORDER BY PARTY, AMOUNT"

    <Fact>
    Public Sub FlatRegisterListsEveryRowThenSumAverageAndCount()
        Dim conn = NewScratch({New Object() {"A", 10D}, New Object() {"A", 20D}, New Object() {"B", 30D}})
        Dim t = CloseDialogsSoon()
        Try
            Dim oReport As ReportDesignerIxvezo.SlReport = Nothing
            Dim oJob = NewJob(conn, RowsSql, oReport)
            oJob.GenerateSimpleRegister()

            ' Three data rows, then the total line.
            Assert.Equal(4, oReport.oGrid.DataRows.Count)
            Assert.Equal(20D, CDec(oReport.oGrid.DataRows(1).Cells("AMOUNT").Value))
            Assert.Equal({60D}, TotalsOf(oReport, "AMOUNT"))
            Assert.Equal({20D}, TotalsOf(oReport, "AVGAMT"))
            Assert.Equal({3D}, TotalsOf(oReport, "CNT"))
        Finally
            t.Stop()
            DropScratch(conn)
        End Try
    End Sub

    <Fact>
    Public Sub EmptyRegisterGivesZeroGrandTotals()
        Dim conn = NewScratch({})
        Dim t = CloseDialogsSoon()
        Try
            Dim oReport As ReportDesignerIxvezo.SlReport = Nothing
            Dim oJob = NewJob(conn, RowsSql, oReport)
            oJob.GenerateSimpleRegister()

            ' No data rows, only the total line: every total reads 0.
            Assert.Equal(1, oReport.oGrid.DataRows.Count)
            For Each cCol In {"AMOUNT", "AVGAMT", "CNT"}
                Assert.Equal("0", Convert.ToString(oReport.oGrid.DataRows(0).Cells(cCol).Value))
            Next
        Finally
            t.Stop()
            DropScratch(conn)
        End Try
    End Sub

    <Fact>
    Public Sub GroupedRegisterGivesASubtotalPerPartyThenTheGrandTotalAndGroupsTheGrid()
        Dim conn = NewScratch({New Object() {"A", 10D}, New Object() {"A", 20D}, New Object() {"B", 5D}})
        Dim t = CloseDialogsSoon()
        Try
            Dim oReport As ReportDesignerIxvezo.SlReport = Nothing
            Dim oJob = NewJob(conn, RowsSql, oReport)
            oReport.AddGroup("PARTY", "PARTY")
            oJob.aGroup = CType(GetType(ReportDesignerIxvezo.SlReport).GetField("aGroup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).GetValue(oReport), String()())
            oJob.GenerateFirstGroupReport()

            Assert.Equal({30D, 5D, 35D}, TotalsOf(oReport, "AMOUNT"))
            Assert.Equal({15D, 5D, 35D / 3D}.Select(Function(d) Math.Round(d, 10)).ToArray(), TotalsOf(oReport, "AVGAMT").Select(Function(d) Math.Round(d, 10)).ToArray())
            Assert.Equal({2D, 1D, 3D}, TotalsOf(oReport, "CNT"))
            ' The grouping column is grouped on and hidden.
            Assert.Equal({"A", "B"}, oReport.oGrid.Groups.Select(Function(g) g.Title).ToArray())
            Assert.False(oReport.oGrid.Columns("PARTY").Visible)
        Finally
            t.Stop()
            DropScratch(conn)
        End Try
    End Sub

End Class
