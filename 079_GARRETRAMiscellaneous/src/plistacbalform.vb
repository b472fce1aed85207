Imports MySql.Data.MySqlClient

''' <summary>
''' Data > Compare Pending List with Ledger Balance: for every trade party (sale and purchase
''' accounts) the balance of its pending bills (sale bills less purchase bills, each NetAmount less
''' returned goods and received/paid amount) is set beside its ledger balance (GARRETRA Dr less Cr),
''' so that the parties whose pending list does not agree with the ledger can be found.
''' </summary>
Public Class plistacbalform
    Inherits System.Windows.Forms.Form

    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection
    Private COMPANY_ID As Integer
    Private AC_YEAR As String
    Private USER_ID As Integer
    Private COMPANY_NATURE As String
    Private WithEvents grd As DataGridView
    Private WithEvents chk_diff As CheckBox
    Private WithEvents btn_load As Button
    Private WithEvents btn_close As Button

    Public Sub New(ByVal databasename As String, ByVal pCompanyNature As String)
        Me.Text = "Pending List and Ledger Balance"
        Me.Size = New Size(760, 520)
        Me.KeyPreview = True
        COMPANY_NATURE = pCompanyNature
        grd = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                     .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        chk_diff = New CheckBox With {.Text = "Only parties that differ", .Checked = True, .Dock = DockStyle.Left, .Width = 200}
        btn_load = New Button With {.Text = "&Load", .Dock = DockStyle.Right, .Width = 90}
        btn_close = New Button With {.Text = "&Close", .Dock = DockStyle.Right, .Width = 90}
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 34}
        pnl.Controls.AddRange(New Control() {chk_diff, btn_load, btn_close})
        Controls.Add(grd)
        Controls.Add(pnl)
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    Public Sub ShowMeNow(ByVal parent As Form, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer)
        COMPANY_ID = coid
        AC_YEAR = acyear
        USER_ID = userid
        If parent IsNot Nothing AndAlso parent.IsMdiContainer Then Me.MdiParent = parent
        MyBase.Show()
        LoadComparison()
    End Sub

    ''' <summary>
    ''' One row per trade party: pending (sale minus purchase bill balances), ledger (Dr minus Cr)
    ''' and their difference; with onlyDiffering the parties that agree are left out.
    ''' </summary>
    Private Function GetComparison(ByVal onlyDiffering As Boolean) As DataTable
        Dim dt As New DataTable("PLISTACBAL")
        Dim sql As String =
            "select a.trnasid as id, a.acname as party, round(ifnull(p.pend,0),2) as pending, round(ifnull(l.bal,0),2) as ledger, " &
            "round(ifnull(l.bal,0)-ifnull(p.pend,0),2) as difference from accountmaster a " &
            "left join (select actrnasid, sum(if(menutype between 200 and 299,1,-1)*(netamount-rg_amt-recpayamount)) as pend " &
            "from billmaster where coid=@coid and menutype between 100 and 299 group by actrnasid) p on p.actrnasid=a.trnasid " &
            "left join (select actrnasid, sum(dramount-cramount) as bal from garretra where companyid=@coid group by actrnasid) l on l.actrnasid=a.trnasid " &
            "where a.ac_tr_type in ('SALE','PURC') " &
            If(onlyDiffering, "and round(ifnull(l.bal,0)-ifnull(p.pend,0),2)<>0 ", "") &
            "order by a.acname"
        Using da As New MySqlDataAdapter(sql, CONN)
            da.SelectCommand.Parameters.AddWithValue("@coid", COMPANY_ID)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Sub LoadComparison()
        Try
            Me.Cursor = Cursors.WaitCursor
            grd.DataSource = GetComparison(chk_diff.Checked)
            grd.Columns("id").Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [LoadComparison]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_load_Click(sender As Object, e As EventArgs) Handles btn_load.Click
        LoadComparison()
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub plistacbalform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub plistacbalform_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If CONN.State <> ConnectionState.Closed Then CONN.Close()
    End Sub
End Class
