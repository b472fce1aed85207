' Collects filter criteria for the agency outstanding list and previews it through the GARRETRA
' Printer. The constructor opens one MySQL connection that every later step shares. xShow stores
' the caller's company, user, report tag and layout file, then fills the controls through
' InitializeCtrls. If that succeeds, it loads saved layouts and control values and shows the form;
' otherwise it closes the form. The preview button builds a Printer from the current filters, and
' a successful preview saves the control values and switches to the preview tab. Back returns to
' the filter tab, and closing runs CloseMe to release the helpers and the connection.
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common.ControlBindings
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

Imports GARRETRA.Printer
Imports DevExpress.XtraEditors

Partial Public Class xtraAGOutStandingList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The connection is opened at once and a failure only shows a message, so later queries run
    ''' against a connection that is not open.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _REPORT_SCHEMA = New DataTable
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify

        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Call this instead of Show. It stores the context that InitializeCtrls and the preview read,
    ''' so these assignments must come before InitializeCtrls.
    ''' </summary>
    Public Overloads Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)

        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID

        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        _REPXFILE = pFormatFile.ToUpper
        If InitializeCtrls() = True Then
            ' An empty format file skips loading layouts and leaves the file name out of the
            ' caption.
            If _REPXFILE.Trim.Length > 0 Then
                Text = "Outstanding List [Agency] - " + pFormatFile

                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, False, False, 0, Nothing, False)

            Else
                Text = "Outstanding List [Agency]"
            End If
            ' Restores control values saved for this report tag and user; the preview writes them
            ' back with SetWinRepCtrlData.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_FRM_DT.Focus()
        Else : CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Sets the date range to the company period, fills the checked lists and sets the default
    ''' selections. On the filter tab it builds a Printer whose where clause is "(1=2)", so
    ''' GetReportInitialSchema returns columns with no rows. Those columns then feed the condition
    ''' comboboxes. Returns False and shows the error if any step throws.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim _retVAL As Boolean = False
        Try
            TABCTRL.TabStop = False
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True

            Me.TXT_FRM_DT.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            Me.TXT_TO_DT.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", True, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, ACCOUNTTYPES.CREDITORS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, ACCOUNTTYPES.DEBTORS, "")
            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)
            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUB_BROKER, _CONN, ACCOUNTTYPES.BROKER, "")
            _CTRLBNDING.SetSingleColumnUniqueValueComboList(CMB_DOCBY, "accountmaster", "doc_by", _CONN, "")
            CMB_COMM_MODE.SelectedIndex = 4
            CMB_FILTER.SelectedIndex = 0
            PBAR.EditValue = 0
            If TABCTRL.SelectedTabPageIndex = 0 Then
                _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.AG_PEND_LIST, 0, 0, _CompanyID)
                _Printer.ReportEmailBody = "We are sending Outstanding List for your kind verification."
                _Printer.ReportEmailSubject = "Outstanding List"
                _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
                _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
                _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
                _Printer.ReportParamTitle = " "
                _Printer.ReportParamPeriod = GetPeriod()
                ' The clause "(1=2)" is always false in SQL, so no data rows are fetched for the
                ' schema.
                _Printer.ReportParamWhere = "where (1=2) "
                _Printer.ReportParamGroupby = " where (1=2) "
                _Printer.ReportParamHaving = ""
                _Printer.ReportParamEntryDateWise = False
                _Printer.ReportParamOrderby = GetOrderBy()

                _REPORT_SCHEMA = _Printer.GetReportInitialSchema
                _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)
            End If
            _retVAL = True
        Catch ex As Exception
            _retVAL = False
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _retVAL
    End Function

    ''' <summary>
    ''' Drops the helper references and disposes the form. The Finally block still closes the
    ''' connection if disposing throws, while the empty Catch swallows the exception.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If Not IsNothing(_REPORT_SCHEMA) Then _REPORT_SCHEMA.Dispose()
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts only when the preview tab is showing, and moves the focus back to the start date.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            TXT_FRM_DT.Select()
            TXT_FRM_DT.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Printer on every preview so each run uses the current filters, layout and
    ''' progress bar.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        Dim _wherepart As String = ""
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.AG_PEND_LIST, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Outstanding List for your kind verification."
            _Printer.ReportEmailSubject = "Outstanding List"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text

            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = " "
            _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere(_wherepart)
            ' An empty where clause stops the preview before anything is printed.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            _Printer.ReportParamHaving = GetHaving()
            _Printer.ReportParamOrderby = GetOrderBy()
            _Printer.ReportProgressBar = PBAR
            _Printer.ReportParamEntryDateWise = CHK_RECD_DETLS.Checked
            ' When forwarded cheques are off, the group-by parameter gets the always-false "(1=2)"
            ' clause. When they are on, _wherepart is limited to pay_tble.paydt later than seven
            ' days from today; run on the 1st, only payments dated after the 8th qualify.
            If CHK_FRWDCHQ.Checked = False Then
                _Printer.ReportParamGroupby = " where (1=2) "
            Else
                _wherepart += " and (pay_tble.paydt)>date_add(current_date,interval 7 day) "
                _Printer.ReportParamGroupby = _wherepart
            End If

            ' Only after a successful preview are the layout and control values saved and the
            ' preview tab selected.
            If _Printer.ReportPrint(Me.MdiParent, PrintMethod.PrintPreview, SASPREVIEW, True, 1) = True Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Select()
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

End Class
