' A child form of an MDI parent that collects filters for an agency check-list report and shows
' its print preview. The constructor opens one MySQL connection, and xShow then fills the filter
' controls, loads report layouts and restores saved control values before showing the form. The
' preview button builds a period caption and a WHERE clause from the filters and hands both to a
' Printer; on success it saves the control values and switches to the preview tab. CloseMe
' releases the helpers and closes the connection, both when setup fails and whenever the form
' closes.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports RaldaDor.Services
Imports GARRETRA.Validators
Imports GARRETRA.Printer
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core.ConfigSetting

Public Class xtraAGCheckList
    Dim _Services As Fetch
    ''' <summary>
    ''' The single connection opened in the constructor; every lookup, layout call and the Printer
    ''' use it until CloseMe closes it.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _Printer As GARRETRA.Printer.Printer
    Dim _COMNFUNC As comfunc
    Dim _CTRLBNDING As ControlBindings
    Dim _VALIDATOR As verify
    Dim _CompanyID As Integer
    Dim _UserID As Integer
    Dim _REPXPATH As String   'Global Report layout file path for each module
    Dim _REPXFILE As String   'Global Report layout file for each module
    Dim _REPTAG As Integer    'Global Report Tag for each module
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New comfunc
        _CTRLBNDING = New ControlBindings
        _VALIDATOR = New verify
        Try
            ' A failed open is only reported, so the form is still built and later calls use an
            ' unopened connection.
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, _
                     ByVal UserID As Integer, ByVal MenuTag As Integer, _
                     ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' Upper-cased for layout loading and the saved control data, while the window and report
        ' titles keep the caller's casing; pFormatFile must not be Nothing, or ToUpper throws.
        _REPXFILE = pFormatFile.ToUpper
        If InitializeCtrls() Then
            ' With no format file, no layouts are loaded and the title falls back to CHECK LIST.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Check List [Agency] - " & pFormatFile
                TXT_REP_TITLE.Text = pFormatFile
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Check List [Agency]"
                TXT_REP_TITLE.Text = "CHECK LIST"
            End If
            ' Restores this user's saved control values, keyed by menu tag and format file, after
            ' the combos are filled so the restored selections have items to match.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            ' Setup failed, so the form is disposed without ever being shown.
            CloseMe()
        End If
    End Sub
    Private Function InitializeCtrls() As Boolean
        InitializeCtrls = False
        Try
            ' The tab headers are hidden, so the form acts as two pages: page 0 holds the filters
            ' and page 1 the preview, switched only by the preview and back buttons.
            TABCTRL.TabStop = False
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ' Both dates start as today in dd/MM/yyyy text, which GetWhere later reads back with
            ' Date.Parse.
            TXT_DT_FROM.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_DT_TO.Value = Now.Date.ToString("dd/MM/yyyy")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", True, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, Enumerations.ACCOUNTTYPES.CREDITORS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, Enumerations.ACCOUNTTYPES.DEBTORS, "")
            _CTRLBNDING.SetUserCheckedCmbList(CMB_USER, _CONN, _Services.GetDBPrefix)
            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub CloseMe()
        Try
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            ' Exceptions from disposing are swallowed, and the Finally block still closes the
            ' connection if it is open.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Back only acts from the preview page; it returns to the filters and puts focus on the
        ' supplier combo, whose Enter handler opens its dropdown.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, Enumerations.PRINTMODEL.AGENCY_CHECK_LIST, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = "Agency Check List"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportProgressBar = PBAR_CTRL
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere()
            ' An empty clause means GetWhere failed and already showed the error, so nothing is
            ' printed. The Printer has been created and configured by this point.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            If _Printer.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                ' Control values are saved only after a successful print, keyed by the layout name
                ' chosen in CMB_LAYOUT.
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    Private Function GetWhere() As String
        GetWhere = ""
        Try
            ' The voucher range wins only when both ends are non-zero; Val gives 0 for blank or
            ' non-numeric text. For example, FRM "100" and TO "250" give " where
            ' (recdtrn_ag.VoucherNo between 100 and 250) ", and the dates are ignored.
            If Val(TXT_VH_FRM.Text) <> 0 And Val(TXT_VH_TO.Text) <> 0 Then
                GetWhere = " where (recdtrn_ag.VoucherNo between " & CLng(Val(TXT_VH_FRM.Text)) & " and " & CLng(Val(TXT_VH_TO.Text)) & ") "
            Else
                ' Dates are parsed with Date.Parse and rewritten as yyyy/MM/dd, so the SQL literal
                ' does not depend on how the boxes display them.
                GetWhere = " where (recdtrn_ag.TransDate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If
            ' The combo's EditValue is placed as-is inside IN (...), so it must already be a
            ' comma-separated list of ids. The filter is skipped when the combo's text is blank.
            If CMB_COMPANY.Text.Trim.Length > 0 Then GetWhere = GetWhere & " AND (recdtrn_ag.CompanyID IN (" & CMB_COMPANY.EditValue & ")) "

            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                If CHK_SUPP_GRP_WISE.Checked = False Then
                    GetWhere = GetWhere & " AND (SUPP.TrnasID IN (" & CMB_SUPPLIER.EditValue & ")) "
                Else
                    ' In group-wise mode, the selected accounts are expanded by GetGroupAccounts
                    ' into the account ids used in the IN list.
                    GetWhere = GetWhere & " AND (SUPP.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
                End If
            End If

            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If CHK_CUST_GRP_WISE.Checked = False Then
                    GetWhere = GetWhere & " AND (CUST.TrnasID IN (" & CMB_CUSTOMER.EditValue & ")) "
                Else
                    GetWhere = GetWhere & " AND (CUST.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "
                End If
            End If


        Catch ex As Exception
            ' Any error returns an empty string, and the preview is then not run.
            GetWhere = ""
            XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            ' Uses the same test as GetWhere, so the printed period always describes the filter
            ' actually applied.
            If Val(TXT_VH_FRM.Text) <> 0 And Val(TXT_VH_TO.Text) <> 0 Then
                GetPeriod = "VOUCHER FROM " & TXT_VH_FRM.Text & " TO " & TXT_VH_TO.Text
            Else
                GetPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
            End If
        Catch ex As Exception
            GetPeriod = ""
            XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only unmodified keys act: F9 closes, F5 previews and Escape goes back, each through the
        ' button's click so the same checks run.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
        End If
    End Sub


    Private Sub TXT_DT_FROM_Enter(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter (character 13) moves focus from the from-date to the to-date, and the handler
        ' below sends it back.
        If Asc(e.KeyChar) = 13 Then TXT_DT_TO.Focus()
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = 13 Then TXT_DT_FROM.Focus()
    End Sub

    Private Sub CMB_SUPPLIER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_SUPPLIER.Enter
        ' Sends Alt+Down so the supplier dropdown opens as soon as the combo gains focus.
        SendKeys.Send("%{DOWN}")
    End Sub

End Class
