' Report form that collects a date range, companies, bill books, accounts, items, a pending or
' paid filter and up to two column conditions. It turns these into SQL WHERE and HAVING text and
' hands that text to a GARRETRA.Printer.Printer, which renders a preview on a second tab. The
' constructor opens one MySqlConnection, and every later step reuses it. xShow must be called
' next: it stores the company, user and layout values, fills the controls and shows the form as an
' MDI child. Closing by button, F9 or the form's own close goes through CloseMe, which releases
' the helpers and closes the connection.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations


Public Class xtraPurchaseOrderStock

#Region "DECLARATION"
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer
    ''' <summary>
    ''' Column schema taken from GetReportInitialSchema in InitializeCtrls. The same table feeds
    ''' SetConditionComboboxes, SetConditionFilters and GenerateHavingCondition, so the condition
    ''' lists and the HAVING text work from one column set.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable
#End Region
#Region "CONSTRUCTOR"
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New comfunc
        _CTRLBNDING = New ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        _REPORT_SCHEMA = New DataTable
        ' A failed open is only reported in a message box, and the form is still constructed with
        ' the unopened connection.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, _
            ByVal CompanyID As Integer, _
            ByVal UserID As Integer, _
            ByVal MenuTag As Integer, _
            ByVal pRepFilePath As String, _
            ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The upper-cased name goes to TXT_REP_TITLE, LoadLayouts and GetWinRepCtrlData. The
        ' window caption keeps pFormatFile in its original casing.
        _REPXFILE = pFormatFile.ToUpper
        ' If InitializeCtrls returns False, the form is never shown; CloseMe disposes it and
        ' closes the connection.
        If InitializeCtrls() Then
            ' A blank or whitespace-only file name, such as "  ", falls to the generic title, and
            ' no layouts are loaded into CMB_LAYOUT.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Purchase Order Stock - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Purchase Order Stock"
                TXT_REP_TITLE.Text = "PURCHASE ORDER STOCK"
            End If
            ' Paired with SetWinRepCtrlData, which a successful preview calls with the same layout
            ' control, tag and user.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            Me.TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub
#End Region
#Region "FUNCTIONS"
    Private Function InitializeCtrls() As Boolean
        ' Nothing assigned to a Boolean is False, so the result stays False unless the Try block
        ' runs to its end.
        InitializeCtrls = Nothing
        Dim _OBJPRINT As GARRETRA.Printer.Printer
        Try
            TABCTRL.TabStop = False
            ' Index 0 makes GetWhere add the pending condition by default.
            Me.CMB_FILTER.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[False]
            ' With the headers hidden, pages change only through BTN_PREVIEW and BTN_BACK or their
            ' F5 and Escape keys.
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]

            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_BOOK, _CONN, ACCOUNTTYPES.BILL_BOOKS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_ACCOUNT, _CONN, ACCOUNTTYPES.ALL, "")
            Me._CTRLBNDING.SetItemCheckedCmbList(Me.CMB_ITEMS, Me._CONN, "")

            'Create Printer object
            _OBJPRINT = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.PURCHASEORDERSTOCK_REPORT, 0, 0, _CompanyID)
            'Apply Initial Variables
            _OBJPRINT.ReportParamTitle = TXT_REP_TITLE.Text
            ' If EditValue is Nothing, ToString throws. The Catch then makes InitializeCtrls
            ' return False.
            _OBJPRINT.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _OBJPRINT.ReportParamPeriod = GetPeriod()
            ' 1=-1 is never true, so no rows match. This printer object is only used here to
            ' obtain the report schema.
            _OBJPRINT.ReportParamWhere = " WHERE (1=-1) "
            _OBJPRINT.ReportParamHaving = " "
            _OBJPRINT.ReportParamOrderby = " "
            _OBJPRINT.ReportParamChildTable = "ctrans"

            _REPORT_SCHEMA = _OBJPRINT.GetReportInitialSchema()
            _COMNFUNC.SetConditionComboboxes(Me.CMB_COND_1, Me.CMB_COND_2, Me.CMB_OPERATOR, _REPORT_SCHEMA)
            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _OBJPRINT = Nothing
        End Try
    End Function
    Private Sub CloseMe()
        Try
            ' The empty Catch ignores any failure while releasing, and the Finally block still
            ' closes the connection.
            _REPORT_SCHEMA.Dispose()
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
                ' ConnectionState value 0 is Closed, so Close is called only on a connection that
                ' is not already closed.
                If Not _CONN.State = 0 Then
                    _CONN.Close()
                End If
            End If
        End Try

    End Sub
