' Runs a filter form for a party-wise item stock report. The constructor opens one MySQL
' connection, and xShow stores the company, user, menu tag and layout file before InitializeCtrls
' fills the dates, the checked filter lists and the condition combos from a report schema. The
' preview button turns the filters into a WHERE clause (GetWhere) and a HAVING clause and hands
' them to a Printer. On success it switches to the second tab, which holds the preview. A failed
' initialization and FormClosing both end in CloseMe, which releases the helpers and closes the
' connection.
Imports GARRETRA.Common
Imports GARRETRA.Printer
Imports GARRETRA.Validators

Public Class xtraRetailPartyItemStock
    Dim _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by every lookup, layout load and print call below;
    ''' it is closed only in CloseMe.
    ''' </summary>
    Dim _CONN As MySql.Data.MySqlClient.MySqlConnection
    Dim _Printer As GARRETRA.Printer.Printer
    Dim _COMNFUNC As GARRETRA.Common.comfunc
    Dim _CTRLBNDING As GARRETRA.Common.ControlBindings
    Dim _VALIDATOR As GARRETRA.Validators.verify

    Dim _CompanyID As Integer
    Dim _UserID As Integer

    Dim _REPXPATH As String
    Dim _REPXFILE As String
    Dim _REPTAG As Integer
    ''' <summary>
    ''' Column layout of the report, fetched in InitializeCtrls; the condition combos and the HAVING
    ''' builder both read it, so it must be loaded before they are used.
    ''' </summary>
    Dim _REPORT_SCHEMA As DataTable

    Public Sub New(databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        _REPORT_SCHEMA = New DataTable

        ' A failed open is only reported; construction still completes, so later calls receive the
        ' unopened connection.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Used in place of Show after New. The file name is upper-cased for the title box and layout
    ''' lookup, while the window caption keeps the caller's casing.
    ''' </summary>
    Public Sub xShow(parant As Form, CompanyID As Integer, UserID As Integer, MenuTag As Integer, pRepFilePath As String, pFormatFile As String)
        Me.MdiParent = parant

        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        _REPXFILE = pFormatFile.ToUpper

        If InitializeCtrls() = True Then
            ' A blank format file loads no saved layouts and falls back to a fixed title.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Party Item Stock (Barcode) - " & pFormatFile
                Me.TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(Me.CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Party Item Stock (Barcode)"
                Me.TXT_REP_TITLE.Text = "PARTY ITEM STOCK"
            End If

            ' Runs after InitializeCtrls, so any values it applies to layoutMainCtrl's controls
            ' replace the defaults set there.
            _COMNFUNC.GetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)

            Me.Show()

            Me.TXT_DT_FROM.Focus()
        Else
            ' Initialization failed before Show, so the form is still hidden and CloseMe disposes
            ' it directly.
            CloseMe()
        End If
    End Sub
    Private Function InitializeCtrls() As Boolean
        Dim success As Boolean = False
        Dim _Printer As GARRETRA.Printer.Printer
        Try
            TABCTRL.TabStop = False
            ' Index 0 is "balance only", the first case of the HAVING choice in the preview
            ' handler.
            CMB_FILTER.SelectedIndex = 0

            Me.TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' With tab headers hidden, the filter page (0) and preview page (1) change only
            ' through the Preview and Back handlers.
            Me.TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            ' The date range defaults to the company's period start and end.
            Me.TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            Me.TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")


            _CTRLBNDING.SetCompanyCheckedCmbList(Me.CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_PARTY, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.OTHERS, "")
            _CTRLBNDING.SetCityCheckedComboList(Me.CMB_CITY, _CONN)
            _CTRLBNDING.SetItemCheckedCmbList(Me.CMB_PRODUCTS, _CONN, "")
            _CTRLBNDING.SetMenuCheckedCmbList(Me.CMB_MENUS, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.SALESONLY, _UserID, False, False)

            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.PARTY_ITEMWISE_STOCK, 0, 0, _CompanyID)

            _Printer.ReportParamTitle = Me.TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            ' (1=-1) never holds, so the schema request can describe the report's columns without
            ' matching any rows.
            _Printer.ReportParamWhere = " WHERE (1=-1) "
            _Printer.ReportParamHaving = " "
            _Printer.ReportParamOrderby = " "
            _Printer.ReportParamSelectedCompanies = Me.CMB_COMPANY.EditValue.ToString

            _REPORT_SCHEMA = _Printer.GetReportInitialSchema()

            _COMNFUNC.SetConditionComboboxes(Me.CMB_COND_1, Me.CMB_COND_2, Me.CMB_OPERATOR, _REPORT_SCHEMA)

            success = True
        Catch ex As Exception
            success = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Printer = Nothing
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Shared teardown for FormClosing and failed initialization. The form is disposed here only
    ''' when it is not visible; a visible form is already inside Close. The connection is closed in
    ''' Finally, so this happens even if releasing the helpers throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _REPORT_SCHEMA.Dispose()

            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing


            If Not Me.Visible Then
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            End If
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Back acts only from the preview page and returns focus to the city filter.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            Me.CMB_CITY.Select()
            Me.CMB_CITY.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' Preview acts only from the filter page, so F5 while viewing a preview does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then

            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.PARTYITMSTOC, 0, 0, _CompanyID)

            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = " "
            _Printer.ReportLayoutComboboxEdit = Me.CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = Me.CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = Me.CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = Me.TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()

            _Printer.ReportParamWhere = GetWhere()

            Dim strhavingcondition As String = _COMNFUNC.GenerateHavingCondition(Me.CMB_COND_1, Me.CMB_COND_2, Me.CMB_OPERATOR, Me.CMB_FILTER_1, Me.CMB_FILTER_2, Me.TXT_FILTER_STR_1, Me.TXT_FILTER_STR_2, _REPORT_SCHEMA)

            ' A non-empty user condition gets the balance test joined with "and"; an empty one
            ' needs its own "having" keyword. For example, no conditions plus "balance only" gives
            ' " having (BQTY>0) ", and "zero balance" gives " having (BQTY=0) ". Other filter
            ' indexes leave the string unchanged.
            If strhavingcondition.Trim.Length > 0 Then
                Select Case CMB_FILTER.SelectedIndex
                    Case 0  'BALANCE ONLY
                        strhavingcondition = strhavingcondition & " and (BQTY>0) "

                    Case 1 'ZERO BALANCE
                        strhavingcondition = strhavingcondition & " and (BQTY=0) "

                End Select
            Else
                Select Case CMB_FILTER.SelectedIndex
                    Case 0  'BALANCE ONLY
                        strhavingcondition = strhavingcondition & " having (BQTY>0) "

                    Case 1 'ZERO BALANCE
                        strhavingcondition = strhavingcondition & " having (BQTY=0) "

                End Select
            End If

            _Printer.ReportParamHaving = strhavingcondition
            _Printer.ReportParamOrderby = " "
            _Printer.ReportProgressBar = Me.PBAR_CTRL

            ' This string value replaces the raw EditValue assigned earlier and is the one in
            ' place when ReportPrint runs.
            _Printer.ReportParamSelectedCompanies = Me.CMB_COMPANY.EditValue.ToString

            ' Only a successful print saves the current control values and layout for this user
            ' and menu tag, then shows the preview page.
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, Me.SASPREVIEW, True, 1) = True Then

                _COMNFUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, Me.CMB_LAYOUT.Text, _UserID, _CONN, False)

                TABCTRL.SelectedTabPageIndex = 1
                Me.SASPREVIEW.Focus()
            End If
        End If
    End Sub
    Private Function GetWhere() As String
        ' The date range comes first, with both editors' text parsed and reformatted as
        ' yyyy/MM/dd. Parsing happens before the Try, so a bad date throws to the caller instead
        ' of showing the message box. Each filter with non-empty text then adds an IN term. For
        ' example, with only a city chosen, the clause is the date range, the stock test and one
        ' CityCode IN (...) term.
        Dim strWHERE As String = " WHERE (BILLMASTER.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
        Dim dt As DataTable = New DataTable
        Try
            strWHERE = strWHERE & "and (itemmaster.stock='1') "

            If Me.CMB_PARTY.Text.Trim.Length > 0 Then
                strWHERE = strWHERE & " and (BILLMASTER.`AcTrnasID` in (" & Me.CMB_PARTY.EditValue & ")) "
            End If
            If Me.CMB_CITY.Text.Trim.Length > 0 Then
                strWHERE = strWHERE & " and (`accountmaster`.`CityCode` in (" & Me.CMB_CITY.EditValue & ")) "
            End If
            If Me.CMB_COMPANY.Text.Trim.Length > 0 Then
                strWHERE = strWHERE & " and (BILLMASTER.`CoID` in (" & Me.CMB_COMPANY.EditValue & ")) "
            End If

            If Me.CMB_PRODUCTS.Text.Trim.Length > 0 Then
                ' Products are matched on btrans.desc1 using the combo's display text run through
                ' GetComaSeperatedString. The other filters insert their EditValue unchanged.
                strWHERE = strWHERE & " and (btrans.desc1 in (" & _COMNFUNC.GetComaSeperatedString(Me.CMB_PRODUCTS.Text) & ")) "
            End If
            If Me.CMB_MENUS.Text.Trim.Length > 0 Then
                strWHERE = strWHERE & " and (billmaster.MenuType in (" & Me.CMB_MENUS.EditValue & ")) "
            End If

        Catch ex As Exception
            ' On error an empty string is returned, and the Printer then receives no WHERE clause
            ' at all.
            strWHERE = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return strWHERE
    End Function
    Private Function GetPeriod() As String
        Dim strPeriod As String = ""

        Try

            ' Built from the editors' displayed text, so the period appears in whatever format the
            ' date editors show.
            strPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text

        Catch ex As Exception
            strPeriod = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return strPeriod
    End Function

    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no modifier held and goes through PerformClick, so the
        ' page-index checks in the button handlers still apply.
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.F9 Then 'CLOSE FORM
                Me.BTN_CLOSE.PerformClick()
            End If
        End If


        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.F5 Then 'PREVIEW REPORT
                Me.BTN_PREVIEW.PerformClick()
            End If
        End If

        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.Escape Then 'BACK TO FILTERS
                Me.BTN_BACK.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus from-date, to-date, company, giving a keyboard path into the filters.
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.TXT_DT_TO.Focus()
        End If
    End Sub
    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.CMB_COMPANY.Focus()
        End If
    End Sub

    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Changing a condition column refills its value combo from the schema. Both conditions
        ' share CMB_OPERATOR.
        _COMNFUNC.SetConditionFilters(Me.CMB_COND_1.Text, Me.CMB_FILTER_1, _REPORT_SCHEMA, Me.CMB_OPERATOR)
    End Sub
    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(Me.CMB_COND_2.Text, Me.CMB_FILTER_2, _REPORT_SCHEMA, Me.CMB_OPERATOR)
    End Sub
End Class
