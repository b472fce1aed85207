' Collects a date range or list of months, companies, books, party accounts and optional column
' conditions, builds a MySQL WHERE clause from them, and passes it with a title and period to a
' Printer that previews VAT Form 201. The constructor opens one MySqlConnection that every later
' query shares. xShow must be called next: it stores the company, user and layout settings, fills
' the controls and shows the form. InitializeCtrls loads the report's column schema, which then
' drives the condition combos and the HAVING filter. CloseMe releases the helpers and closes the
' connection.
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports DevExpress.Utils
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printer
Imports DevExpress.XtraEditors

Public Class xtraVAT201

#Region "Variable Declaration"
    Private _Services As Fetch
    Private _CONN As MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As comfunc
    Private _CTRLBNDING As ControlBindings
    Private _VALIDATOR As verify

    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    ''' <summary>
    ''' Stored upper-cased; it is the key for loading layouts and for saving and restoring control
    ''' values.
    ''' </summary>
    Private _REPXFILE As String
    Private _REPTAG As Integer
    ''' <summary>
    ''' Column schema from the Printer, read by the condition combos and by GenerateHavingCondition
    ''' at every preview, so it must stay filled until CloseMe.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable
    Private _CONATURE As String
#End Region

#Region "Sub Routines"
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _Services = New Fetch(databasename)

        _CONN = New MySqlConnection(_Services.GetConnectionString)

        _COMNFUNC = New GARRETRA.Common.comfunc

        _CTRLBNDING = New ControlBindings

        _VALIDATOR = New verify

        _REPORT_SCHEMA = New DataTable

        ' A failed open only shows a message, so the form is still built, holding a closed
        ' connection.
        Try

            _CONN.Open()

        Catch ex As Exception

            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal pComNature As String)
        MdiParent = parant
        _CompanyID = CompanyID
        _CONATURE = pComNature
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The upper-cased copy is stored, while the window caption uses the raw argument in proper
        ' case, e.g. "vat summary" gives "VAT FORM 201 - Vat Summary".
        _REPXFILE = pFormatFile.ToUpper

        ' If initialisation fails, the form is never shown and CloseMe disposes it at once.
        If InitializeCtrls() = True Then
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "VAT FORM 201 - " & StrConv(pFormatFile, vbProperCase)
                TXT_REP_TITLE.Text = StrConv(_REPXFILE, vbProperCase)
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, False, False, 0, Nothing, False)
            Else
                Me.Text = "VAT FORM 201"
                TXT_REP_TITLE.Text = "VAT FORM 201"
            End If

            ' Runs after InitializeCtrls has filled the lists, and restores control values saved
            ' for this menu tag, layout file and user.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)

            Show()

            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    Private Function InitializeCtrls() As Boolean
        InitializeCtrls = False
        ' This local hides the _Printer field, and the Finally block drops it, so the field stays
        ' untouched here.
        Dim _Printer As GARRETRA.Printer.Printer = Nothing
        Try
            TABCTRL.TabStop = False
            TABCTRL.ShowHeaderFocus = DefaultBoolean.False
            TABCTRL.ShowTabHeader = DefaultBoolean.False
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_BOOK, _CONN, Enumerations.ACCOUNTTYPES.CUSTOMER, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_PARTY_AC, _CONN, Enumerations.ACCOUNTTYPES.SUPPLIER, "")
            _CTRLBNDING.SetMonthNameCheckedCombo(CMB_MONTHS, False, False)

            ' Company selection, title and period are set before the schema request, because this
            ' Printer is built only to read column names.
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.VATFORM201, 0, 0, _CompanyID)
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            ' 1=-1 is never true, so the schema is requested without matching any bill rows.
            _Printer.ReportParamWhere = " where (1=-1) "
            ' This string assignment replaces the value set a few lines above.
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _REPORT_SCHEMA = _Printer.GetReportInitialSchema
            _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)
            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Printer = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reached from xShow on a failed start and from FormClosing. Errors are swallowed, and the
    ''' Finally block still closes the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _REPORT_SCHEMA.Dispose()
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If

        End Try
    End Sub
