Imports MySql.Data.MySqlClient

''' <summary>
''' Carton pending (Reports\CARTON): the cartons packed in the period (productionmst) that no
''' challan has taken yet, with their item, lot, box and weights.
''' </summary>
Public Class xtraCartonPending
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Carton Pending", "CARTON", True, False)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT p.entrydate AS ENTRYDATE, p.provhno AS VOUCHERNO, p.party AS PARTY, IFNULL(i.itemname, '') AS ITEM, p.lotno AS LOTNO, p.boxno AS BOXNO, " &
               "p.colour AS COLOUR, p.denier AS DENIER, p.units AS UNITS, p.grosswt AS GROSSWT, p.tarewt AS TAREWT, p.netwt AS NETWT " &
               "FROM productionmst p LEFT JOIN itemmaster i ON (i.trnasid = p.itemid) " &
               "WHERE (p.billchlid = 0) AND (p.entrydate BETWEEN @FRM AND @TO) ORDER BY p.entrydate, p.lotno, p.boxno;"
    End Function
End Class

''' <summary>
''' Yarn production pending (Reports\YRNPRODREP): the yarn production of the period with the
''' net weight and cheeses not yet packed into cartons (productionmst of the production); fully
''' packed productions are left out.
''' </summary>
Public Class xtraYProdPending
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Yarn Production Pending", "YRNPRODREP", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT y.edate AS EDATE, y.voucher AS VOUCHER, IFNULL(a.acname, '') AS PARTY, y.shadeno AS SHADENO, y.machine AS MACHINE, " &
               "y.netwt AS PRO_NETWT, y.netwt - IFNULL(SUM(p.netwt), 0) AS BALANCE, CAST(IFNULL(y.chease, '0') AS DECIMAL(15,3)) - IFNULL(SUM(p.units), 0) AS CHEESE_BAL " &
               "FROM yarnproduction y LEFT JOIN accountmaster a ON (a.trnasid = y.partyid) LEFT JOIN productionmst p ON (p.prodid = y.trnasid) " &
               "WHERE (y.edate BETWEEN @FRM AND @TO)" & CompanyFilter(cmd, "y.companyid") & AccountFilter(cmd, "y.partyid") &
               " GROUP BY y.trnasid HAVING (BALANCE > 0) ORDER BY y.edate, y.voucher;"
    End Function
End Class

''' <summary>
''' Agency purchase orders pending: the agency purchase orders (menu 100001) of the period with
''' what each ordered (its lines in ctrans) less what purchase bills have taken against it
''' (btrans.pur_bill_id); orders fully billed are left out.
''' </summary>
Public Class xtraAGPOPending
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Agency Purchase Order Pending", "AG_PO_PENDING", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT b.billdate AS ORDERDATE, b.voucherno AS VOUCHERNO, b.bill AS ORDERNO, a.acname AS PARTY, o.ordered AS ORDERED, IFNULL(d.billed, 0) AS BILLED, " &
               "o.ordered - IFNULL(d.billed, 0) AS PENDING " &
               "FROM billmaster b INNER JOIN accountmaster a ON (a.trnasid = b.actrnasid) " &
               "INNER JOIN (SELECT billtransid, SUM(stock) AS ordered FROM ctrans GROUP BY billtransid) o ON (o.billtransid = b.trnasid) " &
               "LEFT JOIN (SELECT pur_bill_id, SUM(stock) AS billed FROM btrans GROUP BY pur_bill_id) d ON (d.pur_bill_id = b.trnasid) " &
               "WHERE (b.menutype = 100001) AND (b.billdate BETWEEN @FRM AND @TO)" & CompanyFilter(cmd, "b.coid") & AccountFilter(cmd, "b.actrnasid") &
               " AND (o.ordered - IFNULL(d.billed, 0) > 0) ORDER BY b.billdate, b.voucherno;"
    End Function
End Class

''' <summary>Item master print (Reports\ITEMMASTER): the items with their group, HSN code, unit and rates.</summary>
Public Class xtraItemMstPrint
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Item Master", "ITEMMASTER", False, False)
    End Sub

    ''' <summary>The built-in layout lists the master without totals.</summary>
    Protected Overrides Sub LayOut(ByVal rep As DevExpress.XtraReports.UI.XtraReport, ByVal data As DataTable, ByVal lines As String())
        GARRETRA.Printer.ReportBands.AddBands(rep, data, lines, Nothing, {})
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT i.trnasid AS ITEMID, i.itemname AS ITEMNAME, i.itemdesc AS ITEMDESC, i.gpname AS ITEMGROUP, i.hsncode AS HSNCODE, i.per AS UNIT, " &
               "i.itemrate AS RATE, i.itemsalerate AS SALERATE FROM itemmaster i ORDER BY i.gpname, i.itemname;"
    End Function
End Class

''' <summary>Design master print (Reports\DESIGNMASTER): the designs with their quality, rates, cut and stock.</summary>
Public Class xtraDesignMstPrint
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Design Master", "DESIGNMASTER", False, False)
    End Sub

    ''' <summary>The built-in layout lists the master without totals.</summary>
    Protected Overrides Sub LayOut(ByVal rep As DevExpress.XtraReports.UI.XtraReport, ByVal data As DataTable, ByVal lines As String())
        GARRETRA.Printer.ReportBands.AddBands(rep, data, lines, Nothing, {})
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT d.trnasid AS DESIGNID, d.design AS DESIGN, d.description AS DESCRIPTION, IFNULL(i.itemname, d.quality) AS QUALITY, d.rate AS RATE, " &
               "d.costrate AS COSTRATE, d.cut AS CUT, d.stock AS STOCK FROM designmaster d LEFT JOIN itemmaster i ON (i.trnasid = d.qualityid) ORDER BY QUALITY, d.design;"
    End Function
End Class

''' <summary>
''' Agency post register (Reports\POSTREG): the cheques posted in the period (postreg, dated yyyy/MM/dd) with the
''' party, the supplier, the cheque and the courier.
''' </summary>
Public Class xtraAGPostReg
    Inherits xtraReportWindow

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "Post Register", "POSTREG", True, True)
    End Sub

    Protected Overrides Function ReportSql(ByVal cmd As MySqlCommand) As String
        Return "SELECT r.edate AS EDATE, IFNULL(p.acname, '') AS PARTY, IFNULL(s.acname, '') AS SUPPLIER, r.chqno AS CHQNO, r.chqdt AS CHQDT, r.chqamt AS CHQAMT, " &
               "r.bank AS BANK, r.courier AS COURIER, r.courierno AS COURIERNO, r.remark AS REMARK " &
               "FROM postreg r LEFT JOIN accountmaster p ON (p.trnasid = r.partyid) LEFT JOIN accountmaster s ON (s.trnasid = r.supplierid) " &
               "WHERE (CAST(REPLACE(r.edate, '/', '-') AS DATE) BETWEEN @FRM AND @TO)" & AccountFilter(cmd, "r.partyid") &
               " ORDER BY r.trnasid;"
    End Function
End Class
