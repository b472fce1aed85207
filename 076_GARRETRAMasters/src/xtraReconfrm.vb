''' <summary>
''' Opening reconciliation of the bank accounts, Masters > Bank > Opening Reconciliation: for each
''' bank account (accountmaster.ac_tr_type BANK, as Fetch.GetAllBanks picks them) of the company the
''' amounts that were not yet cleared by the bank when the year began: debit (deposits not yet
''' credited) and credit (cheques not yet presented). The reconciliation statement nets them
''' (reconciliation.dramt - cramt per account and company) into the opening as per the bank. Amounts
''' may not be negative; an account with both amounts zero keeps no row.
''' </summary>
Public Class xtraReconfrm
    Inherits MasterGridBase

    Private _CompanyID As Integer

    Public Sub New(ByVal databasename As String)
        BTN_DELETE.Visible = False
        GRID.AllowUserToAddRows = False
        Connect(databasename)
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal companyID As Integer)
        _CompanyID = companyID
        ShowChild(parant, "Opening Reconciliation")
    End Sub

    Protected Overrides Function LoadTable() As DataTable
        Return Query("select a.trnasid as acid,a.acname as bank,ifnull(sum(r.dramt),0) as dramt,ifnull(sum(r.cramt),0) as cramt" &
                     " from accountmaster a left join reconciliation r on (r.acid=a.trnasid) and (r.coid=@p0)" &
                     " where (a.ac_tr_type='BANK') group by a.trnasid,a.acname order by a.acname;", _CompanyID)
    End Function

    Protected Overrides Sub SetColumns()
        GRID.Columns("acid").Visible = False
        GRID.Columns("bank").HeaderText = "Bank"
        GRID.Columns("bank").ReadOnly = True
        GRID.Columns("dramt").HeaderText = "Debit (not credited by bank)"
        GRID.Columns("cramt").HeaderText = "Credit (not presented)"
    End Sub

    Protected Overrides Function SaveRow(ByVal row As DataRow) As Boolean
        Dim dr As Decimal = CDec(Val("" & row("dramt").ToString))
        Dim cr As Decimal = CDec(Val("" & row("cramt").ToString))
        If dr < 0 OrElse cr < 0 Then Return Refuse("[" & row("bank").ToString & "] Amounts may not be negative.")
        Exec("delete from reconciliation where (acid=@p0) and (coid=@p1);", row("acid"), _CompanyID)
        If dr <> 0 OrElse cr <> 0 Then
            Exec("insert into reconciliation (acid,coid,dramt,cramt) values (@p0,@p1,@p2,@p3);", row("acid"), _CompanyID, dr, cr)
        End If
        Return True
    End Function
End Class
