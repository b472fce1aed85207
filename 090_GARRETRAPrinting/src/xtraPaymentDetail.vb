' Drives a payment detail report screen: the constructor opens one MySQL connection that every
' later call shares, and xShow fills the filter controls and shows the form. Before showing,
' InitializeCtrls asks a temporary printer for the report's column schema, which feeds the
' condition comboboxes. A preview builds a WHERE clause from dates, checked lists, type and cheque
' range, plus a HAVING clause from up to two column conditions. The result prints into the preview
' on the second tab. Closing the form releases the schema and closes the connection.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.frm
Imports GARRETRA.Validators
Imports System.Drawing.Printing

Public Class xtraPaymentDetail
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor, passed to every helper and printer call, and closed only in
    ''' CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Not kept alive: a fresh printer is built for the schema request and for each preview.
    ''' </summary>
    Private _Printer As Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As verify
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer
    ''' <summary>
    ''' Column layout returned by the printer; used to fill and interpret the condition comboboxes
    ''' and the HAVING clause.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings()
        _VALIDATOR = New GARRETRA.Validators.verify()
        _REPORT_SCHEMA = New DataTable()

        ' A failed open is only reported, not rethrown, so the object is still built with a closed
        ' connection.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The fields must be set before InitializeCtrls runs, because it reads the company, user and
    ''' connection. If initialization fails, the form is closed and disposed without ever being
    ''' shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        _REPXFILE = pFormatFile.ToUpper
        If Me.InitializeCtrls Then
            ' With no format file, no layouts are loaded and a default title is used.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Payment Details" & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Payment Details"
                TXT_REP_TITLE.Text = "PAYMENT DETAIL REPORT"
            End If
            ' Restores saved control values for this menu tag, file and user; SetWinRepCtrlData in
            ' the preview handler stores them.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End If
    End Sub
    Private Function InitializeCtrls() As Boolean
        ' Nothing converts to False, so the function reports failure unless it reaches Return
        ' True.
        InitializeCtrls = Nothing
        Try
            TABCTRL.TabStop = False
            ' Index 0 makes GetWhere restrict mnuType to 401–499.
            CMB_FILTER.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            TXT_DT_FROM.EditValue = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.EditValue = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetRecPayAccountCheckedComboList(CMB_BOOK, AccountHead.ReceiveOrPayment, _CONN)
            _CTRLBNDING.SetRecPayAccountCheckedComboList(CMB_ACCOUNT, AccountHead.PartyAccount, _CONN)
            _CTRLBNDING.SetRecPayAccountCheckedComboList(CMB_BROKER, AccountHead.Broker, _CONN)
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.PaymentDetails, 0, 0, _CompanyID)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            ' This condition is never true, so the request returns no rows and only the table's
            ' columns are used.
            _Printer.ReportParamWhere = " WHERE (1=-1) "
            _Printer.ReportParamHaving = " "
            _Printer.ReportParamOrderby = " "
            ' DateTime.Parse throws on text it cannot read; the Catch then returns False and xShow
            ' closes the form.
            _Printer.ReportParamFromDate = DateTime.Parse(TXT_DT_FROM.Text)
            _Printer.ReportParamToDate = DateTime.Parse(TXT_DT_TO.Text)
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _REPORT_SCHEMA = _Printer.GetReportInitialSchema
            _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)
            _Printer = Nothing
            Return True
        Catch ex As Exception
            InitializeCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Printer = Nothing
        End Try
    End Function
    Private Sub CloseMe()
        Try
            _REPORT_SCHEMA.Dispose()
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            _REPORT_SCHEMA.Dispose()
        Catch ex As Exception
        Finally
            ' Runs even if a disposal above throws, so the connection is closed whenever CloseMe
            ' is reached.
            If Not IsNothing(_CONN) Then
                If (_CONN.State <> ConnectionState.Closed) Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    Private Sub agBrokerPnding_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Back acts only on the preview tab (index 1) and returns focus to the filter tab's
        ' account list.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_ACCOUNT.Select()
            CMB_ACCOUNT.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Preview acts only from the filter tab, so F5 on the preview tab does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.PaymentDetails, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = " "
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = Me.TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            _Printer.ReportParamWhere = GetWhere()
            ' Combines up to two column conditions with the chosen operator, using the schema to
            ' match each column.
            _Printer.ReportParamHaving = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, CMB_FILTER_1, CMB_FILTER_2, TXT_FILTER_STR_1, TXT_FILTER_STR_2, _REPORT_SCHEMA)
            _Printer.ReportParamOrderby = " "
            _Printer.ReportParamFromDate = DateTime.Parse(TXT_DT_FROM.Text)
            _Printer.ReportParamToDate = DateTime.Parse(TXT_DT_TO.Text)
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamEntryDateWise = False
            ' Only after a successful print are the control values saved under the chosen layout
            ' name and the preview tab shown.
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPriview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    Private Function GetWhere() As String
        ' Dates are written as year/month/day text inside the SQL, and both ends are included by
        ' BETWEEN.
        GetWhere = " where (recdtrn.`TransDate` between '" & DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
        Try
            ' Each checked list adds an IN filter only when it shows text. Its EditValue is placed
            ' inside IN (...) as it stands, so it must already be a comma-separated id list.
            If CMB_BOOK.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (recdtrn.mnuAcTransID in (" & CMB_BOOK.EditValue & ")) "
            If CMB_ACCOUNT.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (recdtrn.AcTransID in (" & CMB_ACCOUNT.EditValue & ")) "
            If CMB_COMPANY.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (recdtrn.CompanyID in (" & CMB_COMPANY.EditValue & ")) "
            If CMB_BROKER.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (recdtrn_trans.bcd in (" & CMB_BROKER.EditValue & ")) "
            ' Index 0 gives mnuType 401–499 and index 1 gives 301–399; any other index adds no
            ' type filter.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    GetWhere = GetWhere & " and (recdtrn.mnuType between 401 and 499) "
                Case 1
                    GetWhere = GetWhere & " and (recdtrn.mnuType between 301 and 399) "
            End Select
            ' The cheque range applies only when the upper bound is above 0. Val reads the leading
            ' number, so a blank lower bound counts as 0. Null cheque numbers also become 0, so
            ' with lower blank and upper 50 the filter is "between 0 and 50" and includes them.
            If Val(TXT_CHQ_TO.Text) > 0 Then
                GetWhere = GetWhere & " and (ifnull(cast(recdtrn.chq_no as signed),0) between " & Val(TXT_CHQ_FRM.Text) & " and " & Val(TXT_CHQ_TO.Text) & ") "
            End If
        Catch ex As Exception
            ' On error the WHERE text is empty, and the preview still runs with it.
            GetWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            ' Uses the date boxes' display text as shown, not reparsed dates.
            GetPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            GetPeriod = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no Ctrl, Shift or Alt held: F9 closes, F5 previews and
        ' Escape goes back.
        If ((Not (e.Control) _
                    And (Not (e.Shift) _
                    And (Not (e.Alt) _
                    And (e.KeyCode = Keys.F9))))) Then
            BTN_CLOSE.PerformClick()
        End If
        If ((Not (e.Control) _
                    And (Not (e.Shift) _
                    And (Not (e.Alt) _
                    And (e.KeyCode = Keys.F5))))) Then
            BTN_PREVIEW.PerformClick()
        End If
        If ((Not (e.Control) _
                    And (Not (e.Shift) _
                    And (Not (e.Alt) _
                    And (e.KeyCode = Keys.Escape))))) Then
            BTN_BACK.PerformClick()
        End If
    End Sub
    Private Sub TXT_DT_FROM_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Selecting all text on entry lets typing replace the whole date.
        DirectCast(sender, TextEdit).SelectAll()
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc of Enter is 13, the same value as Keys.Enter, so Enter moves focus on to the To date
        ' and then to the company list.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_COMPANY.Focus()
        End If
    End Sub

    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Choosing a condition column refills its filter list from the schema entry for that
        ' column.
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, CMB_FILTER_1, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub

    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text, CMB_FILTER_2, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub
End Class
