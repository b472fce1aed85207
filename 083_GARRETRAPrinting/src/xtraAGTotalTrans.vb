' Shows a filter form for an agency total-transactions report and renders the result as a preview
' on a second tab page. The constructor opens a MySQL connection, and xShow must be called
' afterwards to store the company, user and layout values, fill the filter controls and show the
' form. The Preview button turns the date range and the chosen filters into a SQL WHERE clause
' with GetWhere and passes it to a GARRETRA Printer. A successful print stores the control values
' and switches to the preview tab. CloseMe releases the helpers, disposes the form and closes the
' shared connection.
Imports MySql.Data.MySqlClient
Public Class xtraAGTotalTrans
    Inherits DevExpress.XtraEditors.XtraForm
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    ''' <summary>
    ''' xShow sets these. The control bindings and the stored control data read them per user and
    ''' company.
    ''' </summary>
    Private _CompanyID As Integer, _UserID As Integer
    ''' <summary>
    ''' The layout path and the upper-cased format file name select which report layouts are loaded
    ''' into CMB_LAYOUT.
    ''' </summary>
    Private _REPXPATH As String
    Private _REPXFILE As String
    ''' <summary>
    ''' The menu tag is the key under which control values are saved and restored.
    ''' </summary>
    Private _REPTAG As Integer
    ''' <summary>
    ''' If the connection fails to open, only a message box appears, and the form is still built
    ''' with the connection unopened.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The fields must be set before InitializeCtrls runs, because it reads _CompanyID and _UserID.
    ''' If initialization fails, the form is closed and never shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' Only the stored file name is upper-cased; the window title below uses the name as it was
        ' passed in.
        _REPXFILE = pFormatFile.ToUpper
        If InitializeCtrls() Then
            ' With a blank format file, the generic titles are used and no layouts are loaded into
            ' CMB_LAYOUT.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Final Report [Agency] - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Final Report [Agency]"
                TXT_REP_TITLE.Text = "FINAL REPORT"
            End If
            ' Restores the filter values saved for this menu tag and layout, so they override the
            ' defaults set by InitializeCtrls.
            _COMNFUNC.GetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Hidden tab headers mean only Preview and Back move between the filter page (0) and the
    ''' preview page (1). Returns True only when every binding completes without an exception.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim _STAT As Boolean = False
        Try
            TABCTRL.TabStop = False
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ' The date range defaults to the start and end of the company's period.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN)
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN)
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CREDITORS)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.DEBTORS)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUB_BROK, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER)

            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)

            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)

            _CTRLBNDING.SetAreaCheckedComboList(CMB_AREA, _CONN)
            _CTRLBNDING.SetAgencyItemCheckedCombo(CMB_ITEM, _CONN)


            _STAT = True
        Catch ex As Exception
            _STAT = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return _STAT
    End Function
    ''' <summary>
    ''' Runs from FormClosing and from xShow when setup fails. Errors during release are ignored,
    ''' and the Finally block still closes the connection.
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
            ' State 0 is ConnectionState.Closed, so Close is called only on a connection that is
            ' not closed.
            If Not IsNothing(_CONN) Then If Not _CONN.State = 0 Then _CONN.Close()
        End Try
    End Sub
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Back acts only from the preview page and returns focus to the supplier filter.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Preview acts only from the filter page. Control values are saved under the current layout
    ''' name only when ReportPrint returns True, and only then does the tab switch.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.GetAgencyBillReport, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Final (Total Transactions) List for your kind verification."
            _Printer.ReportEmailSubject = "Final Report"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = Me.GetPeriod()
            _Printer.ReportParamWhere = Me.GetWhere()
            ' The HAVING clause is a single space, so no grouping filter is applied.
            _Printer.ReportParamHaving = " "
            _Printer.ReportParamFromDate = Date.Parse(TXT_DT_FROM.Text)
            _Printer.ReportProgressBar = Me.PBAR_CTRL
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            ' This flag matches the date column that GetWhere filters on, either CreatedOn or
            ' BillDate.
            _Printer.ReportParamEntryDateWise = IIf(CHK_ENTRY_DT.Checked, True, False)
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, Me.SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the clause from a fixed MenuType condition and a date range, then adds one AND
    ''' condition for each filter whose text is not blank. For example, suppliers with values 3,7
    ''' and no other filters add " and (SUPP.`TrnasID` in (3,7)) ". On any exception it returns an
    ''' empty string after showing a message.
    ''' </summary>
    Private Function GetWhere() As String
        Dim _Return As String = " WHERE (BILLMASTER.`MenuType`=10001) AND "
        Try
            If CHK_ENTRY_DT.Checked Then
                ' Dates are written as yyyy/MM/dd string literals. CreatedOn is used when the
                ' entry-date box is checked; otherwise BillDate is used.
                _Return &= "(BILLMASTER.CreatedOn between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            Else
                _Return &= "(BILLMASTER.BillDate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If
            ' In group-wise mode, the selected supplier values are first passed through
            ' GetGroupAccounts, and its result goes into the IN list instead.
            If Not CHK_SUPP_GRP_WISE.Checked Then
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then _Return &= " and (SUPP.`TrnasID` in (" & CMB_SUPPLIER.EditValue & ")) "
            Else
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then _Return &= " and (SUPP.`TrnasID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_SUPPLIER.EditValue), _CONN) & ")) "
            End If
            ' Customers follow the same direct or group-wise choice as suppliers.
            If Not CHK_CUST_GRP_WISE.Checked Then
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then _Return &= " and (CUST.`TrnasID` in (" & CMB_CUSTOMER.EditValue & ")) "
            Else
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then _Return &= " and (CUST.`TrnasID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_CUSTOMER.EditValue), _CONN) & ")) "
            End If
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then _Return &= " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then _Return &= " and (CUST_CITY.`TrnasID` in (" & CMB_CUST_CITY.EditValue & ")) "
            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then _Return &= " and (SUPP_ST.`TrnasID` in (" & CMB_SUPP_STATE.EditValue & ")) "
            If CMB_CUST_STATE.Text.Trim.Length > 0 Then _Return &= " and (CUST_ST.`TrnasID` in (" & CMB_CUST_STATE.EditValue & ")) "
            If CMB_COMPANY.Text.Trim.Length > 0 Then _Return &= " and (billmaster.CoID in (" & CMB_COMPANY.EditValue & ")) "
            ' Area limits suppliers, and sub-broker limits customers through their broker code.
            If CMB_AREA.Text.Trim.Length > 0 Then _Return &= " and (SUPP.AreaCode in (" & CMB_AREA.EditValue & ")) "
            If CMB_SUB_BROK.Text.Trim.Length > 0 Then _Return &= " and (CUST.AcBrokerCode in (" & CMB_SUB_BROK.EditValue & ")) "
            ' The item filter uses the displayed text rather than EditValue, converted by
            ' GetComaSeperatedString, and matches it against lotno.
            If CMB_ITEM.Text.Trim.Length > 0 Then _Return &= " and (billmaster.lotno in (" & _COMNFUNC.GetComaSeperatedString(CMB_ITEM.Text) & ")) "
        Catch ex As Exception
            _Return = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' Builds the period label from the two date boxes' text as typed, for example "A to B". It
    ''' returns an empty string if reading them fails.
    ''' </summary>
    Private Function GetPeriod() As String
        Dim _Return As String = ""
        Try
            _Return = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            _Return = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' F9 closes, F5 previews and Escape goes back. Each key acts only when no Ctrl, Shift or Alt
    ''' is held.
    ''' </summary>
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
    End Sub

    ''' <summary>
    ''' Selects the sender's whole text so that typing replaces the date.
    ''' </summary>
    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        DirectCast(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter (character 13) moves focus from the from-date box to the to-date box.
        If Asc(e.KeyChar) = 13 Then TXT_DT_TO.Focus()
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        ' Enter in the to-date box sends focus back to the from-date box, so Enter cycles between
        ' the two dates.
        If Asc(e.KeyChar) = 13 Then TXT_DT_FROM.Focus()
    End Sub

    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter
        ' Alt+Down opens the supplier list as soon as the control gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub
End Class
