''' <summary>
''' Builds a menu-to-menu stock report: the form collects a date range, companies, parent and child
''' menus, designs and products, turns them into SQL WHERE and HAVING fragments, and hands these to
''' a printer object that renders into an embedded preview control. The constructor opens one MySQL
''' connection that the form keeps for its whole life. xShow must be called next to fill the
''' controls, load layouts and show the form, and CloseMe releases everything and closes the
''' connection. Tab page 0 holds the filters and tab page 1 the preview, and F5, F9 and Escape map
''' to preview, close and back.
''' </summary>
Public Class xtraMenuStock

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and passed to every helper call on this form; it is closed only in
    ''' CloseMe.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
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
    ''' Column schema of the report, fetched once in InitializeCtrls; the condition comboboxes and
    ''' GenerateHavingCondition both read it, so it must be filled before any preview.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable
    Private sysMange As sysmanage.APIImplements

    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc()
        _CTRLBNDING = New GARRETRA.Common.ControlBindings()
        _VALIDATOR = New GARRETRA.Validators.verify()
        _REPORT_SCHEMA = New DataTable()
        sysMange = New sysmanage.APIImplements
        Try
            ' A failure here only shows a message and the form is still constructed, so the later
            ' calls in xShow run against a closed connection.
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, _
                    ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The upper-cased name drives layout loading, the title box and saved control data, while
        ' the caption keeps pFormatFile's original case.
        _REPXFILE = pFormatFile.ToUpper
        ' When initialization fails, the form is disposed without ever being shown.
        If InitializeCtrls() = True Then
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Stock on Menu - " + pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Stock on Menu"
                TXT_REP_TITLE.Text = "STOCK ON MENU"
            End If
            ' Called with the same tag and user that BTN_PREVIEW later passes to SetWinRepCtrlData
            ' after a successful preview.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    Private Function InitializeCtrls() As Boolean
        Dim ret As Boolean = False
        Dim _PRINOBJCT As GARRETRA.Printer.Printer
        Try
            TABCTRL.TabStop = False
            ' In BTN_PREVIEW, index 0 adds a bal_pcs>0 test to HAVING and index 1 adds bal_pcs=0;
            ' any other index adds nothing.
            CMB_FILTER.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' With the headers hidden, the user moves between the filter and preview pages only
            ' through Preview and Back.
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetMenuCheckedCmbList(CMB_PMENU, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.ALL, _UserID, False, False)
            _CTRLBNDING.SetMenuCheckedCmbList(CMB_CMENU, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.ALL, _UserID, False, False)
            _CTRLBNDING.SetItemCheckedCmbList(CMB_PRODUCTS, _CONN, "")
            _CTRLBNDING.SetDesignCheckedCmbList(CMB_DESIGN, _CONN, False)
            _PRINOBJCT = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.DESIGN_MENU_TO_MENU_STOCK, 0, 0, _CompanyID)
            _PRINOBJCT.ReportParamTitle = TXT_REP_TITLE.Text
            _PRINOBJCT.ReportParamPeriod = GetPeriod()
            ' (1=-1) is always false, so this printer yields the report's columns without fetching
            ' any rows.
            _PRINOBJCT.ReportParamWhere = " WHERE (1=-1) "
            _PRINOBJCT.ReportParamHaving = " "
            _PRINOBJCT.ReportParamOrderby = " "
            ' DateTime.Parse throws on unparseable editor text; the Catch below then returns
            ' False, and xShow closes the form.
            _PRINOBJCT.ReportParamFromDate = DateTime.Parse(TXT_DT_FROM.Text)
            _PRINOBJCT.ReportParamToDate = DateTime.Parse(TXT_DT_TO.Text)
            _PRINOBJCT.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _REPORT_SCHEMA = _PRINOBJCT.GetReportInitialSchema
            _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)
            ret = True
        Catch ex As Exception
            ret = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This printer serves only to read the schema; each preview builds its own instance in
            ' _Printer.
            _PRINOBJCT = Nothing
        End Try
        Return ret
    End Function

    Private Sub CloseMe()
        Try
            _REPORT_SCHEMA.Dispose()
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            sysMange = Nothing
            ' Any exception raised while releasing members is swallowed, and the Finally still
            ' closes the connection if it is open.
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

    ''' <summary>
    ''' Runs on every close, including the one started by BTN_CLOSE.
    ''' </summary>
    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Back acts only from the preview page and returns focus to the child menu combo.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_CMENU.Select()
            CMB_CMENU.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        Dim myHaving As String
        ' Preview runs only from the filter page, so F5 pressed while the preview is showing does
        ' nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            If CMB_PMENU.Text.Trim.Length = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Parent Menu should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If CMB_CMENU.Text.Trim.Length = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Child Menu should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' A new printer is created for each preview and replaces the previous one in _Printer.
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.DESIGN_MENU_TO_MENU_STOCK, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = " "
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            _Printer.ReportParamWhere = GetWhere()
            If CMB_PMENU.Text.Trim.Length > 0 Then
                _Printer.ReportParamMenuTypes = CMB_PMENU.EditValue
            Else
                _Printer.ReportParamMenuTypes = ""
            End If
            myHaving = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _
                                              CMB_FILTER_1, CMB_FILTER_2, TXT_FILTER_STR_1, _
                                                            TXT_FILTER_STR_2, _REPORT_SCHEMA)
            ' A non-empty generated condition gets the balance test joined with "and"; otherwise
            ' the test opens the clause with "having". For example, filter index 1 with no
            ' condition gives " having (bal_pcs=0) ".
            If myHaving.Trim.Length > 0 Then
                Select Case CMB_FILTER.SelectedIndex
                    Case 0
                        myHaving = myHaving + " and (bal_pcs>0) "
                    Case 1
                        myHaving = myHaving + " and (bal_pcs=0) "
                End Select
            Else
                Select Case CMB_FILTER.SelectedIndex
                    Case 0
                        myHaving = myHaving + " having (bal_pcs>0) "
                    Case 1
                        myHaving = myHaving + " having (bal_pcs=0) "
                End Select
            End If
            _Printer.ReportParamHaving = myHaving
            _Printer.ReportParamOrderby = " "
            _Printer.ReportParamFromDate = DateTime.Parse(TXT_DT_FROM.Text)
            _Printer.ReportParamToDate = DateTime.Parse(TXT_DT_TO.Text)
            _Printer.ReportProgressBar = PBAR_CTRL
            ' Reassigns the companies that were set above, this time as the string form of
            ' EditValue.
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamEntryDateWise = False
            _Printer.ReportParamSearchDesignSubList = CHK_DESG_SUBLIST.Checked
            _Printer.ReportParamFileName = ""
            ' Only after a successful preview are the control values saved under this tag and
            ' layout name and the preview page shown.
            If _Printer.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

    Private Function GetWhere() As String
        Dim ret As String
        ' BETWEEN includes both end dates, and both are written in yyyy/MM/dd form inside quotes.
        ret = " where (billmaster.billdate between '" + DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") + "' and '" + DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") + "') "
        Try
            ' The parent and child menu selections are joined with OR, so a bill matches when its
            ' menutype is in either list; EditValue is inserted as-is into each IN list.
            ret = ret & " and (billmaster.menutype in (" & CMB_PMENU.EditValue & ") or billmaster.menutype in (" & CMB_CMENU.EditValue & ")) "
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                ret = ret & " and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) "
            End If
            ' The sublist checkbox switches the tables filtered on: designmaster and btrans when
            ' it is off, item_sub_entry and ctrans when it is on. Products always use the combo's
            ' display text passed through GetComaSeperatedString.
            If CHK_DESG_SUBLIST.Checked = False Then
                If CMB_DESIGN.Text.Trim.Length > 0 Then
                    ret = ret & " and (designmaster.trnasid in (" & CMB_DESIGN.EditValue & ")) "
                End If
                If CMB_PRODUCTS.Text.Trim.Length > 0 Then
                    ret = ret & " and (btrans.desc1 in (" & _COMNFUNC.GetComaSeperatedString(CMB_PRODUCTS.Text) & ")) "
                End If
            Else
                If CMB_DESIGN.Text.Trim.Length > 0 Then
                    ret = ret & " and (item_sub_entry.design in (" & _COMNFUNC.GetComaSeperatedString(CMB_DESIGN.EditValue) & ")) "
                End If
                If CMB_PRODUCTS.Text.Trim.Length > 0 Then
                    ret = ret & " and (ctrans.desc1 in (" & _COMNFUNC.GetComaSeperatedString(CMB_PRODUCTS.Text) & ")) "
                End If
            End If
        Catch ex As Exception
            ' On any error the printer receives an empty WHERE string.
            ret = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    Private Function GetPeriod() As String
        Dim ret As String = ""
        Try
            ' Uses the raw text of the two date editors, joined by " to ", as the period caption.
            ret = TXT_DT_FROM.Text + " to " + TXT_DT_TO.Text
        Catch ex As Exception
            ret = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only unmodified keys count: F9 closes, F5 previews, and Escape goes back, each by
        ' clicking its button.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
    End Sub

    Private Sub TXT_DT_FROM_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DirectCast(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter steps focus from the from-date to the to-date and then on to the company combo.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_COMPANY.Focus()
        End If
    End Sub

    Private Sub CMB_COND_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Picking a column in a condition combo reloads its paired filter combo from the report
        ' schema.
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, CMB_FILTER_1, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub

    Private Sub CMB_COND_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text, CMB_FILTER_2, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub

    Private Sub CHK_DESG_SUBLIST_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_DESG_SUBLIST.CheckedChanged
        ' Reloads the design list whenever sublist mode changes, so its values suit the table that
        ' GetWhere will filter on.
        _CTRLBNDING.SetDesignCheckedCmbList(CMB_DESIGN, _CONN, CHK_DESG_SUBLIST.Checked)
    End Sub

End Class
