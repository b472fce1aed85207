' Opens one MySQL connection when the form is built and keeps it for the form's whole life,
' closing it only in FormClosed. The constructor fixes the company, year, user and party context
' and sets the date range. ShowMeNow then sets the menu fields, loads the list and shows the form.
' The Show button and F5 both rerun LoadCards against that same open connection, and New Card
' passes the same context on to a fresh cutting card.
Imports MySql.Data.MySqlClient

''' <summary>
''' Cutting challan register of a cutting menu (the menus whose Tag does not mark the takawise
''' cutting card): lists the menu's cutting cards of the company between two dates with their
''' totals, and opens the cutting card (xtraCutting) for a new entry. RefAccountID, when not 0,
''' keeps the list to that party's cards.
''' </summary>
Public Class cutingrepoform
    Inherits System.Windows.Forms.Form

    Private ReadOnly Services As RaldaDor.Services.Fetch
    Private ReadOnly conn As MySqlConnection
    Private ReadOnly _DatabaseName As String
    Private ReadOnly _CompanyID As Integer
    Private ReadOnly _AcYear As String
    Private ReadOnly _UserID As Integer
    Private ReadOnly _EPTemplateID As Integer
    Private ReadOnly _RefAccountID As Integer
    Private _mnuName As String = ""
    Private _mnuMasterAcID As Integer
    Private _mnuType As Integer
    Private _mnuAccountName As String = ""

    Friend dt_From As New DateTimePicker
    Friend dt_To As New DateTimePicker
    Friend WithEvents btn_Show As New Button
    Friend WithEvents btn_New As New Button
    Friend WithEvents btn_Close As New Button
    Friend grd_Cards As New DataGridView
    Friend lbl_Total As New Label

    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal RefAccountID As Integer)
        Name = "cutingrepoform"
        Size = New Size(900, 520)
        KeyPreview = True
        MdiParent = ParentFrm
        _DatabaseName = DataBaseName
        _CompanyID = CompanyID
        _AcYear = AcYear
        _UserID = UserID
        _EPTemplateID = EPTID
        _RefAccountID = RefAccountID
        ' The connection is opened here rather than per query, so a failure to open throws from
        ' the constructor and the form is never built.
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' The account year "2026-2027" runs from 1 April of its first year to 31 March of the next.
        Dim y() As String = AcYear.Split("-"c)
        For Each d As DateTimePicker In New DateTimePicker() {dt_From, dt_To}
            d.Format = DateTimePickerFormat.Custom
            d.CustomFormat = "dd/MM/yyyy"
        Next
        ' Val reads the leading number of each part, and the last part gives the To year. For
        ' example, "2026-2027" gives 01/04/2026 to 31/03/2027, while a year with no dash uses the
        ' same number at both ends.
        dt_From.Value = New Date(CInt(Val(y(0))), 4, 1)
        dt_To.Value = New Date(CInt(Val(y(y.Length - 1))), 3, 31)
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 34}
        dt_From.SetBounds(8, 6, 110, 22)
        dt_To.SetBounds(124, 6, 110, 22)
        btn_Show.Text = "&Show" : btn_Show.SetBounds(240, 5, 80, 24)
        btn_New.Text = "&New Card" : btn_New.SetBounds(326, 5, 90, 24)
        btn_Close.Text = "&Close" : btn_Close.SetBounds(422, 5, 80, 24)
        top.Controls.AddRange(New Control() {dt_From, dt_To, btn_Show, btn_New, btn_Close})
        With grd_Cards
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
        End With
        lbl_Total.Dock = DockStyle.Bottom
        lbl_Total.Height = 22
        ' The Fill grid is added before the top panel and the total label, so it gets only the
        ' space those docked controls leave.
        Controls.Add(grd_Cards)
        Controls.Add(top)
        Controls.Add(lbl_Total)
    End Sub

    ''' <summary>
    ''' This must run before the list means anything, because LoadCards filters on _mnuType, which
    ''' is 0 until this call sets it.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        _mnuName = MenuName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuAccountName = MenuAcName
        Text = "Cutting Challans of " & MenuName
        LoadCards()
        Show()
    End Sub

    ''' <summary>Fills the list with the menu's cards of the company dated within the two dates, and their totals.</summary>
    Friend Sub LoadCards()
        Dim dt As New DataTable
        ' The LEFT JOIN keeps cards whose party has no account row, and IFNULL shows those with an
        ' empty Party. The party filter is added only when RefAccountID is above 0.
        Dim q As String = "SELECT c.vhno AS `Voucher`, c.dates AS `Date`, c.cardno AS `Card No`, c.lotno AS `LOT`, IFNULL(p.AcName, '') AS `Party`, " &
            "c.design AS `Design`, c.pcs AS `Pcs`, c.qty AS `Qty`, c.gry_mtr AS `Grey Mtrs`, c.pro_mtr AS `Process Mtrs`, c.net_income AS `Net Income` " &
            "FROM cutting c LEFT JOIN accountmaster p ON (p.TrnasID = c.partyid) " &
            "WHERE (c.coid = @coid) AND (c.menutype = @menutype) AND (c.dates BETWEEN @from AND @to)" &
            If(_RefAccountID > 0, " AND (c.partyid = @party)", "") & " ORDER BY c.dates, c.vhno;"
        Using da As New MySqlDataAdapter(q, conn)
            da.SelectCommand.Parameters.AddWithValue("@coid", _CompanyID)
            da.SelectCommand.Parameters.AddWithValue("@menutype", _mnuType)
            da.SelectCommand.Parameters.AddWithValue("@from", dt_From.Value.Date)
            da.SelectCommand.Parameters.AddWithValue("@to", dt_To.Value.Date)
            da.SelectCommand.Parameters.AddWithValue("@party", _RefAccountID)
            da.Fill(dt)
        End Using
        grd_Cards.DataSource = dt
        ' Sums a column through Val of each cell's text, so an empty or null cell counts as 0. For
        ' example, Pcs of 10 and 12 gives 22.
        Dim total As Func(Of String, Double) = Function(c)
                                                   Dim t As Double = 0
                                                   For Each r As DataRow In dt.Rows
                                                       t += Val(r(c).ToString)
                                                   Next
                                                   Return t
                                               End Function
        ' Pcs is shown as a whole number and the other totals to two decimals. The count is the
        ' number of rows in the filled table.
        lbl_Total.Text = "Cards: " & dt.Rows.Count & "   Pcs: " & total("Pcs").ToString("0") & "   Qty: " & total("Qty").ToString("0.00") &
            "   Grey Mtrs: " & total("Grey Mtrs").ToString("0.00") & "   Net Income: " & total("Net Income").ToString("0.00")
    End Sub

    Private Sub btn_Show_Click(sender As Object, e As EventArgs) Handles btn_Show.Click
        LoadCards()
    End Sub

    Private Sub btn_New_Click(sender As Object, e As EventArgs) Handles btn_New.Click
        ' The card gets the same database, company, year, user and template as this list, plus the
        ' menu values stored by ShowMeNow.
        Dim card As New xtraCutting(_DatabaseName, _CompanyID, _AcYear, _UserID, _EPTemplateID)
        card.xShow(MdiParent, _mnuName, _mnuMasterAcID, _mnuType, _mnuAccountName)
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Close()
    End Sub

    ''' <summary>
    ''' KeyPreview, set in the constructor, lets these keys reach the form even when the grid or a
    ''' date picker has focus.
    ''' </summary>
    Private Sub cutingrepoform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then Close()
        If e.KeyCode = Keys.F5 Then LoadCards()
    End Sub

    Private Sub cutingrepoform_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the connection that the constructor opened, because no other method here closes
        ' it.
        conn.Close()
    End Sub

End Class
