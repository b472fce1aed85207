Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common.Enumerations

''' <summary>
''' The report windows of the main window's report menus that have no form of their own (ledger
''' with transactions, journal register, day book, today's balance, registers and master
''' prints...). Each is this window with its own filters and query: the period, the companies
''' and (where the report is per account) the accounts, the layout (.repx files of the report's
''' folder under Reports), and a preview of the rows its query gives, bound to the chosen layout
''' as the table named after the report's folder. The filters a user leaves are kept per user
''' and report (comfunc.SetWinRepCtrlData) and put back when the window opens again.
''' </summary>
Public MustInherit Class xtraReportWindow
    Inherits DevExpress.XtraEditors.XtraForm

    Protected _Services As RaldaDor.Services.Fetch
    Protected _CONN As MySqlConnection
    Protected _COMNFUNC As GARRETRA.Common.comfunc
    Protected _CTRLBNDING As GARRETRA.Common.ControlBindings
    Protected _VALIDATOR As GARRETRA.Validators.verify
    Protected _CompanyID As Integer
    Protected _UserID As Integer
    Protected _REPTAG As Integer
    Protected _REPXPATH As String = ""
    Protected _REPXFILE As String = ""
    Protected _ACYEAR As String = ""
    ''' <summary>The window's caption and the name of the table its layouts bind to (the report folder).</summary>
    Private ReadOnly _Title As String
    Private ReadOnly _DataName As String
    Private ReadOnly _WithDates As Boolean
    Private ReadOnly _WithAccounts As Boolean
    Private _FilterRow As Integer = 0

    Protected layoutMainCtrl As New TableLayoutPanel With {.Name = "layoutMainCtrl", .Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
    Protected TXT_REP_TITLE As New TextEdit With {.Name = "TXT_REP_TITLE", .Width = 320}
    Protected TXT_DT_FROM As New DateEdit With {.Name = "TXT_DT_FROM", .Width = 120}
    Protected TXT_DT_TO As New DateEdit With {.Name = "TXT_DT_TO", .Width = 120}
    Protected CMB_COMPANY As New CheckedComboBoxEdit With {.Name = "CMB_COMPANY", .Width = 320}
    Protected CMB_ACCOUNT As New CheckedComboBoxEdit With {.Name = "CMB_ACCOUNT", .Width = 320}
    Protected CMB_LAYOUT As New ComboBoxEdit With {.Name = "CMB_LAYOUT", .Width = 320}
    Protected WithEvents BTN_PREVIEW As New SimpleButton With {.Name = "BTN_PREVIEW", .Text = "Preview [F5]"}
    Protected WithEvents BTN_CLOSE As New SimpleButton With {.Name = "BTN_CLOSE", .Text = "Close [F9]"}
    Protected WithEvents BTN_BACK As New SimpleButton With {.Name = "BTN_BACK", .Text = "Back [Esc]", .Dock = DockStyle.Top}
    Protected SASPREVIEW As New GARRETRA.Printer.GARRETRAPreviewCtrl With {.Name = "SASPREVIEW", .Dock = DockStyle.Fill}
    Private PNL_PREVIEW As New Panel With {.Dock = DockStyle.Fill, .Visible = False}

    Protected Sub New(ByVal databasename As String, ByVal title As String, ByVal dataName As String, ByVal withDates As Boolean, ByVal withAccounts As Boolean)
        _Title = title
        _DataName = dataName
        _WithDates = withDates
        _WithAccounts = withAccounts
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings()
        _VALIDATOR = New GARRETRA.Validators.verify()
        Text = title
        KeyPreview = True
        Size = New Size(720, 520)
        CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        AddFilter("Title", TXT_REP_TITLE)
        If withDates Then
            AddFilter("From", TXT_DT_FROM)
            AddFilter("To", TXT_DT_TO)
        End If
        AddFilter("Company", CMB_COMPANY)
        If withAccounts Then AddFilter("Account", CMB_ACCOUNT)
        AddFilters()
        AddFilter("Layout", CMB_LAYOUT)
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
        buttons.Controls.AddRange(New Control() {BTN_PREVIEW, BTN_CLOSE})
        AddFilter("", buttons)
        PNL_PREVIEW.Controls.Add(SASPREVIEW)
        PNL_PREVIEW.Controls.Add(BTN_BACK)
        Controls.Add(PNL_PREVIEW)
        Controls.Add(layoutMainCtrl)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Puts a filter control with its caption on the next row of the filter panel.</summary>
    Protected Sub AddFilter(ByVal caption As String, ByVal ctrl As Control)
        layoutMainCtrl.RowCount = _FilterRow + 1
        layoutMainCtrl.Controls.Add(New Label With {.Text = caption, .AutoSize = True}, 0, _FilterRow)
        layoutMainCtrl.Controls.Add(ctrl, 1, _FilterRow)
        _FilterRow += 1
    End Sub

    ''' <summary>The filters of a report beyond period, company and account (added in order).</summary>
    Protected Overridable Sub AddFilters()
    End Sub

    ''' <summary>Fills the report's own filters once the companies are listed.</summary>
    Protected Overridable Sub InitializeFilters()
    End Sub

    ''' <summary>
    ''' The SELECT of the report, with the values of the filters added to cmd as parameters
    ''' (@FRM and @TO, the period, are always there).
    ''' </summary>
    Protected MustOverride Function ReportSql(ByVal cmd As MySqlCommand) As String

    ''' <summary>Reworks the fetched rows (running balances and the like) before they are shown.</summary>
    Protected Overridable Function ShapeData(ByVal data As DataTable) As DataTable
        Return data
    End Function

    ''' <summary>
    ''' Opens the window as an MDI child of parant for the report menu entry menuTag, with the
    ''' layouts of repFilePath (the report's folder under Reports when blank) and the layout
    ''' formatFile chosen.
    ''' </summary>
    Protected Sub ShowReport(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Object, ByVal repFilePath As String, ByVal formatFile As String)
        MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = CInt(Val(Convert.ToString(MenuTag)))
        ' An entry without a tag of its own keeps its filters under a key made from its report's name.
        If _REPTAG = 0 Then _REPTAG = _DataName.Aggregate(17, Function(h, c) (h * 31 + AscW(c)) And &HFFFFFF)
        _REPXPATH = If(If(repFilePath, "").Trim.Length > 0, repFilePath.Trim.TrimEnd("\"c, "/"c), My.Application.Info.DirectoryPath & "\Reports\" & _DataName)
        _REPXFILE = If(formatFile, "").Trim.ToUpper
        If InitializeCtrls() Then
            Text = _Title & If(_REPXFILE.Length > 0, " - " & _REPXFILE, "")
            TXT_REP_TITLE.Text = If(_REPXFILE.Length > 0, _REPXFILE, _Title.ToUpper)
            _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE)
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Show()
            If _WithDates Then TXT_DT_FROM.Focus()
        Else
            Close()
        End If
    End Sub

    ''' <summary>The report menus' form: the menu entry's tag, the layout folder and the layout.</summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Object, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        ShowReport(parant, CompanyID, UserID, MenuTag, pRepFilePath, pFormatFile)
    End Sub

    ''' <summary>The menu items of their own: the report's folder under Reports, no layout chosen.</summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        ShowReport(parant, CompanyID, UserID, 0, "", "")
    End Sub

    Protected Function InitializeCtrls() As Boolean
        Try
            If _WithDates Then
                TXT_DT_FROM.EditValue = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
                TXT_DT_TO.EditValue = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            End If
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            If _WithAccounts Then _CTRLBNDING.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, ACCOUNTTYPES.ALL)
            InitializeFilters()
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Protected ReadOnly Property FromDate As Date
        Get
            Return If(_WithDates, CDate(TXT_DT_FROM.EditValue).Date, Date.MinValue)
        End Get
    End Property

    Protected ReadOnly Property ToDate As Date
        Get
            Return If(_WithDates, CDate(TXT_DT_TO.EditValue).Date, Date.MaxValue.Date)
        End Get
    End Property

    ''' <summary>
    ''' " AND (column IN (@name0,@name1...))" for the ids of a checked list (its EditValue, a comma
    ''' list), with each id a parameter of cmd; "" when nothing is checked.
    ''' </summary>
    Protected Shared Function InList(ByVal cmd As MySqlCommand, ByVal column As String, ByVal ids As Object, ByVal name As String) As String
        Dim names As New List(Of String)
        For Each id As String In Convert.ToString(ids).Split(","c)
            If id.Trim.Length = 0 Then Continue For
            names.Add("@" & name & names.Count)
            cmd.Parameters.AddWithValue(names(names.Count - 1), id.Trim)
        Next
        Return If(names.Count = 0, "", " AND (" & column & " IN (" & String.Join(",", names) & "))")
    End Function

    Protected Function CompanyFilter(ByVal cmd As MySqlCommand, ByVal column As String) As String
        Return InList(cmd, column, CMB_COMPANY.EditValue, "co")
    End Function

    Protected Function AccountFilter(ByVal cmd As MySqlCommand, ByVal column As String) As String
        Return InList(cmd, column, CMB_ACCOUNT.EditValue, "ac")
    End Function

    ''' <summary>
    ''' FROM and WHERE of the bill registers: the bills (b) of the period with their party (a) and
    ''' menu (mn), of the chosen companies and parties.
    ''' </summary>
    Protected Function BillsOfPeriod(ByVal cmd As MySqlCommand) As String
        Return "FROM billmaster b INNER JOIN accountmaster a ON (a.trnasid = b.actrnasid) LEFT JOIN menumaster mn ON (mn.menutype = b.menutype) " &
               "WHERE (b.billdate BETWEEN @FRM AND @TO)" & CompanyFilter(cmd, "b.coid") & AccountFilter(cmd, "b.actrnasid")
    End Function

    ''' <summary>
    ''' The report as built when no layout is chosen (GARRETRA.Printer.ReportBands): the company,
    ''' title and period over a row for each of the report's rows, with its amounts summed.
    ''' </summary>
    Protected Overridable Sub LayOut(ByVal rep As XtraReport, ByVal data As DataTable, ByVal lines As String())
        GARRETRA.Printer.ReportBands.AddBands(rep, data, lines)
    End Sub

    ''' <summary>The rows of the report for the filters as they stand, named after the report.</summary>
    Public Function GetReportData() As DataTable
        Dim data As New DataTable(_DataName)
        Using cmd As New MySqlCommand("", _CONN)
            cmd.Parameters.AddWithValue("@FRM", FromDate)
            cmd.Parameters.AddWithValue("@TO", ToDate)
            cmd.CommandText = ReportSql(cmd)
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(data)
            End Using
        End Using
        data = ShapeData(data)
        data.TableName = _DataName
        Return data
    End Function

    ''' <summary>
    ''' The report of the filters: the chosen layout (none: the report as LayOut builds it) bound to the
    ''' rows, with the title and period as parameters; Nothing when there are no rows.
    ''' </summary>
    Public Function BuildReport() As XtraReport
        Dim data As DataTable = GetReportData()
        If data.Rows.Count = 0 Then Return Nothing
        Dim ds As New DataSet(_DataName)
        ds.Tables.Add(data)
        Dim rep As New XtraReport With {.DisplayName = TXT_REP_TITLE.Text}
        If CMB_LAYOUT.Text.Trim.Length > 0 Then
            rep.LoadLayout((_REPXPATH & "\" & CMB_LAYOUT.Text.Trim & ".repx").Replace("\"c, IO.Path.DirectorySeparatorChar))
        Else
            LayOut(rep, data, {CMB_COMPANY.Text, TXT_REP_TITLE.Text, If(_WithDates, TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text, "")})
        End If
        rep.Parameters.AddRange({New DevExpress.XtraReports.Parameters.Parameter("REP_TITLE", TXT_REP_TITLE.Text),
                                 New DevExpress.XtraReports.Parameters.Parameter("PERIOD", If(_WithDates, TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text, ""))})
        rep.DataSource = ds
        rep.DataMember = _DataName
        Return rep
    End Function

    Private Sub BTN_PREVIEW_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_PREVIEW.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim rep As XtraReport = BuildReport()
            If rep Is Nothing Then
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return
            End If
            SASPREVIEW.SetCompanyID = _CompanyID
            SASPREVIEW.SetLayoutComboboxEdit = CMB_LAYOUT
            SASPREVIEW.SetRepxFileFolder = _REPXPATH
            SASPREVIEW.SetXtraReportClass = rep
            SASPREVIEW.GeneratePreview(If(MdiParent, Me), _CONN)
            layoutMainCtrl.Visible = False
            PNL_PREVIEW.Visible = True
            _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
        Catch ex As Exception
            XtraMessageBox.Show("[Preview]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BTN_BACK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_BACK.Click
        PNL_PREVIEW.Visible = False
        layoutMainCtrl.Visible = True
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_CLOSE.Click
        Close()
    End Sub

    Private Sub xtraReportWindow_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control OrElse e.Shift OrElse e.Alt Then Return
        Select Case e.KeyCode
            Case Keys.F5 : BTN_PREVIEW.PerformClick()
            Case Keys.F9 : BTN_CLOSE.PerformClick()
            Case Keys.Escape : BTN_BACK.PerformClick()
        End Select
    End Sub

    Private Sub xtraReportWindow_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If _CONN IsNot Nothing AndAlso _CONN.State <> ConnectionState.Closed Then _CONN.Close()
    End Sub

End Class
