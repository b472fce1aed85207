' Builds and previews an agency commission list report. xShow stores the company, user, menu tag
' and layout file, fills the filter controls through InitializeCtrls and then shows the form. The
' connection opened in the constructor is shared by every binding, lookup and print call that
' follows. The preview button turns the filter controls into a SQL WHERE clause and a period
' caption and hands them to a Printer; on success it switches to the preview tab and saves the
' control values. CloseMe releases the helper objects and closes the connection, either when the
' form closes or when initialisation fails.
Imports DevExpress
Imports GARRETRA.Printer
Imports System.Windows.Forms

Public Class xtraAGCommList

#Region " Variables "
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and closed only in CloseMe; each later binding, lookup and
    ''' report call reuses this one connection.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Built anew on every preview started from the first tab, so report settings from an earlier
    ''' preview are not carried over.
    ''' </summary>
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify

    Private _CompanyID As Integer
    Private _UserID As Integer

    Private _REPXPATH As String
    Private _REPXFILE As String
    ''' <summary>
    ''' Menu tag passed to xShow, used with the layout file and user id when control values are
    ''' loaded and saved.
    ''' </summary>
    Private _REPTAG As Integer
#End Region
#Region " Constructor "
    Public Sub New(ByVal databasename As String)

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString())

        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify


        ' A failed open only shows a message and does not stop construction, so the form still
        ' reaches xShow with the connection in whatever state the open left it.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region
#Region " Functions "
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, _
                     ByVal pFormatFile As String)

        Me.MdiParent = parant
        ' The ids must be stored before InitializeCtrls runs, because it reads _CompanyID for the
        ' default period and for the company list.
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' Upper-cased once here, so the caption, layout lookup and stored control data all use the
        ' same spelling of the file name.
        _REPXFILE = pFormatFile.ToUpper()

        ' If any binding step throws, the form is disposed through CloseMe and never shown.
        If InitializeCtrls() = False Then
            CloseMe()
            Exit Sub
        End If

        ' A non-empty format file fills the layout combo from the report path; with no file, fixed
        ' captions are used and the combo is left as designed.
        If _REPXFILE.Trim.Length > 0 Then
            Me.Text = "Commission List [Agency] - " & pFormatFile
            TXT_REP_TITLE.Text = _REPXFILE
            _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
        Else

            Me.Text = "Commission List [Agency]"
            TXT_REP_TITLE.Text = "COMMISSION LIST"

        End If
        ' Loads control values for this tag, file and user; SetWinRepCtrlData in BTN_PREVIEW_Click
        ' writes them back after a successful preview.
        _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)

        Me.Show()
        TXT_COMM_DT_FROM.Focus()
    End Sub
    Private Function InitializeCtrls() As Boolean

        InitializeCtrls = False

        Try

            TABCTRL.TabStop = False

            ' The commission mode combo starts at index 5; GetWhere adds a mode clause only when
            ' the selected text is not ALL.
            CMB_COMM_MODE.SelectedIndex = 5
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
            CMB_FILTER.SelectedIndex = 0

            ' The default date range is the company's period start and end, read over the shared
            ' connection.
            TXT_COMM_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_COMM_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

            ''BIND COMP
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", True, True, "")
            ''BIND SUPPLIER
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CREDITORS, "")
            '''BIND CUSTOMER
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.DEBTORS, "")
            ''Bind City and State
            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetStateCheckedComboList(CMB_STATE, _CONN, False)
            ''SUB-BROKER
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUBBROK, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, "")

            ' True is returned only after every binding above has finished without an exception.
            Return True

        Catch ex As Exception
            InitializeCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Private Sub CloseMe()
        Try
            ''clear memory utilized for validator_class.
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing

            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing

            ' Dispose runs before the Finally block, and any exception from it is swallowed, so
            ' the connection is still closed.
            Me.Dispose(True)

            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If IsNothing(_CONN) = False Then
                ' A state of 0 is ConnectionState.Closed, so Close is called only on a connection
                ' that is not already closed.
                If Not _CONN.State = 0 Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
