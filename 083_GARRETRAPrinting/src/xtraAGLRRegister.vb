' Collects filters for an agency payment list report and passes them to a printer object, which
' previews the report in the form's second tab. The constructor opens one MySQL connection, and
' every lookup, layout call and printer call shares it. xShow stores the caller's IDs and layout
' file, fills the pickers through InitializeCtrls, restores the saved control values and shows the
' form. Preview builds a period caption and SQL WHERE and HAVING fragments from the controls.
' Closing the form clears the helper objects, disposes the form and closes the connection.
Option Explicit On

Imports MySql.Data.MySqlClient
Public Class xtraAGLRRegister

#Region "Declaration"

    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify

    ''' <summary>
    ''' Company in use: it sets the default date range, preselects the company picker and is passed
    ''' to the printer.
    ''' </summary>
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    Private _REPXFILE As String

    ''' <summary>
    ''' Menu tag that keys the saved control values read in xShow and written after a successful
    ''' preview.
    ''' </summary>
    Private _REPTAG As Integer

#End Region

#Region "Constructors"
    ''' <summary>
    ''' If the connection fails to open, only a message is shown and the form is still built, so
    ''' later queries run on an unopened connection.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)

        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify

        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "Central function calls from menu items click."
    ''' <summary>
    ''' Must be called after construction. The fields are assigned before InitializeCtrls because
    ''' that method reads _CompanyID, _UserID and _CONN.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The upper-cased name is used for layout lookup, saving and the printer, while the
        ' original casing is kept for the caption and title.
        _REPXFILE = CType(pFormatFile.ToUpper, String)

        If InitializeCtrls() Then
            ' A blank format name gives generic captions and loads no layouts into CMB_LAYOUT.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Payment List [Agency] - " & CType(pFormatFile, String)
                Me.TXT_REP_TITLE.Text = pFormatFile
                _COMNFUNC.LoadLayouts(Me.CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Payment List"
                Me.TXT_REP_TITLE.Text = "PAYMENT LIST"
            End If
            ' Runs after the defaults from InitializeCtrls, so anything it writes into
            ' layoutMainCtrl's controls replaces them.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            Me.TXT_DT_FROM.Focus()
        Else
            ' If initialization fails, the form is disposed without being shown.
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every fill step completes. The first exception skips the remaining
    ''' steps and shows its message.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        InitializeCtrls = False
        Try
            '-------------------
            ' Main Tab
            '-------------------
            Me.TABCTRL.TabStop = False
            Me.TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            Me.TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True

            '-------------------
            ' Initialize other controls
            '-------------------
            Me.TXT_DT_FROM.Value = CType(_VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN), Date)
            Me.TXT_DT_TO.Value = CType(_VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN), Date)

            _CTRLBNDING.SetCompanyCheckedCmbList(Me.CMB_COMPANY, _CompanyID, _CONN, _UserID)
            ' Both the supplier and sub-broker pickers list BROKER accounts, while the customer
            ' picker lists DEBTORS.
            _CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_SUPPLIER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER)
            _CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.DEBTORS)
            _CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_SUB_BROKER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER)

            Me._CTRLBNDING.SetStateCheckedComboList(Me.CMB_SUPP_STATE, _CONN)
            Me._CTRLBNDING.SetStateCheckedComboList(Me.CMB_CUST_STATE, _CONN)

            Me._CTRLBNDING.SetCityCheckedComboList(Me.CMB_SUPP_CITY, _CONN)
            Me._CTRLBNDING.SetCityCheckedComboList(Me.CMB_CUST_CITY, _CONN)

            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Shared by FormClosing and a failed xShow. Exceptions from disposal are swallowed, and
    ''' Finally still closes the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Form Closing Event Handlers"
    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Back acts only on the preview tab (index 1). It returns to the filter tab and puts focus
        ' on the supplier picker.
        If Me.TABCTRL.SelectedTabPageIndex = 1 Then
            Me.TABCTRL.SelectedTabPageIndex = 0
            Me.CMB_SUPPLIER.Select()
            Me.CMB_SUPPLIER.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Preview acts only from the filter tab, and each click builds a new Printer for the
        ' AGPAYMENTLIST model.
        If Me.TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.AGPAYMENTLIST, 0, 0, _CompanyID)

            _Printer.ReportEmailBody = "We are sending Payment List for your kind verification."
            _Printer.ReportEmailSubject = "Payment List"
            _Printer.ReportLayoutComboboxEdit = Me.CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = _REPXFILE
            _Printer.ReportParamSelectedCompanies = CStr(Me.CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = Me.TXT_REP_TITLE.Text

            _Printer.ReportParamPeriod = GetPeriod()

            Dim sWhere As String = GetWhere()
            ' GetWhere returns an empty string only after an exception whose message it has
            ' already shown, so the preview is abandoned.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            ' With CHK_ONLYPAY checked, only rows with PAYMENT>0 are kept. Otherwise rows with
            ' RGPAID>0 are also kept.
            _Printer.ReportParamHaving = CStr(IIf(Me.CHK_ONLYPAY.Checked, " HAVING (PAYMENT>0) ", " HAVING (PAYMENT>0 OR RGPAID>0) "))

            ' Control values and the chosen layout name are saved only when printing reports
            ' success, and then the form switches to the preview tab.
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, Me.SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, Me.CMB_LAYOUT.Text, _UserID, _CONN, False)
                Me.TABCTRL.SelectedTabPageIndex = 1
                Me.SASPREVIEW.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always starts with one range condition, then adds an AND clause for each picker whose text
    ''' is non-empty, splicing its EditValue into an IN list. Example: voucher fields 10 and 25 give
    ''' " WHERE (recdtrn_ag.`VoucherNo` between 10 and 25)".
    ''' </summary>
    Private Function GetWhere() As String
        GetWhere = " WHERE "
        Try
            ' Val returns 0 for text that is not numeric, so a blank or non-numeric voucher field
            ' in either box falls back to the date range. Val("12abc") yields 12.
            If Val(Me.TXT_VHR_FRM.Text) > 0 And Val(Me.TXT_VHR_TO.Text) > 0 Then
                GetWhere = GetWhere & " (recdtrn_ag.`VoucherNo` between " & Val(Me.TXT_VHR_FRM.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " and " & Val(Me.TXT_VHR_TO.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ") "
            Else
                ' Date.Parse reads the field text with the current culture before it is
                ' reformatted for the query.
                GetWhere = GetWhere & " (recdtrn_ag.`CreatedOn` BETWEEN '" & Date.Parse(Me.TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(Me.TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If

            If Me.CMB_COMPANY.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " AND (recdtrn_ag.`CompanyID` IN (" & Me.CMB_COMPANY.EditValue & ")) "
            End If

            If Me.CMB_SUPPLIER.Text.Trim.Length > 0 Then
                ' When group-wise is ticked, the selected accounts go to GetGroupAccounts, and its
                ' returned list replaces them in the IN clause.
                If Not Me.CHK_SUPP_GRP_WISE.Checked Then
                    GetWhere = GetWhere & " AND (recdtrn_ag.`AcTransID` IN (" & Me.CMB_SUPPLIER.EditValue & ")) "
                Else
                    GetWhere = GetWhere & " AND (recdtrn_ag.`AcTransID` IN (" & Me._COMNFUNC.GetGroupAccounts(CStr(Me.CMB_SUPPLIER.EditValue), _CONN) & ")) "
                End If
            End If

            If Me.CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If Not Me.CHK_CUST_GRP_WISE.Checked Then
                    GetWhere = GetWhere & " AND (recdtrn_ag.`mnuAcTransID` IN (" & Me.CMB_CUSTOMER.EditValue & ")) "
                Else
                    GetWhere = GetWhere & " AND (recdtrn_ag.`mnuAcTransID` IN (" & Me._COMNFUNC.GetGroupAccounts(CStr(Me.CMB_CUSTOMER.EditValue), _CONN) & ")) "
                End If
            End If


            If Me.CMB_SUPP_CITY.Text.Trim.Length > 0 Then
                ' The aliases SUPP_CITY, CUST_CITY, SUPP_ST, CUST_ST and CUST must exist in the
                ' report's own query for these clauses to resolve.
                GetWhere = GetWhere & " and (SUPP_CITY.`TrnasID` in (" & Me.CMB_SUPP_CITY.EditValue & ")) "
            End If

            If Me.CMB_CUST_CITY.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (CUST_CITY.`TrnasID` in (" & Me.CMB_CUST_CITY.EditValue & ")) "
            End If

            If Me.CMB_SUPP_STATE.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (SUPP_ST.`TrnasID` in (" & Me.CMB_SUPP_STATE.EditValue & ")) "
            End If

            If Me.CMB_CUST_STATE.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (CUST_ST.`TrnasID` in (" & Me.CMB_CUST_STATE.EditValue & ")) "
            End If

            If Me.CMB_SUB_BROKER.Text.Trim.Length > 0 Then
                GetWhere = GetWhere & " and (CUST.AcBrokerCode in (" & Me.CMB_SUB_BROKER.EditValue & ")) "
            End If

        Catch ex As Exception
            GetWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same voucher-or-date test as GetWhere, so the caption describes the range actually
    ''' filtered. It shows the raw text as typed.
    ''' </summary>
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            If Val(Me.TXT_VHR_FRM.Text) > 0 And Val(Me.TXT_VHR_TO.Text) > 0 Then
                GetPeriod = "Voucher Number from " & Me.TXT_VHR_FRM.Text & " to " & Me.TXT_VHR_TO.Text
            Else
                GetPeriod = "Entry Date from " & Me.TXT_DT_FROM.Text & " to " & Me.TXT_DT_TO.Text
            End If
        Catch ex As Exception
            GetPeriod = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no Ctrl, Shift or Alt held: F9 closes, F5 previews and
        ' Escape goes back.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            Me.BTN_CLOSE.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            Me.BTN_PREVIEW.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            Me.BTN_BACK.PerformClick()
        End If

    End Sub

#End Region

#Region "Controls specific functions"
    Private Sub TXT_DT_FROM_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Asc of the Enter character is 13, which equals Keys.Enter. Pressing Enter moves focus to
        ' the other date field, so the two fields alternate.
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.TXT_DT_FROM.Focus()
        End If
    End Sub

#End Region

    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter
        ' Sends Alt+Down, so the supplier drop-down opens as soon as the picker gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub
End Class
