Imports Xunit

''' <summary>
''' The GST register report (081 repGSTREGISTER), as the printer fills it (Printer.PrintData: a DataSet
''' "GST_REG" as its DataSource): its detail rows show the bills and its total row sums the
''' taxable amounts of the rows it was given.
''' </summary>
Public Class ReportSummaryTests

    <Fact>
    Public Sub GstRegisterTotalsTheTaxableAmountsOfItsRows()
        Dim ds As New DataSet("GST_REG")
        Dim t As DataTable = ds.Tables.Add("GST_REG")
        For Each c In {"BDT", "BNO", "BOOK_NAME", "CO_ADD_JOINED", "CO_NAME", "PARTY_GSTIN", "PARTY_GST_TYPE", "PARTY_NAME", "REP_PERIOD", "_TOTAL"}
            t.Columns.Add(c, If(c = "BDT", GetType(Date), GetType(String)))
        Next
        For Each c In {"TAMT", "I_01_AMT", "I_5_AMT", "I_12_AMT", "I_18_AMT", "I_28_AMT", "C_2_5_AMT", "C_6_AMT", "C_9_AMT", "C_14_AMT", "S_2_5_AMT", "S_6_AMT", "S_9_AMT", "S_14_AMT"}
            t.Columns.Add(c, GetType(Double))
        Next
        Dim r1 = t.NewRow() : r1("BDT") = #4/2/2024# : r1("BNO") = "S-101" : r1("TAMT") = 100.5 : t.Rows.Add(r1)
        Dim r2 = t.NewRow() : r2("BDT") = #4/3/2024# : r2("BNO") = "S-102" : r2("TAMT") = 200.25 : t.Rows.Add(r2)

        ' The report class is the printer part's own (Friend): made by name, as the printer makes it.
        Dim repType As Type = GetType(GARRETRA.Printer.Printer).Assembly.GetType("GARRETRA.Printer.repGSTREGISTER")
        Using rep As DevExpress.XtraReports.UI.XtraReport = CType(Activator.CreateInstance(repType, True), DevExpress.XtraReports.UI.XtraReport)
            rep.DataSource = ds
            rep.CreateDocument()
            Dim texts As List(Of String) = rep.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
            Assert.Contains("S-101", texts)
            Assert.Contains("S-102", texts)
            Assert.Contains("300.75", texts)
        End Using
    End Sub

    <Fact>
    Public Sub GstRegisterReportTotal_SumsTheRowsOfEveryPage()
        ' Two books of 150 bills of 1.00 each: their group totals are 150.00, and the report
        ' footer's REPORT TOTAL row is 300.00 whatever page the last bill falls on.
        Dim ds As New DataSet("GST_REG")
        Dim t As DataTable = ds.Tables.Add("GST_REG")
        For Each c In {"BDT", "BNO", "BOOK_HEADER", "BOOK_NAME", "CO_ADD_JOINED", "CO_NAME", "PARTY_GSTIN", "PARTY_GST_TYPE", "PARTY_HEADER", "PARTY_NAME", "REP_PERIOD", "_TOTAL"}
            t.Columns.Add(c, If(c = "BDT", GetType(Date), GetType(String)))
        Next
        For Each c In {"TAMT", "I_01_AMT", "I_5_AMT", "I_12_AMT", "I_18_AMT", "I_28_AMT", "C_2_5_AMT", "C_6_AMT", "C_9_AMT", "C_14_AMT", "S_2_5_AMT", "S_6_AMT", "S_9_AMT", "S_14_AMT"}
            t.Columns.Add(c, GetType(Double))
        Next
        For i As Integer = 1 To 300
            Dim r = t.NewRow()
            r("BDT") = #4/2/2024# : r("BNO") = "S-" & i : r("BOOK_HEADER") = If(i <= 150, "SALES A", "SALES B") : r("TAMT") = 1.0
            t.Rows.Add(r)
        Next

        Dim repType As Type = GetType(GARRETRA.Printer.Printer).Assembly.GetType("GARRETRA.Printer.repGSTREGISTER")
        Using rep As DevExpress.XtraReports.UI.XtraReport = CType(Activator.CreateInstance(repType, True), DevExpress.XtraReports.UI.XtraReport)
            rep.DataSource = ds
            rep.CreateDocument()
            Dim pages As List(Of DevExpress.XtraPrinting.Page) = rep.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().ToList()
            Assert.True(pages.Count > 1, "the 300 bills fit on one page")
            Dim texts As List(Of String) = pages.SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
            Assert.Contains("REPORT TOTAL", texts)
            Assert.Contains("300.00", texts)
        End Using
    End Sub

End Class