#End Region

#Region "Button Events"
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Close()
    End Sub
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Page 1 holds the preview, and Back returns to the criteria page with focus on the party
        ' account list.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_PARTY_AC.Select()
            CMB_PARTY_AC.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' Only runs from the criteria page, and builds a fresh Printer for each preview.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.VATFORM201, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending VAT Form 201 for your verification"
            _Printer.ReportEmailSubject = "VAT Form"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere()
            ' GetWhere always starts with " where ", so an empty result only comes from its error
            ' path, and the preview is abandoned.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            _Printer.ReportParamHaving = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, CMB_FILTER_1, CMB_FILTER_2, TXT_FILTER_STR_1, TXT_FILTER_STR_2, _REPORT_SCHEMA)
            _Printer.ReportProgressBar = PBAR_CTRL
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamEntryDateWise = False
            ' After a successful preview, the current selections and chosen layout are saved for
            ' this user, then the preview page is shown.
            If _Printer.ReportPrint(MdiParent, PrintMethod.PRINTPREVIEW, SASPREVIEW, True, 1) = True Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

#End Region

#Region "Other Events"
    Private Function GetWhere() As String
        ' The date or month condition always comes first, so every later filter can start with
        ' AND.
        GetWhere = " where  "
        Try
            ' A month selection takes precedence. The date range is used only when no month is
            ' chosen.
            If CMB_MONTHS.Text.Trim.Length = 0 Then
                GetWhere &= "(billmaster.BillDate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            Else
                ' The month number is taken from BillDate, e.g. an EditValue of "1, 3" gives
                ' CAST(...'%m' AS SIGNED) in ('1','3').
                GetWhere &= "(CAST(DATE_FORMAT(billmaster.BillDate,'%m') AS SIGNED) in (" & ToSqlInList(CMB_MONTHS.EditValue) & ")) "
            End If
            ' Each list filter is added only when its combo shows a selection. An empty combo
            ' leaves that column unfiltered.
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                GetWhere &= "AND (billmaster.CoID in (" & ToSqlInList(CMB_COMPANY.EditValue) & ")) "
            End If

            If CMB_BOOK.Text.Trim.Length > 0 Then
                GetWhere &= "AND (billmaster.mnuAcTransID in (" & ToSqlInList(CMB_BOOK.EditValue) & ")) "
            End If
            If CMB_PARTY_AC.Text.Trim.Length > 0 Then
                GetWhere &= "AND (billmaster.AcTrnasID in (" & ToSqlInList(CMB_PARTY_AC.EditValue) & ")) "
            End If
        Catch ex As Exception
            GetWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Splits a comma-separated EditValue and escapes and quotes each trimmed part, e.g. "4, 7"
    ''' becomes '4','7'. Nothing converts to an empty string, which yields a single ''.
    ''' </summary>
    Private Function ToSqlInList(ByVal value As Object) As String
        Dim parts As String() = Convert.ToString(value).Split(","c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = "'" & MySqlHelper.EscapeString(parts(i).Trim) & "'"
        Next
        Return String.Join(",", parts)
    End Function
    ''' <summary>
    ''' Uses the same choice as GetWhere, so the printed period matches the filter: either "from to
    ''' to", or the month names shown in the combo.
    ''' </summary>
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            If CMB_MONTHS.Text.Trim.Length = 0 Then
                GetPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
            Else
                GetPeriod = CMB_MONTHS.Text
            End If

        Catch ex As Exception
            GetPeriod = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The shortcuts work only without Ctrl, Shift or Alt: F9 closes, F5 previews, and Escape
        ' goes back.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            BTN_PREVIEW.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If
    End Sub

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus from the start date to the end date, and from there to the company
        ' list.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.Focus()
        End If
    End Sub
    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_COMPANY.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Picking a column fills the matching filter combo from the schema, so filter choices follow
    ''' the selected column.
    ''' </summary>
    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, CMB_FILTER_1, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub
    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text, CMB_FILTER_2, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub
#End Region


End Class