#End Region
#Region "EVENTS"
    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Back acts only on the preview page (index 1). It returns to the criteria page and puts
        ' focus on CMB_ACCOUNT.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_ACCOUNT.Select()
            CMB_ACCOUNT.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Preview builds a report only from the criteria page, so F5 pressed on the preview page
        ' does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then

            ' Each preview creates a new printer and replaces the one held in _Printer. It uses
            ' the STOCK_PURCHAE_ORDER model, not the PURCHASEORDERSTOCK_REPORT model that
            ' InitializeCtrls used for the schema.
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.STOCK_PURCHAE_ORDER, 0, 0, _CompanyID)
            'Reset Email Subject & Body
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = " "
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            _Printer.ReportParamWhere = GetWhere()
            _Printer.ReportParamHaving = _COMNFUNC.GenerateHavingCondition(Me.CMB_COND_1, Me.CMB_COND_2, Me.CMB_OPERATOR, _
                                                                            Me.CMB_FILTER_1, Me.CMB_FILTER_2, _
                                                                            Me.TXT_FILTER_STR_1, Me.TXT_FILTER_STR_2, _REPORT_SCHEMA)
            _Printer.ReportParamOrderby = " "
            _Printer.ReportProgressBar = Me.PBAR_CTRL
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamEntryDateWise = False
            ' CHK_COMP_CHLN picks the child table passed to the printer: "ctrans" when checked,
            ' otherwise "btrans".
            _Printer.ReportParamChildTable = IIf(CHK_COMP_CHLN.Checked, "ctrans", "btrans")
            ' Only after a successful print are the control values saved under the current layout
            ' name and the preview page shown.
            If _Printer.ReportPrint(Me.MdiParent, PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

    Private Function GetWhere() As String
        ' Both dates are parsed from the editors' text and written as yyyy/MM/dd inside an
        ' inclusive BETWEEN. This line sits outside the Try, so a parse failure is not caught here
        ' and passes up to BTN_PREVIEW_Click.
        GetWhere = " WHERE (BILLMASTER.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
        Try
            ' Each list filter is added only when the combo's visible text is not blank. Its
            ' EditValue is pasted as-is into IN (...), so it has to read as a comma-separated ID
            ' list: an EditValue of "3, 7" gives "and (BILLMASTER.`CoID` in (3, 7))".
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (BILLMASTER.`CoID` in (" & CMB_COMPANY.EditValue & ")) "
            End If
            If CMB_BOOK.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (BILLMASTER.mnuAcTransID in (" & CMB_BOOK.EditValue & ")) "
            End If
            If CMB_ACCOUNT.Text.Trim.Length > 0 Then
                ' When group-wise is checked, the selected account IDs go through
                ' GetGroupAccounts, and its result becomes the IN list.
                If CHK_GRPWISE.Checked Then
                    GetWhere = GetWhere & " and (BILLMASTER.AcTrnasID in (" & _COMNFUNC.GetGroupAccounts(CMB_ACCOUNT.EditValue, _CONN) & ")) "
                Else
                    GetWhere = GetWhere & " and (BILLMASTER.AcTrnasID in (" & CMB_ACCOUNT.EditValue & ")) "
                End If
            End If
            ' Any index other than 0 or 1 adds no clearance condition, so bills of both states are
            ' included.
            Select Case CMB_FILTER.SelectedIndex
                Case 0 'pending
                    GetWhere = GetWhere & " and (BILLMASTER.takacleared='0') "
                Case 1 'Paid
                    GetWhere = GetWhere & " and (BILLMASTER.takacleared='1') "
            End Select

            If CMB_ITEMS.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (ctrans.ITEMCODE in (" & CMB_ITEMS.EditValue & ")) "
            End If
        Catch ex As Exception
            ' On any failure the function returns an empty string, not the partly built clause.
            GetWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            ' Joins the two date editors' text exactly as shown with " to ". The result becomes
            ' the period parameter both when the schema is read and at preview.
            GetPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            GetPeriod = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only when Ctrl, Shift and Alt are all up. It goes through the
        ' button's PerformClick, so the button handler's page checks still apply.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then 'Close
            BTN_CLOSE.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then 'Preview
            BTN_PREVIEW.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then 'Back
            BTN_BACK.PerformClick()
        End If
    End Sub
    Private Sub TXT_DT_FROM_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus from the start date to the end date, and from there to the company
        ' list.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.Focus()
        End If
    End Sub
    Private Sub TXT_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_COMPANY.Focus()
        End If
    End Sub
    Private Sub CMB_COND_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Choosing a column in either condition combo refreshes the matching filter list from the
        ' report schema, with CMB_OPERATOR passed along as well.
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, Me.CMB_FILTER_1, _REPORT_SCHEMA, Me.CMB_OPERATOR)
    End Sub
    Private Sub CMB_COND_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(Me.CMB_COND_2.Text, Me.CMB_FILTER_2, _REPORT_SCHEMA, Me.CMB_OPERATOR)
    End Sub
#End Region
End Class
