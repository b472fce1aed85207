Namespace Global.GARRETRA.Accounts

    ''' <summary>
    ''' Verifier: the postings of the company in the year's books (garretra) with their Verified
    ''' mark, the same accheck flag the ledger toggles per entry, for the person who checks the books
    ''' to tick a whole run at once. "Not verified only" hides the ticked ones; Save writes the
    ''' changed marks. The entries themselves are not changed here.
    ''' </summary>
    Public Class frmVerfication
        Inherits GARRETRA.Masters.MasterGridBase

        Private ReadOnly _CompanyID As Integer
        Private ReadOnly _ACYear As String
        Private WithEvents CHK_PENDING As New CheckBox With {.Text = "Not verified only", .AutoSize = True}

        Public Sub New(ByVal databasename As String, ByVal companyID As Integer, ByVal acYear As String)
            _CompanyID = companyID
            _ACYear = acYear
            PNL_TOP.Controls.Add(CHK_PENDING)
            BTN_DELETE.Visible = False
            GRID.AllowUserToAddRows = False
            Connect(databasename)
        End Sub

        Public Sub ShowMeNow(ByVal parant As Form)
            ShowChild(parant, "Verifier " & _ACYear)
        End Sub

        Protected Overrides Function LoadTable() As DataTable
            Dim dt As DataTable = Query("select g.trnasid,g.accheck,g.acdate,g.voucherno,ifnull(a.acname,space(1)) as acname,g.dramount,g.cramount,g.remarks" &
                                       " from garretra g left join accountmaster a on (a.trnasid=g.actrnasid)" &
                                       " where (g.companyid=@p0)" & If(CHK_PENDING.Checked, " and (g.accheck<>1)", "") &
                                       " order by g.acdate,g.voucherno,g.trnasid;", _CompanyID)
            dt.Columns.Add("verified", GetType(Boolean)).SetOrdinal(0)
            For Each r As DataRow In dt.Rows
                r("verified") = (CInt(r("accheck")) = 1)
            Next
            dt.AcceptChanges()
            Return dt
        End Function

        Protected Overrides Sub SetColumns()
            For Each c As DataGridViewColumn In GRID.Columns
                c.ReadOnly = (c.Name <> "verified")
            Next
            GRID.Columns("trnasid").Visible = False
            GRID.Columns("accheck").Visible = False
            GRID.Columns("verified").HeaderText = "Verified"
            GRID.Columns("acdate").HeaderText = "Date"
            GRID.Columns("voucherno").HeaderText = "Voucher"
            GRID.Columns("acname").HeaderText = "Account"
            GRID.Columns("dramount").HeaderText = "Debit"
            GRID.Columns("cramount").HeaderText = "Credit"
            GRID.Columns("remarks").HeaderText = "Remarks"
        End Sub

        Protected Overrides Function SaveRow(ByVal row As DataRow) As Boolean
            Dim mark As Integer = If(CBool(row("verified")), 1, 0)
            Exec("update garretra set accheck=@p0 where (trnasid=@p1);", mark, row("trnasid"))
            row("accheck") = mark
            Return True
        End Function

        Private Sub CHK_PENDING_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PENDING.CheckedChanged
            If _CONN IsNot Nothing Then LoadData()
        End Sub
    End Class

End Namespace
