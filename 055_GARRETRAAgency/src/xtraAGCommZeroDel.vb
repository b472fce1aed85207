''' <summary>
''' Agency > Check Commission Data Errors: lists the open company's commission challans (billmaster
''' menu types 2201-2299, made from an agency payment's commission, whose id they keep in BrkChlnID,
''' and linked to it by recdtrn_ag.BrkChlnID; the sale challans of those menus are none of them)
''' whose commission is zero: no commission on the challan lines, a zero challan amount, or no
''' payment commission behind it. Deleting a ticked one removes the challan with its ctrans lines
''' and clears the payments' link to it, as the agency payment does when its commission goes to
''' zero.
''' </summary>
Public Class xtraAGCommZeroDel
    Inherits xtraAgCheckForm

    Public Sub New(ByVal database As String)
        MyBase.New(database, "Delete [Ctrl+D]")
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer)
        _COMPANYID = CompanyID
        ShowWindow(parant, "Check Commission Data Errors [zero commission]")
    End Sub

    Protected Overrides Function GetRows(ByVal dtFrom As Date, ByVal dtTo As Date) As DataTable
        Return Query("SELECT billmaster.TrnasID AS CHLN_ID, billmaster.BillDate AS CHLN_DATE, billmaster.Bill AS CHALLAN, " &
                     "IFNULL(PARTY.AcName,SPACE(1)) AS PARTY, billmaster.NetAmount AS CHLN_AMT, " &
                     "IFNULL((SELECT SUM(ctrans.amount) FROM ctrans WHERE ctrans.billtransid=billmaster.TrnasID),0) AS COMM_AMT, " &
                     "IFNULL((SELECT SUM(recdtrn_ag.brok) FROM recdtrn_ag WHERE recdtrn_ag.brkchlnid=billmaster.TrnasID),0) AS PAY_COMM " &
                     "FROM billmaster LEFT JOIN accountmaster PARTY ON (PARTY.TrnasID=billmaster.AcTrnasID) " &
                     "WHERE (billmaster.MenuType BETWEEN 2201 AND 2299) AND (billmaster.BillDate BETWEEN @dtfrom AND @dtto) " &
                     "AND (billmaster.CoID=@coid) AND ((billmaster.BrkChlnID<>0) OR billmaster.TrnasID IN (SELECT recdtrn_ag.brkchlnid FROM recdtrn_ag)) " &
                     "HAVING (COMM_AMT=0) OR (CHLN_AMT=0) OR (PAY_COMM=0) ORDER BY billmaster.BillDate, billmaster.TrnasID;",
                     "@coid", _COMPANYID, "@dtfrom", dtFrom, "@dtto", dtTo)
    End Function

    Protected Overrides Function ApplyRow(ByVal row As DataRow) As Boolean
        Dim chlnid As Integer = CInt(row("CHLN_ID"))
        Execute("DELETE FROM ctrans WHERE (billtransid=@id);", "@id", chlnid.ToString)
        Execute("UPDATE recdtrn_ag SET brkchlnid=0 WHERE (brkchlnid=@id);", "@id", chlnid)
        Return Execute("DELETE FROM billmaster WHERE (TrnasID=@id) AND (MenuType BETWEEN 2201 AND 2299);", "@id", chlnid) > 0
    End Function

    Private Sub xtraAGCommZeroDel_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.D Then BTN_SAVE.PerformClick()
    End Sub

End Class
