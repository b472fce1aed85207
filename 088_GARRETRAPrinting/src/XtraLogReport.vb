' Runs a user action log report form. The constructor opens one MySQL connection, and every later
' query and the printer reuse it. XShowMe stores the company, user and year, fills the filter
' controls, then shows the form. The preview button turns the filters into a SQL where clause and
' passes it to a printer object, which renders into the preview control. The tab control holds the
' filters at index 0 and the rendered report at index 1, and only code switches between them.
' Closing the form disposes it and the connection.
Imports GARRETRA.Printer

Public Class XtraLogReport

#Region "DECLARE VARIABLE"
    ''' <summary>
    ''' Built from the database name in the constructor; its connection string feeds mysqlConn.
    ''' </summary>
    Private garretraServices As RaldaDor.Services.Fetch
    Private mysqlConn As MySql.Data.MySqlClient.MySqlConnection
    Private garretraPrinter As GARRETRA.Printer.Printer
    Private garretraComman As GARRETRA.Common.comfunc
    Private garretraCtrlBind As GARRETRA.Common.ControlBindings
    Private garretraValidater As GARRETRA.Validators.verify

    Private company_Id As Integer
    Private usersId As Integer
    Private acYerar As String
#End Region

#Region "DEFAULT CONSTRUCTOR"
    ''' <summary>
    ''' If the connection fails to open, the error is only shown in a message box, and construction
    ''' still completes.
    ''' </summary>
    Public Sub New(databasename As String)
        InitializeComponent()
        'LOAD SERVICES
        garretraServices = New RaldaDor.Services.Fetch(databasename)
        mysqlConn = New MySql.Data.MySqlClient.MySqlConnection(garretraServices.GetConnectionString)
        garretraComman = New GARRETRA.Common.comfunc
        garretraCtrlBind = New GARRETRA.Common.ControlBindings
        garretraValidater = New GARRETRA.Validators.verify
        Try
            mysqlConn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "CUSTOM FUNCTIONS AND PROCEDURE"

    ''' <summary>
    ''' Call this right after the constructor. The fields are set before InitializeCtrls because the
    ''' period dates and company list are read using company_Id. If initialization fails, the form
    ''' is disposed without ever being shown.
    ''' </summary>
    Public Sub XShowMe(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, AcYear As String)
        Me.MdiParent = parant
        company_Id = CompanyID
        usersId = UserID
        acYerar = AcYear
        Me.Text = "User Action Log"
        If InitializeCtrls() Then
            Me.Show()
            TxtFromDate.Focus()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every step finishes. The first exception skips the remaining steps
    ''' and shows the error tagged [InitializeCtrls]. Report layouts come from the Reports\USERLOG
    ''' folder under the application directory.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim Ret As Boolean = False
        Dim DirString As String = My.Application.Info.DirectoryPath + "\Reports\USERLOG"

        Try

            garretraComman.LoadLayouts(cmbLayout, DirString, "", True, False, 0, Nothing, False)
            TABCTRL.TabStop = False
            PBAR_CTRL.EditValue = 0
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' With the tab headers hidden, the user cannot pick a page; BTN_PREVIEW and BTN_BACK
            ' switch pages.
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ' The date range starts at the company's own period start and end.
            TxtFromDate.EditValue = garretraValidater.GetCompanyPediodStart(company_Id, mysqlConn, 0, "")
            TxtToDate.EditValue = garretraValidater.GetCompanyPediodEnd(company_Id, mysqlConn, 0, "")
            garretraCtrlBind.SetCompanyCheckedCmbList(cmbCompany, company_Id, mysqlConn)
            garretraCtrlBind.SetMenuCheckedComboList(CmbMenus, mysqlConn)
            garretraCtrlBind.SetUserCheckedComboList(cmbUsers, mysqlConn)
            garretraCtrlBind.SetActionLogTypeCombo(cmbActionTypes, mysqlConn)
            garretraCtrlBind.SetActionLogParentMenuCombo(cmbParentMenu, mysqlConn)
            Ret = True
        Catch ex As Exception
            Ret = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Ret
    End Function

    ''' <summary>
    ''' Runs both from a failed XShowMe and from FormClosing. Exceptions are swallowed, and the
    ''' Finally block disposes the connection even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            ' THIS IS FOR FORM COMPONENT CLEARANCE
            garretraValidater = Nothing
            garretraServices = Nothing
            garretraComman = Nothing
            garretraCtrlBind = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysqlConn) Then mysqlConn.Dispose()
        End Try
    End Sub

#End Region

#Region "FORM CONTROLE EVENTS"
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
#End Region

#Region "BUTTON EVENT"
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Does something only on the preview page: it returns to the filters and focuses the action
    ''' type combo.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            cmbActionTypes.Select()
            cmbActionTypes.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Does something only on the filter page. Each click builds a new printer bound to the shared
    ''' connection and company. Only a successful ReportPrint switches to the preview page.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        Dim strwhere As String = ""
        If TABCTRL.SelectedTabPageIndex = 0 Then
            garretraPrinter = New GARRETRA.Printer.Printer(mysqlConn, GARRETRA.Common.Enumerations.PRINTMODEL.ActivityLogPrint, 0, 0, company_Id)
            garretraPrinter.ReportEmailBody = "We are sending user action log report for your verification"
            garretraPrinter.ReportEmailSubject = "USER ACTION LOG"
            garretraPrinter.ReportLayoutComboboxEdit = cmbLayout
            garretraPrinter.ReportLayoutRepxFileName = cmbLayout.Text
            garretraPrinter.ReportParamSelectedCompanies = CStr(cmbCompany.EditValue)
            garretraPrinter.ReportParamTitle = "USER ACTION LOG REPORT"
            ' The period shows the dates as typed, joined as "<from> to <to>".
            garretraPrinter.ReportParamPeriod = TxtFromDate.Text + " to " + TxtToDate.Text
            'REPORT GENERAL OPTIONS
            strwhere = GetWhere()
            garretraPrinter.ReportParamWhere = strwhere
            garretraPrinter.ReportParamHaving = ""
            garretraPrinter.ReportProgressBar = PBAR_CTRL
            garretraPrinter.ReportParamEntryDateWise = False
            If garretraPrinter.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintLayout, SASPREVIEW, True, 1) Then
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
#End Region

#Region "CUSTOM FUNCTIONS"

    ''' <summary>
    ''' Always starts with the date range and appends one "and" clause per non-empty filter.
    ''' Checked-list combos put their EditValue list inside IN. Parent menu and action type are
    ''' escaped and quoted as single values. Example: with only users 3 and 7 checked, the result is
    ''' " where (logs.actiondt between '&lt;from&gt;' and '&lt;to&gt;') and (logs.userid in (3, 7))
    ''' ".
    ''' </summary>
    Private Function GetWhere() As String
        Dim strRet As String = ""
        Try
            ' Parsing uses the current culture, and the dates are rewritten as yyyy/MM/dd for the
            ' SQL comparison. An unparsable date jumps to the Catch block.
            Dim FromDt As String = Date.Parse(TxtFromDate.Text).ToString("yyyy/MM/dd")
            Dim ToDt As String = Date.Parse(TxtToDate.Text).ToString("yyyy/MM/dd")
            strRet = " where (logs.actiondt between '" + FromDt + "' and '" + ToDt + "') "
            If cmbCompany.Text.Trim.Length > 0 Then strRet = strRet & "and (logs.coid in (" & cmbCompany.EditValue & ")) "
            If cmbUsers.Text.Trim.Length > 0 Then strRet = strRet & "and (logs.userid in (" & cmbUsers.EditValue & ")) "
            If cmbParentMenu.Text.Trim.Length > 0 Then strRet = strRet & "and (logs.parentmenu='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(cmbParentMenu.Text) + "') "
            If CmbMenus.Text.Trim.Length > 0 Then strRet = strRet & "and (logs.menutype in (" & CmbMenus.EditValue & ")) "
            If cmbActionTypes.Text.Trim.Length > 0 Then strRet = strRet & "and (logs.actiontype='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(cmbActionTypes.Text) + "') "
        Catch ex As Exception
            strRet = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return strRet
    End Function
#End Region

    'KEY BOARD COTROLES FOR FORM
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' The shortcuts fire only with no Ctrl, Shift or Alt held. F9 closes the form, F5 previews
        ' and Escape goes back, each by clicking the matching button.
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

End Class
