Imports MySql.Data.MySqlClient

''' <summary>
''' Journal register (Reports\JRNLREG): the journal vouchers of the period, one line per voucher
''' line with its debit and credit account (the debit flag "1" debits the main account and
''' credits the party; otherwise the other way round) and amount.
''' </summary>
Public Class xtraJournalRegister
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Journal Register", "JRNLREG", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT j.transdate AS TRNDT, j.voucherno AS VOUCHERNO, j.slip AS SLIP, t.srno AS SRNO, " &
               "IF(t.debit = '1', m.acname, p.acname) AS DR_ACCOUNT, IF(t.debit = '1', p.acname, m.acname) AS CR_ACCOUNT, t.amount AS AMT, t.remarks AS REMARKS " &
               "FROM journaltrn j INNER JOIN journaltrn_trans t ON (t.mastertransid = j.trnasid) " &
               "LEFT JOIN accountmaster m ON (m.trnasid = t.mainacid) LEFT JOIN accountmaster p ON (p.trnasid = t.partyacid) " &
               "WHERE (j.transdate BETWEEN @FRM AND @TO)" & CompanyFilter(cmd, "j.companyid") &
               JournalAccounts(cmd) &
               " ORDER BY j.transdate, j.voucherno, t.srno;"
    End Function

    ''' <summary>The lines where a chosen account stands on either side.</summary>
    Private Function JournalAccounts(ByVal cmd As MySqlCommand) As String
        Dim cond As String = AccountFilter(cmd, "t.mainacid")
        If cond.Length = 0 Then Return ""
        Dim inner As String = cond.Substring(5)
        Return " AND (" & inner & " OR " & inner.Replace("t.mainacid", "t.partyacid") & ")"
    End Function
End Class

''' <summary>
''' Day book (Reports\DAYBOOK): every posting of the general ledger in the period, by date and
''' voucher, with the menu it came from, its account, the other account and the amounts.
''' </summary>
Public Class xtraDataInspection
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Day Book", "DAYBOOK", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT g.acdate AS TRDATE, g.voucherno AS VOUCHERNO, IFNULL(mn.menudesc, '') AS MENU, a.acname AS ACCOUNT, IFNULL(r.acname, '') AS PARTICULAR, " &
               "IFNULL(g.remarks, '') AS REMARKS, g.dramount AS DRAMT, g.cramount AS CRAMT " &
               "FROM garretra g INNER JOIN accountmaster a ON (a.trnasid = g.actrnasid) LEFT JOIN accountmaster r ON (r.trnasid = g.refactrnasid) " &
               "LEFT JOIN menumaster mn ON (mn.menutype = g.menutype) " &
               "WHERE (g.billid <> -100) AND (g.acdate BETWEEN @FRM AND @TO)" & CompanyFilter(cmd, "g.companyid") & AccountFilter(cmd, "g.actrnasid") &
               " ORDER BY g.acdate, g.menutype, g.voucherno, g.trnasid;"
    End Function
End Class

''' <summary>
''' Today's balance (Reports\TODAYSBAL): the balance of each account up to the "to" date (its
''' opening and all postings up to then), as debit or credit; settled accounts are left out.
''' </summary>
Public Class xtraToDaysBalance
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Today's Balance", "TODAYSBAL", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT a.acname AS ACCOUNT, IFNULL(gp.acgpname, '') AS ACGROUP, a.cityname AS CITY, " &
               "GREATEST(SUM(g.dramount - g.cramount), 0) AS DRAMT, GREATEST(SUM(g.cramount - g.dramount), 0) AS CRAMT " &
               "FROM garretra g INNER JOIN accountmaster a ON (a.trnasid = g.actrnasid) LEFT JOIN acgroupmaster gp ON (gp.trnasid = a.actypegrpid) " &
               "WHERE ((g.billid = -100) OR (g.acdate <= @TO))" & CompanyFilter(cmd, "g.companyid") & AccountFilter(cmd, "g.actrnasid") &
               " GROUP BY g.actrnasid, a.acname, gp.acgpname, a.cityname HAVING (SUM(g.dramount - g.cramount) <> 0) ORDER BY a.acname;"
    End Function
End Class

''' <summary>
''' Account analysis year-wise (Reports\ANLYSIS_YEAR): the debit and credit of each account month
''' by month through the period.
''' </summary>
Public Class xtraACAnlysisYear
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Account Analysis Year-wise", "ANLYSIS_YEAR", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT a.acname AS ACCOUNT, DATE_FORMAT(g.acdate, '%Y-%m') AS MONTH, SUM(g.dramount) AS DR_AMT, SUM(g.cramount) AS CR_AMT, " &
               "SUM(g.dramount - g.cramount) AS BALANCE " &
               "FROM garretra g INNER JOIN accountmaster a ON (a.trnasid = g.actrnasid) " &
               "WHERE (g.billid <> -100) AND (g.acdate BETWEEN @FRM AND @TO)" & CompanyFilter(cmd, "g.companyid") & AccountFilter(cmd, "g.actrnasid") &
               " GROUP BY g.actrnasid, a.acname, DATE_FORMAT(g.acdate, '%Y-%m') ORDER BY a.acname, MONTH;"
    End Function
End Class

''' <summary>
''' Transaction analysis (Reports\TRNANLIS): the bills of the period per party and menu: how
''' many, their pieces, quantity and net amount.
''' </summary>
Public Class xtratrnanlysis
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Transaction Analysis", "TRNANLIS", True, True)
    End Sub

    Public Overloads Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal MenuTag As Object, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal UserID As Integer)
        ShowReport(parant, CompanyID, UserID, MenuTag, pRepFilePath, pFormatFile)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT a.acname AS PARTY, IFNULL(mn.menudesc, '') AS MENU, b.menutype AS MENUTYPE, COUNT(*) AS BILLS, SUM(b.tot_pcs) AS PCS, " &
               "SUM(b.tot_qty) AS QTY, SUM(b.netamount) AS NETAMT " &
               BillsOfPeriod(cmd) & " GROUP BY b.actrnasid, a.acname, b.menutype, mn.menudesc ORDER BY a.acname, b.menutype;"
    End Function
End Class
