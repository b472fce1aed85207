' Collects report filters for an agency account register, turns them into SQL fragments and passes
' them to a GARRETRA printer that previews the report inside the form. The constructor opens one
' MySQL connection that every helper call reuses. xShow must be called next: it stores the
' caller's context and runs InitializeCtrls, which fills the filter lists and reads the report's
' column schema for the condition boxes. Preview builds a new printer from GetWhere, GetJoin,
' GetPeriod and the having condition, then shows page 1 of the tab control. Closing runs CloseMe,
' which drops the helpers and closes the connection.
Imports DevExpress.XtraEditors

Public Class xtraAGRegister

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by all binding, validator and printer calls; it is
    ''' closed only in CloseMe.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    ''' <summary>
    ''' These values are set by xShow and used later by InitializeCtrls and the preview, so xShow
    ''' must run before any of them.
    ''' </summary>
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    Private _REPXFILE As String
    ''' <summary>
    ''' Menu tag passed to SetWinRepCtrlData after a successful preview, so saved layout data is
    ''' keyed by this tag and the user.
    ''' </summary>
    Private _REPTAG As Integer
    ''' <summary>
    ''' Column schema read once in InitializeCtrls and reused by the condition combo handlers and by
    ''' GenerateHavingCondition on every preview.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable

    ''' <summary>
    ''' A failed Open is only reported; _CONN stays assigned, so CloseMe can still check its state
    ''' later.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New Common.ControlBindings
        _VALIDATOR = New Validators.verify
        _REPORT_SCHEMA = New DataTable
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' The form becomes an MDI child of parant. If InitializeCtrls returns False, the form is
    ''' disposed through CloseMe without ever being shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' Stored upper-cased, but the window title and report title use the format file name as
        ' passed in.
        _REPXFILE = pFormatFile.ToUpper
        If InitializeCtrls() Then
            ' A non-blank format file puts its name in the titles and loads its layouts into
            ' CMB_LAYOUT; a blank one keeps the default titles and leaves CMB_LAYOUT unloaded
            ' here.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Account Register [Agency]" & " - " & pFormatFile
                Me.TXT_REP_TITLE.Text = pFormatFile
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, False, False, 0, Nothing, False)
            Else
                Me.Text = "Account Register [Agency]"
                Me.TXT_REP_TITLE.Text = "REGISTER OF ACCOUNTS"
            End If

            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only if every step succeeds; any exception is shown and yields False, which
    ''' makes xShow close the form.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim RESULT As Boolean = False
        Try

            CMB_TYPE.SelectedIndex = 0
            CMB_REC_TYPE.SelectedIndex = 0
            Me.LayoutControlItem31.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

            ''//// Tab Control TabStop false for removing extra 4 tabstops in tabctrlandothers. ////''
            Me.TABCTRL.TabStop = False
            Me.TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' Tab headers are hidden, so the only ways to move between the filter page and the
            ' preview page are Preview and Back.
            Me.TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            ' The default date range is the company's period start and end, read through the
            ' shared connection.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            ' Index 2 hits Case Else in GetWhere, so by default no RecType condition is added.
            CMB_REC_TYPE.SelectedIndex = 2

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", True, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, Common.Enumerations.ACCOUNTTYPES.DEBTORS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, Common.Enumerations.ACCOUNTTYPES.CREDITORS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUB_BROKER, _CONN, Common.Enumerations.ACCOUNTTYPES.BROKER, "")
            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)
            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)
            _CTRLBNDING.SetUserCheckedCmbList(CMB_USER, _CONN, _Services.GetDBPrefix)

            ' This printer exists only to read the schema. The WHERE (1=-1) clause matches no row,
            ' so any query built from it returns columns without data.
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.AGENCY_REGISTER, 0, 0, _CompanyID)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            _Printer.ReportParamWhere = " WHERE (1=-1) "
            _Printer.ReportParamHaving = " "
            _Printer.ReportParamOrderby = " "
            _Printer.ReportParamJoins = GetJoin()
            _Printer.ReportParamFromDate = Date.Parse(TXT_DT_FROM.Text)
            _Printer.ReportParamToDate = Date.Parse(TXT_DT_TO.Text)
            ' If the company list has no EditValue, ToString throws here; the Catch reports it and
            ' xShow then closes the form.
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamReportType = CMB_TYPE.SelectedIndex
            _REPORT_SCHEMA = _Printer.GetReportInitialSchema
            _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)
            ' The schema printer is dropped; each preview creates its own printer.
            _Printer = Nothing
            RESULT = True

        Catch ex As Exception
            RESULT = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RESULT
    End Function
    ''' <summary>
    ''' Runs both when the form closes and when xShow fails. Errors during dispose are swallowed,
    ''' and the Finally block still closes the connection if it is not already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If

        End Try
    End Sub
    Private Sub agBrokerPnding_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' Closing raises FormClosed, which calls CloseMe.
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Acts only on the preview page: it returns to the filter page and focuses the supplier
        ' list, whose Enter handler opens its drop-down.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' Runs only from the filter page, so F5 does nothing while a preview is shown.
        If TABCTRL.SelectedTabPageIndex = 0 Then

            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.AGENCYREGISTER, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Register of Accounts for your kind verification."
            _Printer.ReportEmailSubject = "Register of Accounts"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportProgressBar = PBAR_CTRL
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere()
            ' GetWhere returns empty only after it has failed and shown its own message, so the
            ' preview is abandoned without running.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            _Printer.ReportParamJoins = GetJoin()
            _Printer.ReportParamReportType = CMB_TYPE.SelectedIndex
            ' The having clause comes from the two condition and filter selections, checked
            ' against the schema read at start-up.
            _Printer.ReportParamHaving = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, CMB_FILTER_1, CMB_FILTER_2, TXT_FILTER_STR_1, TXT_FILTER_STR_2, _REPORT_SCHEMA)

            ' On success the layout control state is saved for this menu tag and user, and the
            ' view moves to the preview page.
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    Private Function GetJoin() As String

        Dim RESULT As String = ""
        Try
            ' Type index 0 drives the query from the agency table and joins bill master where it
            ' can. Any other type drives from bill master and joins the agency table.
            If CMB_TYPE.SelectedIndex = 0 Then
                RESULT = " from garretra_agency  left join billmaster on (garretra_agency.billid=billmaster.trnasid and billmaster.menutype=10001) "
            Else
                RESULT = " from billmaster  left join garretra_agency on (garretra_agency.billid=billmaster.trnasid and garretra_agency.menutype=10001) "
            End If

        Catch ex As Exception
            ' On error this falls back to the agency-driven join, so a usable FROM clause is
            ' always returned.
            RESULT = " from garretra_agency left join billmaster on (garretra_agency.billid=billmaster.trnasid and billmaster.menutype=10001) "
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RESULT
    End Function
    ''' <summary>
    ''' The date column depends on two inputs. Type 0 uses AcDate, or PostingDate when entry-date
    ''' mode is checked. Other types use billdate, or CreatedOn. Dates are written as yyyy/MM/dd.
    ''' For example, type 0 with entry date unchecked, record type index 1 and two companies gives
    ''' the AcDate range, then AND (RecType=1), then companyid in that two-id list.
    ''' </summary>
    Private Function GetWhere() As String
        Dim RESULT As String = ""
        Try

            If CHK_ENTRY_DT.Checked = False Then
                If CMB_TYPE.SelectedIndex = 0 Then
                    RESULT = " where (garretra_agency.`AcDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                Else
                    RESULT = " where (billmaster.`billdate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                End If

            Else
                If CMB_TYPE.SelectedIndex = 0 Then
                    RESULT = " where (garretra_agency.`PostingDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                Else
                    RESULT = " where (billmaster.`CreatedOn` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                End If

            End If
            Select Case CMB_REC_TYPE.SelectedIndex
                Case 0
                    RESULT &= " AND (RecType=2) "
                Case 1
                    RESULT &= " AND (RecType=1) "
                Case Else
            End Select
            ' Each filter is added only when its list shows text. Its EditValue is inserted
            ' unchanged into an IN (...) list.
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                RESULT &= " and (garretra_agency.companyid in (" & CMB_COMPANY.EditValue & ")) "
            End If
            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                ' In group-wise mode, GetGroupAccounts expands the selection into an account list
                ' before it goes into the IN clause.
                If Not CHK_SUPP_GRP_WISE.Checked Then
                    RESULT &= " and (garretra_agency.actrnasid in (" & CMB_SUPPLIER.EditValue & ")) "
                Else
                    Dim SuppAccounts As String = _COMNFUNC.GetGroupAccounts(CStr(CMB_SUPPLIER.EditValue), _CONN)
                    RESULT &= " and (garretra_agency.actrnasid in (" & SuppAccounts & ")) "
                End If

            End If
            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If Not CHK_CUST_GRP_WISE.Checked Then
                    RESULT &= " and (garretra_agency.refactrnasid in (" & CMB_CUSTOMER.EditValue & ")) "
                Else
                    Dim Custaccounts As String = _COMNFUNC.GetGroupAccounts(CStr(CMB_CUSTOMER.EditValue), _CONN)
                    RESULT &= " and (garretra_agency.refactrnasid in (" & Custaccounts & ")) "
                End If

            End If
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then
                RESULT &= " and (supp_city.trnasid in (" & CMB_SUPP_CITY.EditValue & ")) "
            End If
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then
                RESULT &= " and (cust_city.trnasid in (" & CMB_CUST_CITY.EditValue & ")) "
            End If
            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then
                RESULT &= " and (supp_st.trnasid in (" & CMB_SUPP_STATE.EditValue & ")) "
            End If
            If CMB_CUST_STATE.Text.Trim.Length > 0 Then
                RESULT &= " and (cust_st.trnasid in (" & CMB_CUST_STATE.EditValue & ")) "
            End If
            If CMB_SUB_BROKER.Text.Trim.Length > 0 Then
                RESULT &= " and (cust.acbrokercode in (" & CMB_SUB_BROKER.EditValue & ")) "
            End If
            If CMB_USER.Text.Trim.Length > 0 Then
                RESULT &= " and (USMT.uid in (" & CMB_USER.EditValue & ")) "
            End If

        Catch ex As Exception
            ' Any failure, including an unparsable date, returns an empty string, which the
            ' preview treats as a signal to stop.
            RESULT = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RESULT
    End Function

    ''' <summary>
    ''' Builds the period text for the report heading; entry-date mode adds a prefix so the reader
    ''' knows which date was filtered.
    ''' </summary>
    Private Function GetPeriod() As String
        Dim RESULT As String = ""

        Try
            If Not CHK_ENTRY_DT.Checked Then
                RESULT = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
            Else
                RESULT = "Entry Date From " & TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
            End If

        Catch ex As Exception
            RESULT = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RESULT
    End Function
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 closes, F5 previews and Escape goes back, each only when no Ctrl, Shift or Alt is
        ' held. Each works by clicking the matching button, so the button's own page checks still
        ' apply.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then
            BTN_PREVIEW.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If
    End Sub

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        ' The sender must be a TextEdit, or the CType cast throws.
        CType(sender, TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter in the from-date box moves to the to-date box, and Enter there moves back, so
        ' Enter cycles between the two dates.
        If Asc(e.KeyChar) = 13 Then
            Me.TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Me.TXT_DT_FROM.Focus()
        End If
    End Sub

    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter
        ' Sends Alt+Down so the supplier list opens its drop-down every time it gets focus,
        ' including after Back.
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Choosing a column repopulates the first filter list from the schema. Both conditions
        ' share CMB_OPERATOR.
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, CMB_FILTER_1, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub
    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        ' Same as the first condition, but fills the second filter list.
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text, CMB_FILTER_2, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub
End Class