#End Region
    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub BTN_BACK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Back works only from the preview tab (index 1); it returns to the filter tab and puts
        ' focus on the supplier list.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Preview runs only from the filter tab, so pressing F5 while a report is already showing
        ' does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then

            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.COMMISSION_LIST, 0, 0, _CompanyID)

            _Printer.ReportEmailBody = "We are sending Brokerage List for your kind verification."
            _Printer.ReportEmailSubject = "Brokerage List"

            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CType(CMB_COMPANY.EditValue, String)

            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere()
            ' GetWhere returns an empty string only after it has already shown an error, so the
            ' preview stops here without a second message.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            ' A single space is sent rather than an empty string, so no HAVING condition is added.
            _Printer.ReportParamHaving = " "

            ' Only a successful print saves the filter values for this tag and layout and moves
            ' focus to the preview tab.
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then

                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Select()
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    Private Function GetWhere() As String
        ' Every clause after the first begins with "and", so the string always stays a valid chain
        ' of conditions after " WHERE ".
        GetWhere = " WHERE "
        Try

            ' The voucher range is used only when both bounds are above zero; for example, 10 and
            ' 25 give "(recdtrn_ag.`VoucherNo` between 10 and 25)", while 10 and blank falls back
            ' to the date range.
            If Val(TXT_VHNO_FROM.Text) > 0 And Val(TXT_VHNO_TO.Text) > 0 Then
                GetWhere = GetWhere & "(recdtrn_ag.`VoucherNo` between " & Val(TXT_VHNO_FROM.Text) & " and " & Val(TXT_VHNO_TO.Text) & ") "
            Else
                ' Both dates are parsed from the editor text and written as yyyy/MM/dd; text that
                ' cannot be parsed throws and ends up in the Catch block.
                GetWhere = GetWhere & "(recdtrn_ag.`BrkDate` between '" & Date.Parse(TXT_COMM_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_COMM_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If

            ''''''''''ACCOUNTHEADS
            If CHK_GRP_WISE.Checked = False Then
                ' The emptiness test reads Text, but the IN list is built from EditValue, the
                ' checked ids.
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                    GetWhere = GetWhere & " and (recdtrn_ag.`AcTransID` in (" & CMB_SUPPLIER.EditValue & ")) "
                End If
            Else
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                    ' In group-wise mode the checked ids are expanded through GetGroupAccounts
                    ' before they go into the IN list.
                    GetWhere = GetWhere & " and (recdtrn_ag.`AcTransID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_SUPPLIER.EditValue), _CONN) & ")) "
                End If
            End If

            If CHK_CUST_GRP_WISE.Checked = False Then
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                    GetWhere = GetWhere & " and (recdtrn_ag.`mnuAcTransID` in (" & CMB_CUSTOMER.EditValue & ")) "
                End If
            Else
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                    GetWhere = GetWhere & " and (recdtrn_ag.`mnuAcTransID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_CUSTOMER.EditValue), _CONN) & ")) "
                End If
            End If

            ' Index 0 keeps rows with FullPaid '0', index 1 keeps rows with FullPaid '1', and any
            ' other index adds no paid filter.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    GetWhere = GetWhere & " and (recdtrn_ag.FullPaid='0') "

                Case 1
                    GetWhere = GetWhere & " and (recdtrn_ag.FullPaid='1') "

                Case Else
            End Select

            If CMB_COMM_MODE.Text.ToUpper = "ALL" Then
            Else
                ' The selected index is used directly as the COM_MODE value, so index 2 gives
                ' "SUPP.COM_MODE=2"; the combo's item order must match the stored codes.
                GetWhere = GetWhere & " AND (SUPP.COM_MODE=" & CMB_COMM_MODE.SelectedIndex & ") "
            End If

            If CMB_COMPANY.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (recdtrn_ag.`brokcomp` in (" & CMB_COMPANY.EditValue & ")) "
            End If

            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
            End If

            If CMB_STATE.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (SUPP.`AcState` in (" & CMB_STATE.EditValue & ")) "
            End If

            If CMB_SUBBROK.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (CUST.AcBrokerCode in (" & CMB_SUBBROK.EditValue & ")) "
            End If

            ' Always added, so rows with zero or negative brokerage never appear, whatever the
            ' other filters are.
            GetWhere = GetWhere & " and (recdtrn_ag.BrokAmt>0) "

        Catch ex As Exception
            ' An empty result tells BTN_PREVIEW_Click to abort the preview.
            GetWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            ' Follows the same rule as GetWhere, so the printed period matches the filter:
            ' "Voucher from 10 to 25" or the two date texts as typed.
            If Val(TXT_VHNO_FROM.Text) > 0 And Val(TXT_VHNO_TO.Text) > 0 Then
                GetPeriod = "Voucher from " & TXT_VHNO_FROM.Text & " to " & TXT_VHNO_TO.Text
            Else
                GetPeriod = TXT_COMM_DT_FROM.Text & " to " & TXT_COMM_DT_TO.Text
            End If
        Catch ex As Exception
            GetPeriod = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only when no Ctrl, Shift or Alt key is held: F9 closes the form, F5
        ' previews and Escape goes back.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Windows.Forms.Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Windows.Forms.Keys.F5 Then BTN_PREVIEW.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Windows.Forms.Keys.Escape Then BTN_BACK.PerformClick()
    End Sub
    Private Sub TXT_VHNO_FROM_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_VHNO_FROM.Enter, TXT_VHNO_TO.Enter
        ' Selecting all on entry lets a new voucher number replace the old one as it is typed.
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_COMM_DT_FROM.KeyPress
        ' Enter moves focus along the chain: from date, then to date, then first voucher number.
        If Asc(e.KeyChar) = Keys.Enter Then TXT_COMM_DT_TO.Focus()
    End Sub
    Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_COMM_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then TXT_VHNO_FROM.Focus()
    End Sub
    Private Sub CMB_SUPPLIER_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_SUPPLIER.Enter, CMB_CUSTOMER.Enter, _
                                                                                                       CMB_COMPANY.Enter, CMB_SUPP_CITY.Enter, CMB_STATE.Enter
        ' Sends Alt+Down so each listed combo opens its drop-down as soon as it gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub
End Class
