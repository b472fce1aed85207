Imports MySql.Data.MySqlClient

''' <summary>
''' Ledger with transactions (Reports\LEDGRTRANS): for each chosen account its opening balance
''' (the opening entries, BillID -100, and everything before the period), then its postings of
''' the period from the general ledger (garretra) with the other account of each, and the running
''' balance (debit less credit) after every line.
''' </summary>
Public Class xtraLdgrTrans
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Ledger with Transactions", "LEDGRTRANS", True, True)
    End Sub

    Public Overloads Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal MenuTag As Object, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal UserID As Integer)
        ShowReport(parant, CompanyID, UserID, MenuTag, pRepFilePath, pFormatFile)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Dim cond As String = CompanyFilter(cmd, "g.companyid") & AccountFilter(cmd, "g.actrnasid")
        Return "SELECT g.actrnasid AS ACID, a.acname AS ACCOUNT, 0 AS SEQ, CAST(@FRM AS DATE) AS TRDATE, '' AS VOUCHERNO, 'OPENING BALANCE' AS PARTICULAR, '' AS REMARKS, " &
               "GREATEST(SUM(g.dramount - g.cramount), 0) AS DRAMT, GREATEST(SUM(g.cramount - g.dramount), 0) AS CRAMT " &
               "FROM garretra g INNER JOIN accountmaster a ON (a.trnasid = g.actrnasid) WHERE ((g.billid = -100) OR (g.acdate < @FRM))" & cond &
               " GROUP BY g.actrnasid, a.acname " &
               "UNION ALL SELECT g.actrnasid, a.acname, 1, g.acdate, g.voucherno, IFNULL(r.acname, ''), IFNULL(g.remarks, ''), g.dramount, g.cramount " &
               "FROM garretra g INNER JOIN accountmaster a ON (a.trnasid = g.actrnasid) LEFT JOIN accountmaster r ON (r.trnasid = g.refactrnasid) " &
               "WHERE (g.billid <> -100) AND (g.acdate BETWEEN @FRM AND @TO)" & cond &
               " ORDER BY ACCOUNT, ACID, SEQ, TRDATE, VOUCHERNO;"
    End Function

    ''' <summary>The built-in layout: the lines of each account under its name, with its debit and credit totals.</summary>
    Protected Overrides Sub LayOut(ByVal rep As DevExpress.XtraReports.UI.XtraReport, ByVal data As DataTable, ByVal lines As String())
        GARRETRA.Printer.ReportBands.AddBands(rep, data, lines, {"TRDATE", "VOUCHERNO", "PARTICULAR", "REMARKS", "DRAMT", "CRAMT", "BALANCE"}, {"DRAMT", "CRAMT"}, "ACCOUNT")
    End Sub

    ''' <summary>Adds BALANCE, the running debit-less-credit balance of each account.</summary>
    Protected Overrides Function ShapeData(ByVal data As DataTable) As DataTable
        data.Columns.Add("BALANCE", GetType(Decimal))
        Dim acid As Object = Nothing
        Dim bal As Decimal = 0
        For Each r As DataRow In data.Rows
            If Not r("ACID").Equals(acid) Then bal = 0
            acid = r("ACID")
            bal += CDec(r("DRAMT")) - CDec(r("CRAMT"))
            r("BALANCE") = bal
        Next
        Return data
    End Function
End Class
