Imports MySql.Data.MySqlClient

''' <summary>
''' GST register (Reports\GST_REG): the taxable bills of the period with the party's GSTIN, the
''' taxable value, central, state and integrated tax, cess and the bill amount.
''' </summary>
Public Class xtraGSTRegister
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "GST Register", "GST_REG", True, True)
    End Sub

    Public Overloads Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Object, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal AcYear As String)
        _ACYEAR = AcYear
        ShowReport(parant, CompanyID, UserID, MenuTag, pRepFilePath, pFormatFile)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT b.billdate AS BILLDATE, b.bill AS BILLNO, b.voucherno AS VOUCHERNO, IFNULL(mn.menudesc, '') AS MENU, a.acname AS PARTY, IFNULL(a.acexiseno, '') AS GSTIN, " &
               "b.taxble_amt AS TAXABLE, b.cgst_amt AS CGST, b.sgst_amt AS SGST, b.igst_amt AS IGST, b.gst_cess AS CESS, b.netamount AS NETAMT " &
               BillsOfPeriod(cmd) & " AND ((b.taxble_amt <> 0) OR (b.cgst_amt + b.sgst_amt + b.igst_amt <> 0)) ORDER BY b.billdate, b.menutype, b.voucherno;"
    End Function
End Class

''' <summary>
''' Old VAT forms: the bills of the period with VAT, summed per menu and VAT rate (bills,
''' taxable value and the tax at that rate).
''' </summary>
Public Class xtraVatForms
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "VAT Forms", "VATFORMS", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT IFNULL(mn.menudesc, '') AS MENU, b.menutype AS MENUTYPE, b.taxperc AS VATPERC, COUNT(*) AS BILLS, SUM(b.taxble_amt) AS TAXABLE, " &
               "ROUND(SUM(b.taxble_amt * b.taxperc / 100), 2) AS VATAMT " &
               BillsOfPeriod(cmd) & " AND (b.taxperc <> 0) GROUP BY b.menutype, mn.menudesc, b.taxperc ORDER BY b.menutype, b.taxperc;"
    End Function
End Class

''' <summary>
''' Grey reports: the grey purchase bills (menus 1100-1199 and 4101-4199) of the period with
''' their party, pieces, quantity and amount.
''' </summary>
Public Class xtraGray
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Grey Reports", "GREYPUNCHIT", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT b.billdate AS BILLDATE, b.bill AS BILLNO, b.voucherno AS VOUCHERNO, IFNULL(mn.menudesc, '') AS MENU, a.acname AS PARTY, " &
               "b.tot_pcs AS PCS, b.tot_qty AS QTY, b.netamount AS NETAMT " &
               BillsOfPeriod(cmd) & " AND ((b.menutype BETWEEN 1100 AND 1199) OR (b.menutype BETWEEN 4101 AND 4199)) ORDER BY b.billdate, b.voucherno;"
    End Function
End Class

''' <summary>
''' Purchase pieces against sale: per item, the pieces and quantity bought (purchase menus
''' 100-199) and sold (sale menus 200-299) in the period, and what is left.
''' </summary>
Public Class frmPurSaleCompare
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Purchase Pieces vs Sale", "PURSALECOMP", True, True)
    End Sub

    Public Sub XtraShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        ShowReport(parant, CompanyID, UserID, 0, "", "")
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT IFNULL(i.itemname, '') AS ITEM, " &
               "SUM(IF(b.menutype BETWEEN 100 AND 199, t.pcs, 0)) AS PUR_PCS, SUM(IF(b.menutype BETWEEN 100 AND 199, t.qty, 0)) AS PUR_QTY, " &
               "SUM(IF(b.menutype BETWEEN 200 AND 299, t.pcs, 0)) AS SALE_PCS, SUM(IF(b.menutype BETWEEN 200 AND 299, t.qty, 0)) AS SALE_QTY, " &
               "SUM(IF(b.menutype BETWEEN 100 AND 199, t.pcs, -t.pcs)) AS BAL_PCS " &
               "FROM btrans t INNER JOIN billmaster b ON (b.trnasid = t.billtransid) LEFT JOIN itemmaster i ON (i.trnasid = t.itemcode) " &
               "WHERE (b.billdate BETWEEN @FRM AND @TO) AND ((b.menutype BETWEEN 100 AND 199) OR (b.menutype BETWEEN 200 AND 299))" &
               CompanyFilter(cmd, "b.coid") & AccountFilter(cmd, "b.actrnasid") & " GROUP BY t.itemcode, i.itemname ORDER BY i.itemname;"
    End Function
End Class

''' <summary>
''' Retailer profit: per item, the sale value of the bill lines of the sale menus (200-299) in
''' the period against their cost at the purchase rate (the line's, else the item master's purchase
''' rate, which the retail sale does not write on its lines), and the profit.
''' </summary>
Public Class retl_profit
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Retail Profit", "RETLPROFIT", True, False)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT IFNULL(i.itemname, '') AS ITEM, SUM(t.qty) AS QTY, SUM(t.amount) AS SALEAMT, SUM(t.qty * IF(t.prate <> 0, t.prate, IFNULL(i.itemrate, 0))) AS COST, " &
               "SUM(t.amount - t.qty * IF(t.prate <> 0, t.prate, IFNULL(i.itemrate, 0))) AS PROFIT " &
               "FROM btrans t INNER JOIN billmaster b ON (b.trnasid = t.billtransid) LEFT JOIN itemmaster i ON (i.trnasid = t.itemcode) " &
               "WHERE (b.billdate BETWEEN @FRM AND @TO) AND (b.menutype BETWEEN 200 AND 299)" & CompanyFilter(cmd, "b.coid") &
               " GROUP BY t.itemcode, i.itemname ORDER BY i.itemname;"
    End Function
End Class
