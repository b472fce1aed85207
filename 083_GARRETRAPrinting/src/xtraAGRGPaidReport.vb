' Builds a filter form for an agency paid/pending report and hands a SQL where-clause to the
' shared printer for preview. The constructor opens one MySQL connection that every later step
' uses. xShow then fills the controls and restores saved control values. The preview button builds
' the clause and runs the printer. One config tag, AG_CONECT_RG_RGP_PAY, is read again at each of
' these points. When it equals 1, the filter list and the clause work on billmaster; otherwise
' they work on rg_dispatch, so the filter indexes and the clause branches must stay in step.
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Core
Public Class xtraAGRGPaidReport
    Dim _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and closed only in CloseMe. It is passed to every lookup,
    ''' config read and printer call.
    ''' </summary>
    Dim _CONN As MySql.Data.MySqlClient.MySqlConnection
    Dim _Printer As GARRETRA.Printer.Printer
    Dim _COMNFUNC As comfunc
    Dim _CTRLBNDING As ControlBindings
    Dim _VALIDATOR As verify
    ''' <summary>
    ''' The company, user, menu tag, layout path and layout file are all set by xShow before any
    ''' control is filled.
    ''' </summary>
    Dim _CompanyID As Integer
    Dim _UserID As Integer
    Dim _REPXPATH As String
    ''' <summary>
    ''' Held upper-cased; xShow keeps the caller's own casing only for the window and report titles.
    ''' </summary>
    Dim _REPXFILE As String
    ''' <summary>
    ''' Menu tag that keys the saved control values, read in xShow and written after a successful
    ''' preview.
    ''' </summary>
    Dim _REPTAG As Integer

    Dim _CNFREADER As ConfigReader

    Public Sub New(ByVal databasename As String)

        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New comfunc
        _CTRLBNDING = New ControlBindings
        _VALIDATOR = New verify
        _CNFREADER = New ConfigReader

        ' If opening fails, only a message is shown and the form is still built. Later database
        ' calls then meet a closed connection and report their own errors.
        Try
            _CONN.Open()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Order matters: the fields must be set before InitializeCtrls runs, since it reads
    ''' _CompanyID, _UserID and _CONN.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        _REPXFILE = pFormatFile.ToUpper
        If InitializeCtrls() Then
            ' An empty format file gives a default title and loads no layouts into CMB_LAYOUT.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "RG Paid Report [Agency] - " & pFormatFile
                TXT_REP_TITLE.Text = pFormatFile
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "RG Paid Report [Agency]"
                TXT_REP_TITLE.Text = "RG PAID REPORT"
            End If
            ' Restores the values the user last left in layoutMainCtrl for this menu tag and
            ' layout file. It runs after the defaults are set, so saved values win over them.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            ' If initialization fails, the form is disposed without ever being shown.
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only if every list and default loaded. Any exception shows a message and
    ''' returns False.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim retValue As Boolean = False
        Try
            CMB_FILTER.Properties.BeginUpdate()
            CMB_FILTER.Properties.Items.Clear()

            ' The filter items are added in a fixed order because GetWhere maps them by
            ' SelectedIndex. In the tag=1 mode index 2 is ALL. In the other mode ALL is index 4,
            ' which has no Case in GetWhere and so adds no status condition.
            If _CNFREADER.GetTagValue(Enumerations.ConfigTags.AG_CONECT_RG_RGP_PAY, _CONN, 0) = 1 Then

                CMB_FILTER.Properties.Items.Add("PENDING")
                CMB_FILTER.Properties.Items.Add("PAID")
                CMB_FILTER.Properties.Items.Add("ALL")
            Else

                CMB_FILTER.Properties.Items.Add("RECEIVED PENDING")
                CMB_FILTER.Properties.Items.Add("RECEIVED")
                CMB_FILTER.Properties.Items.Add("PENDING (MANUAL)")
                CMB_FILTER.Properties.Items.Add("PAID (MANUAL)")
                CMB_FILTER.Properties.Items.Add("ALL")

            End If

            CMB_FILTER.Properties.EndUpdate()

            TABCTRL.TabStop = False
            CMB_FILTER.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' The tab headers are hidden, so the only way between the filter page (0) and the
            ' preview page (1) is the preview and back buttons.
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ' The date range defaults to the company's period start and end.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", True, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, Enumerations.ACCOUNTTYPES.CREDITORS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, Enumerations.ACCOUNTTYPES.DEBTORS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUB_BROKER, _CONN, Enumerations.ACCOUNTTYPES.Broker, "")

            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)

            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)

            _CTRLBNDING.SetAreaCheckedComboList(CMB_MARKET, _CONN)
            retValue = True
        Catch ex As Exception
            retValue = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' Serves both the FormClosing handler and a failed xShow. The connection is closed in Finally
    ''' so it happens even if disposal throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            _CNFREADER = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Esc goes back only from the preview page. On the filter page it does nothing.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If

    End Sub
    Private Sub BTN_PREVIEW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Preview runs only from the filter page, so pressing F5 on the preview page is ignored.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.AGRGPAIDPEND, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = "RG Pending to Paid Report"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = _REPXFILE
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportProgressBar = PBAR_CTRL
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere()
            ' GetWhere always starts with " where" when it succeeds, so an empty result means it
            ' already showed an error. The preview is dropped without touching the printer's where
            ' parameter.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere

            ' The same config tag that picked the filter list also sets this flag, keeping the
            ' printer's mode in line with the clause just built.
            If _CNFREADER.GetTagValue(Enumerations.ConfigTags.AG_CONECT_RG_RGP_PAY, _CONN, 0) = 1 Then
                _Printer.ReportParamAGRGDirectPaid = True
            Else
                _Printer.ReportParamAGRGDirectPaid = False
            End If

            ' Only after a successful print are the current control values saved under this menu
            ' tag and chosen layout. The form then moves to the preview page.
            If _Printer.ReportPrint(Me.MdiParent, PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each filter is added only when its combo's Text is non-empty. Its EditValue, a comma list of
    ''' ids, goes into an IN (...). For example, in tag=1 mode with companies 1 and 3 and the PAID
    ''' filter, the clause ends " AND (billmaster.`CoID` IN (1,3)) and (billmaster.upd='1') ".
    ''' </summary>
    Private Function GetWhere() As String
        Dim retValue As String = ""
        Try

            If _CNFREADER.GetTagValue(Enumerations.ConfigTags.AG_CONECT_RG_RGP_PAY, _CONN, 0) = 1 Then

                ' Dates are re-parsed from the editor text and written as yyyy/MM/dd. Text that
                ' fails to parse throws into the Catch, which returns "".
                retValue = " where (billmaster.MenuType=10010) and (billmaster.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                'COMPANY
                If CMB_COMPANY.Text.Trim.Length > 0 Then retValue &= " AND (billmaster.`CoID` IN (" & CMB_COMPANY.EditValue & ")) "

                Select Case CMB_FILTER.SelectedIndex
                    Case 0 ' PENDING
                        retValue &= " and (billmaster.upd='0') "
                    Case 1 ' PAID
                        retValue &= " and (billmaster.upd='1') "
                    Case 2 ' ALL
                        retValue &= " and (billmaster.upd='1' or billmaster.upd='0') "
                End Select
            Else


                ' In this mode the date and company filters apply to rg_dispatch's VHDT and COID
                ' rather than to billmaster.
                retValue = " where (rg_dispatch.`VHDT` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                'COMPANY
                If CMB_COMPANY.Text.Trim.Length > 0 Then retValue &= " AND (rg_dispatch.`COID` IN (" & CMB_COMPANY.EditValue & ")) "

                Select Case CMB_FILTER.SelectedIndex
                    Case 0 ' RECEIVED PENDING
                        retValue &= " and (rg_dispatch.ADJRG='0') "
                    Case 1 ' RECEIVED 
                        retValue &= " and (rg_dispatch.ADJRG='1') "
                    Case 2 ' PENDING (MANUAL)
                        retValue &= " and (rg_dispatch.UPD='0') "
                    Case 3 ' PAID (MANUAL)
                        retValue &= " and (rg_dispatch.UPD='1') "

                End Select


            End If
            'MARKET
            If CMB_MARKET.Text.Trim.Length > 0 Then retValue &= " AND (areamaster.`TrnasID` IN (" & CMB_MARKET.EditValue & ")) "
            'SUPPLIER
            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                If Not CHK_SUPP_GRP_WISE.Checked Then
                    retValue &= " AND (SUPP.TrnasID IN (" & CMB_SUPPLIER.EditValue & ")) "
                Else
                    ' With group-wise checked, the chosen accounts are first widened by
                    ' GetGroupAccounts, and its result is used as the IN list.
                    retValue &= " AND (SUPP.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
                End If
            End If
            'CUSTOMER
            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If Not CHK_CUST_GRP_WISE.Checked Then
                    retValue &= " AND (CUST.TrnasID IN (" & CMB_CUSTOMER.EditValue & ")) "
                Else
                    retValue &= " AND (CUST.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "
                End If
            End If
            'SUPPLIER CITY
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then retValue &= " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
            'CUSTOMER CITY
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then retValue &= " and (CUST_CITY.`TrnasID` in (" & CMB_CUST_CITY.EditValue & ")) "

            'SUPPLIER STATE
            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then retValue &= " and (SUPP_ST.`TrnasID` in (" & CMB_SUPP_STATE.EditValue & ")) "
            'CUSTOMER STATE
            If CMB_CUST_STATE.Text.Trim.Length > 0 Then retValue &= " and (CUST_ST.`TrnasID` in (" & CMB_CUST_STATE.EditValue & ")) "
            'SUB BROKER
            If CMB_SUB_BROKER.Text.Trim.Length > 0 Then retValue &= " and (CUST.AcBrokerCode in (" & CMB_SUB_BROKER.EditValue & ")) "

        Catch ex As Exception
            ' On any failure the clause is cleared, so the caller sees "" and stops.
            retValue = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retValue
    End Function
    Private Function GetPeriod() As String

        Dim retValue As String = ""
        Try
            ' Used only as the report's period caption, built from the editors' display text and
            ' not from parsed dates.
            retValue = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            retValue = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retValue
    End Function
    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no Ctrl, Shift or Alt held: F9 closes, F5 previews and Esc
        ' goes back, through the buttons' own handlers.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()

    End Sub
    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus between the two date editors, so repeated presses alternate between
        ' them.
        If Asc(e.KeyChar) = Keys.Enter Then TXT_DT_TO.Focus()
    End Sub
    Private Sub TXT_COMM_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then TXT_DT_FROM.Focus()
    End Sub


    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter, CMB_CUSTOMER.Enter
        ' Sends Alt+Down so the supplier or customer checked list drops open as soon as it gets
        ' focus.
        SendKeys.Send("%{DOWN}")
    End Sub
    Private Sub CMB_SUPPLIER_EditValueChanged(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.EditValueChanged

    End Sub
End Class
