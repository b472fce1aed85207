''' <summary>
''' Agency > Check Challan with Agency Payment: scans the agency payments of the company for
''' commission that does not agree with its commission challan (billmaster menu types 2201-2299
''' linked by recdtrn_ag.BrkChlnID): commission with no challan, a challan for a payment without
''' commission, or a challan whose lines do not add up to the payment's commission. A check list
''' only; the payment itself is mended in the payment window.
''' </summary>
Public Class xtraPaymentScanner
    Inherits xtraAgCheckForm

    Public Sub New(ByVal database As String)
        MyBase.New(database, "")
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer)
        _COMPANYID = CompanyID
        ShowWindow(parant, "Check Challan with Agency Payment")
    End Sub

    Protected Overrides Function GetRows(ByVal dtFrom As Date, ByVal dtTo As Date) As DataTable
        Return Query("SELECT recdtrn_ag.TrnasID AS PAY_ID, recdtrn_ag.TransDate AS PAY_DATE, recdtrn_ag.VoucherNo AS VOUCHER, " &
                     "IFNULL(SUPP.AcName,SPACE(1)) AS SUPPLIER, IFNULL(CUST.AcName,SPACE(1)) AS CUSTOMER, recdtrn_ag.Brok AS COMMISSION, " &
                     "recdtrn_ag.BrkChlnID AS CHLN_ID, IFNULL(CH.Bill,SPACE(1)) AS CHALLAN, " &
                     "IFNULL((SELECT SUM(ctrans.amount) FROM ctrans WHERE ctrans.billtransid=CH.TrnasID),0) AS CHLN_AMT, " &
                     "CASE WHEN recdtrn_ag.Brok<>0 AND CH.TrnasID IS NULL THEN 'CHALLAN MISSING' " &
                     "WHEN recdtrn_ag.Brok=0 AND CH.TrnasID IS NOT NULL THEN 'CHALLAN WITHOUT COMMISSION' " &
                     "ELSE 'AMOUNT DIFFERS' END AS PROBLEM " &
                     "FROM recdtrn_ag LEFT JOIN billmaster CH ON (CH.TrnasID=recdtrn_ag.BrkChlnID AND CH.MenuType BETWEEN 2201 AND 2299) " &
                     "LEFT JOIN accountmaster SUPP ON (SUPP.TrnasID=recdtrn_ag.AcTransID) LEFT JOIN accountmaster CUST ON (CUST.TrnasID=recdtrn_ag.mnuAcTransID) " &
                     "WHERE (recdtrn_ag.CompanyID=@coid OR @coid=0) AND (recdtrn_ag.TransDate BETWEEN @dtfrom AND @dtto) " &
                     "HAVING PROBLEM<>'AMOUNT DIFFERS' OR ROUND(COMMISSION,2)<>ROUND(CHLN_AMT,2) " &
                     "ORDER BY recdtrn_ag.TransDate, recdtrn_ag.TrnasID;",
                     "@coid", _COMPANYID, "@dtfrom", dtFrom, "@dtto", dtTo)
    End Function

End Class
