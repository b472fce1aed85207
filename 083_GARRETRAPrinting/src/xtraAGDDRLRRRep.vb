''' <summary>
''' Provides a filter-and-preview window for the agency DD return report. Construction opens one
''' MySQL connection that every later query in the form shares. xShow then stores the caller's
''' context, fills the criteria controls, applies any saved control values and shows the form as an
''' MDI child. The Preview button turns the criteria into a SQL WHERE clause and a period caption,
''' passes them with the chosen layout to a GARRETRA printer, and on success saves the control
''' values and moves to the preview tab. Closing the form, or failing to initialise, releases the
''' helpers and closes the connection.
''' </summary>
Public Class xtraAGDDRLRRRep
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify

    Private _CompanyID As Integer
    Private _UserID As Integer
    ''' <summary>
    ''' Folder passed to LoadLayouts when listing layouts for the format file.
    ''' </summary>
    Private _REPXPATH As String
    ''' <summary>
    ''' Stored upper-cased; a blank value means no layout list is loaded and the default title is
    ''' used.
    ''' </summary>
    Private _REPXFILE As String

    ''' <summary>
    ''' Menu tag from the caller; with the user ID it is passed to both the read and the write of
    ''' saved control values.
    ''' </summary>
    Private _REPTAG As Integer

    Public Sub New(databasename As String)
        InitializeComponent()

        _Services = New RaldaDor.Services.Fetch(databasename)
        ' Built from the service's connection string for the given database and reused by every
        ' binding, query and printer call in this form.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify

        ' A failed open is only reported, and construction still completes with the connection
        ' left closed.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Call after construction. Context fields are set before InitializeCtrls because the company
    ''' list and period defaults use _CompanyID and _UserID.
    ''' </summary>
    Public Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, pRepFilePath As String, ByVal pFormatFile As String)
        MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        _REPXFILE = pFormatFile.ToUpper

        If InitializeCtrls() Then
            ' Uses the upper-cased name for the test, the report title and the layout lookup, but
            ' the caller's original text in the window caption.
            If _REPXFILE.Trim.Length > 0 Then
                Text = "DD Return Report [Agency] - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Text = "DD Return Report [Agency]"
                TXT_REP_TITLE.Text = "DD RETURN REPORT"
            End If

            ' Runs after the defaults are set, so anything it writes into layoutMainCtrl's
            ' controls takes precedence over them.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)

            Show()
            TXT_DT_FROM.Focus()
        Else
            ' On failure the form is disposed without being shown.
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every default and list binding below succeeds; any exception is
    ''' reported and makes xShow close the form.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        InitializeCtrls = False
        Try
            TABCTRL.TabStop = False
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True

            ' Index 0 of each combo selects uncleared returns and all entry types, matching the
            ' mapping in GetWhere.
            CMB_FILTER.SelectedIndex = 0
            CMB_ETYPE.SelectedIndex = 0

            ' The default date range is the company's period start and end.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN)
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN)

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID)
            ' Supplier and salesman lists are both filled with broker accounts, and the customer
            ' list with debtors.
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.DEBTORS)

            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)

            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)

            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SALESMAN, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.Broker)
            _CTRLBNDING.SetCityCheckedComboList(CMB_SALESMAN_CITY, _CONN)

            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Shared by the closing event and the failed-initialisation path. Errors while disposing are
    ''' ignored, and the Finally block still closes the connection if it is not already closed.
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
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(sender As System.Object, e As System.EventArgs) Handles BTN_BACK.Click
        ' Acts only from the preview tab (index 1). It returns to the criteria tab and puts focus
        ' on the supplier combo.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select() : CMB_SUPPLIER.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As System.Object, e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Works only from the criteria tab, so F5 pressed on the preview tab does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            ' A new printer is created for each preview, using the current layout choice and
            ' criteria.
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.DDRETURN, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending DD Return List for your kind verification."
            _Printer.ReportEmailSubject = "DD Retrun List"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = _REPXFILE
            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim pWhere As String = GetWhere()
            ' GetWhere returns an empty string only after reporting its own error, so the preview
            ' is abandoned without a second message.
            If pWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = pWhere
            _Printer.ReportParamHaving = " "
            ' Control values are saved only when the print preview succeeds. They are keyed by the
            ' layout text, and focus then moves to the preview tab.
            If _Printer.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts from a date-range condition and appends AND conditions. A list filter is added only
    ''' when its combo shows text, and its EditValue is placed directly inside IN (...). The aliases
    ''' used (ddretmst_ag, SUPP_CITY, CUST_ST, SMAN_CITY and others) must exist in the printer's
    ''' report query.
    ''' </summary>
    Private Function GetWhere() As String
        GetWhere = " WHERE "

        Try
            ' Date.Parse reads the editors' text. Unparsable text throws, and the Catch below then
            ' turns the whole clause into an empty string.
            GetWhere &= "(ddretmst_ag.`TDATE` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "

            ' When group-wise is checked, the selected accounts are first expanded by
            ' GetGroupAccounts before going into IN (...). Customers are handled the same way.
            If Not CHK_SUPP_GRP_WISE.Checked Then
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                    GetWhere &= " and (ddretmst_ag.`SUPPID` in (" & CMB_SUPPLIER.EditValue & ")) "
                End If
            Else
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                    GetWhere &= " and (ddretmst_ag.`SUPPID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_SUPPLIER.EditValue), _CONN) & ")) "
                End If
            End If

            If Not CHK_CUST_GRP_WISE.Checked Then
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                    GetWhere &= " and (ddretmst_ag.`CUSTID` in (" & CMB_CUSTOMER.EditValue & ")) "
                End If
            Else
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                    GetWhere &= " and (ddretmst_ag.`CUSTID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_CUSTOMER.EditValue), _CONN) & ")) "
                End If
            End If

            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then
                GetWhere &= " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
            End If

            If CMB_CUST_CITY.Text.Trim.Length > 0 Then
                GetWhere &= " and (CUST_CITY.`TrnasID` in (" & CMB_CUST_CITY.EditValue & ")) "
            End If

            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then
                GetWhere &= " and (SUPP_ST.`TrnasID` in (" & CMB_SUPP_STATE.EditValue & ")) "
            End If

            If CMB_CUST_STATE.Text.Trim.Length > 0 Then
                GetWhere &= " and (CUST_ST.`TrnasID` in (" & CMB_CUST_STATE.EditValue & ")) "
            End If

            If CMB_COMPANY.Text.Trim.Length > 0 Then
                GetWhere &= " and (ddretmst_ag.`COID` in (" & CMB_COMPANY.EditValue & ")) "
            End If

            If CMB_SALESMAN.Text.Trim.Length > 0 Then
                GetWhere &= " and (ddretmst_ag.`SMANAC` in (" & CMB_SALESMAN.EditValue & ")) "
            End If

            If CMB_SALESMAN_CITY.Text.Trim.Length > 0 Then
                GetWhere &= " and (SMAN_CITY.`TrnasID` in (" & CMB_SALESMAN_CITY.EditValue & ")) "
            End If

            ' Index 0 adds no condition, and any other index n filters ETYPE = n - 1. For example,
            ' index 2 gives ETYPE=1.
            Select Case CMB_ETYPE.SelectedIndex
                Case 0

                Case Else
                    GetWhere &= " and (ddretmst_ag.ETYPE=" & CMB_ETYPE.SelectedIndex - 1 & ") "
            End Select

            ' 0 keeps uncleared returns, 1 keeps cleared ones and 2 keeps DDTOPARTY='1'. Any other
            ' index adds nothing.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    GetWhere &= " and (ddretmst_ag.CLEAR='0') "
                Case 1
                    GetWhere &= " and (ddretmst_ag.CLEAR='1') "
                Case 2
                    GetWhere &= " and (ddretmst_ag.DDTOPARTY='1') "
            End Select

        Catch ex As Exception
            ' An empty result is the failure signal that BTN_PREVIEW_Click checks.
            GetWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Caption built from the two date editors' displayed text, exactly as shown, for the report's
    ''' period parameter.
    ''' </summary>
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            GetPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            GetPeriod = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub agBrokerPnding_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no Ctrl, Shift or Alt. PerformClick sends it through the
        ' button handlers, so their tab checks still apply.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.F9 Then BTN_CLOSE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.F5 Then BTN_PREVIEW.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Windows.Forms.Keys.Escape Then BTN_BACK.PerformClick()
    End Sub

    Private Sub TXT_DT_FROM_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves to the end date, and Enter there returns to the start date, so Enter cycles
        ' between the two fields.
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then TXT_DT_TO.Focus()
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then TXT_DT_FROM.Focus()
    End Sub

    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As System.EventArgs) Handles CMB_SUPP_STATE.Enter, CMB_CUST_CITY.Enter, CMB_CUSTOMER.Enter, CMB_CUST_STATE.Enter, CMB_SUPP_CITY.Enter, CMB_SUPPLIER.Enter
        ' Sending Alt+Down opens the drop-down list as soon as one of these combos gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub
End Class
