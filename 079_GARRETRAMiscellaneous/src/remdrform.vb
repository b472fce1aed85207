Imports MySql.Data.MySqlClient

''' <summary>
''' Data > Reminder: the sale bills whose payment is due by the chosen date and still has a balance
''' (NetAmount less returned goods and received amount), party-wise with the party's mobile, so the
''' parties can be reminded. The due date is the bill's own due date, else the bill date plus its
''' pay days.
''' </summary>
Public Class remdrform
    Inherits System.Windows.Forms.Form

    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection
    Private COMPANY_ID As Integer
    Private WithEvents grd As DataGridView
    Private WithEvents dt_asof As DateTimePicker
    Private WithEvents btn_load As Button
    Private WithEvents btn_close As Button

    Public Sub New(ByVal databasename As String)
        Me.Text = "Payment Reminder"
        Me.Size = New Size(820, 520)
        Me.KeyPreview = True
        grd = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                     .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        dt_asof = New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy",
                                           .Value = Now.Date, .Dock = DockStyle.Left, .Width = 120}
        btn_load = New Button With {.Text = "&Load", .Dock = DockStyle.Right, .Width = 90}
        btn_close = New Button With {.Text = "&Close", .Dock = DockStyle.Right, .Width = 90}
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 34}
        pnl.Controls.AddRange(New Control() {dt_asof, New Label With {.Text = "Due by", .Dock = DockStyle.Left, .Width = 50}, btn_load, btn_close})
        Controls.Add(grd)
        Controls.Add(pnl)
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' With pOnlyWhenDue (a reminder raised by the program rather than the menu) the window opens
    ''' only when some bill is due, and is otherwise closed quietly.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal pOnlyWhenDue As Boolean, ByVal coid As Integer)
        COMPANY_ID = coid
        Dim due As DataTable = GetDueBills(dt_asof.Value.Date)
        If pOnlyWhenDue AndAlso due.Rows.Count = 0 Then
            CONN.Close()
            Me.Dispose()
            Exit Sub
        End If
        If parent IsNot Nothing AndAlso parent.IsMdiContainer Then Me.MdiParent = parent
        grd.DataSource = due
        MyBase.Show()
    End Sub

    ''' <summary>The company's sale bills with a balance whose due date is on or before asOf.</summary>
    Private Function GetDueBills(ByVal asOf As Date) As DataTable
        Dim dt As New DataTable("REMINDER")
        Dim due As String = "ifnull(b.duedate, date_add(b.billdate, interval b.paydays day))"
        Dim sql As String =
            "select a.acname as party, a.mobile, b.bill, b.billdate, " & due & " as duedate, datediff(@asof, " & due & ") as days, " &
            "round(b.netamount-b.rg_amt-b.recpayamount,2) as balance from billmaster b " &
            "inner join accountmaster a on a.trnasid=b.actrnasid " &
            "where b.coid=@coid and b.menutype between 200 and 299 and round(b.netamount-b.rg_amt-b.recpayamount,2)>0 " &
            "and " & due & "<=@asof order by a.acname, duedate, b.bill"
        Using da As New MySqlDataAdapter(sql, CONN)
            da.SelectCommand.Parameters.AddWithValue("@coid", COMPANY_ID)
            da.SelectCommand.Parameters.AddWithValue("@asof", asOf.ToString("yyyy-MM-dd"))
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Sub btn_load_Click(sender As Object, e As EventArgs) Handles btn_load.Click
        Try
            grd.DataSource = GetDueBills(dt_asof.Value.Date)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Reminder]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub remdrform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub remdrform_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If CONN.State <> ConnectionState.Closed Then CONN.Close()
    End Sub
End Class
