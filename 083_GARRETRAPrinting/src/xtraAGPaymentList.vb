' Collects filter choices for an agency payment list, turns them into SQL WHERE and HAVING
' fragments, and passes them with title, period and layout to a GARRETRA Printer for on-screen
' preview. The constructor opens a MySQL connection that the form keeps until CloseMe closes it.
' xShow must be called next: it stores company, user, menu tag and layout path, fills the criteria
' controls and shows the form. Preview runs GetPeriod and GetWhere, picks a HAVING clause from the
' filter combo, prints, saves the control values and switches to the preview tab.
Imports DevExpress.XtraEditors

Public Class xtraAGPaymentList
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH, _REPXFILE As String
    ''' <summary>
    ''' Menu tag used as the key when control values are restored in xShow and saved after a
    ''' successful preview.
    ''' </summary>
    Private _REPTAG As Integer

    ''' <summary>
    ''' Builds the connection from the service's connection string for the given database. A failed
    ''' Open is only reported in a message box and not rethrown, so construction still completes,
    ''' with the connection left closed.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename) : _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        Try : _CONN.Open() : Catch oex As Exception : XtraMessageBox.Show("[Connection Open]" & vbCrLf & oex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error) : End Try
    End Sub

    ''' <summary>
    ''' The format file name is stored upper-cased, while the window title and report title use it
    ''' as passed. If control setup fails, the form is disposed through CloseMe without ever being
    ''' shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        MdiParent = parant : _CompanyID = CompanyID : _UserID = UserID : _REPTAG = MenuTag : _REPXPATH = pRepFilePath : _REPXFILE = pFormatFile.ToUpper()
        If InitializeCtrls() Then
            ' A non-blank format file loads its layouts into CMB_LAYOUT; otherwise the generic
            ' title is used.
            If _REPXFILE.Trim.Length > 0 Then
                Text = "Payment List [Agency] - " & pFormatFile : TXT_REP_TITLE.Text = pFormatFile : _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Text = "Payment List [Agency]" : TXT_REP_TITLE.Text = "PAYMENT LIST"
            End If
            ' Restores this user's saved control values for this menu tag and format file before
            ' the form appears.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show() : TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    Private Function InitializeCtrls() As Boolean
        InitializeCtrls = False
        Try
            ' Each combo is set to -1 before its default index. This registers a change even if
            ' the combo already held that index.
            CMB_FILTER.SelectedIndex = -1 : CMB_RG_TYPE.SelectedIndex = -1 : CMB_COM_PAYMENT.SelectedIndex = -1 : CMB_COMM_MODE.SelectedIndex = -1 : CMB_DD_ISSUE.SelectedIndex = -1 : CMB_PAYTYPE.SelectedIndex = -1
            ' CMB_DD_ISSUE defaults to 2, which GetWhere maps to no issued/not-issued condition.
            CMB_FILTER.SelectedIndex = 0 : CMB_RG_TYPE.SelectedIndex = 0 : CMB_COM_PAYMENT.SelectedIndex = 0 : CMB_COMM_MODE.SelectedIndex = 0 : CMB_DD_ISSUE.SelectedIndex = 2 : CMB_PAYTYPE.SelectedIndex = 0

            TABCTRL.TabStop = False : TABCTRL.ShowHeaderFocus = 1 : TABCTRL.ShowTabHeader = 1
            TXT_DT_FROM.Value = Now.Date.ToString("dd/MM/yyyy") : TXT_DT_TO.Value = Now.Date.ToString("dd/MM/yyyy")
            ' Fills the checked lists: companies for this user, creditors for supplier, brokers
            ' for both customer and sub-broker, then states and cities for each side.
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", True, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CREDITORS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUB_BROKER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, "")
            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False) : _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)
            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN) : _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)

            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False : XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reached both from FormClosing and from a failed xShow. Exceptions are swallowed, and the
    ''' connection is closed in Finally so it is released even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _VALIDATOR = Nothing
            _Services = Nothing : _Printer = Nothing : _COMNFUNC = Nothing : _CTRLBNDING = Nothing
            Me.Dispose(True) : GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then If Not (_CONN.State = ConnectionState.Closed) Then _CONN.Close()
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Acts only on the preview tab. It returns to the criteria tab and focuses the supplier
        ' list, whose Enter handler drops it open.
        If TABCTRL.SelectedTabPageIndex = 1 Then TABCTRL.SelectedTabPageIndex = 0 : CMB_SUPPLIER.Select() : CMB_SUPPLIER.Focus()
    End Sub

    ''' <summary>
    ''' Works only from the criteria tab, and a fresh Printer is built on each preview.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.AGPAYMENTLIST, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Payment List for your kind verification." : _Printer.ReportEmailSubject = "Payment List"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT : _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue : _Printer.ReportParamTitle = TXT_REP_TITLE.Text : _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere()
            ' An empty string means GetWhere caught an error and already showed it, so no report
            ' is run.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            ' Picks the HAVING clause by filter index. An index outside 0 to 11 leaves the new
            ' Printer's HAVING unset. Case 2 narrows further by CMB_RG_TYPE: 1 keeps RGP_REMARS
            ' matching '%off%del%', 2 excludes it, any other index adds no remark test.
            Select Case CMB_FILTER.SelectedIndex
                Case 0 : _Printer.ReportParamHaving = " HAVING (PAYMENT>0) "
                Case 1 : _Printer.ReportParamHaving = " HAVING (PAYMENT>0 OR RGPAID>0) "
                Case 2
                    If CMB_RG_TYPE.SelectedIndex = 1 Then
                        _Printer.ReportParamHaving = " HAVING (RGPAID>0) and (RGP_REMARS like '%off%del%') "
                    ElseIf CMB_RG_TYPE.SelectedIndex = 2 Then
                        _Printer.ReportParamHaving = " HAVING (RGPAID>0) and (RGP_REMARS not like '%off%del%') "
                    Else
                        _Printer.ReportParamHaving = " HAVING (RGPAID>0) "
                    End If
                Case 3 : _Printer.ReportParamHaving = " HAVING (PAYMENT>0) AND (COMM_PAID='0') "
                Case 4 : _Printer.ReportParamHaving = " HAVING (PAYMENT>0) AND (COMM_PAID='1') "
                Case 5 : _Printer.ReportParamHaving = " HAVING (EXCESS_AMT>0) AND (EXCESS_UPD='0') "
                Case 6 : _Printer.ReportParamHaving = " HAVING (INTEREST_AMT>0) "
                Case 7 : _Printer.ReportParamHaving = " HAVING (BILRG_AMT>0) "
                Case 8 : _Printer.ReportParamHaving = " HAVING (BILDISC_AMT>0) "
                Case 9 : _Printer.ReportParamHaving = " HAVING (PAYMENT>0 OR BILDISC_AMT>0) "
                Case 10 : _Printer.ReportParamHaving = " HAVING (RGPAID>0 OR BILDISC_AMT>0 OR PAYMENT>0) "
                Case 11 : _Printer.ReportParamHaving = " HAVING (RG_EXCESS<>0) "
            End Select
            ' Control values are saved under the chosen layout name only when printing succeeds.
            If _Printer.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1 : SASPREVIEW.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts with " WHERE " and always adds exactly one range condition first, so every later
    ''' fragment can safely begin with AND. Val takes the leading number of the text, so "12abc"
    ''' gives 12. Example: voucher boxes 10 and 25 give " WHERE  (recdtrn_ag.`VoucherNo` between 10
    ''' and 25) ", and the date boxes are then ignored.
    ''' </summary>
    Private Function GetWhere() As String
        GetWhere = " WHERE "
        Try
            If Val(TXT_VHR_FRM.Text) > 0 And Val(TXT_VHR_TO.Text) > 0 Then
                GetWhere &= " (recdtrn_ag.`VoucherNo` between " & Val(TXT_VHR_FRM.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " and " & Val(TXT_VHR_TO.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ") "
            ElseIf CHK_DDIS_DT.Checked Then
                GetWhere &= " (recdtrn_trans_ag.ISU_DT BETWEEN '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            Else
                GetWhere &= " (recdtrn_ag.`CreatedOn` BETWEEN '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If

            ' A list with blank text adds no condition. Otherwise its EditValue is placed directly
            ' inside the IN list.
            If CMB_COMPANY.Text.Trim.Length > 0 Then GetWhere &= " AND (recdtrn_ag.`CompanyID` IN (" & CMB_COMPANY.EditValue & ")) "
            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                If Not CHK_SUPP_GRP_WISE.Checked Then
                    GetWhere &= " AND (recdtrn_ag.`AcTransID` IN (" & CMB_SUPPLIER.EditValue & ")) "
                Else
                    ' In group-wise mode the selected accounts are passed to GetGroupAccounts, and
                    ' its result replaces them in the IN list.
                    GetWhere &= " AND (recdtrn_ag.`AcTransID` IN (" & _COMNFUNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
                End If
            End If
            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If Not CHK_CUST_GRP_WISE.Checked Then
                    GetWhere &= " AND (recdtrn_ag.`mnuAcTransID` IN (" & CMB_CUSTOMER.EditValue & ")) "
                Else
                    GetWhere &= " AND (recdtrn_ag.`mnuAcTransID` IN (" & _COMNFUNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "
                End If
            End If
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then GetWhere &= " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then GetWhere &= " and (CUST_CITY.`TrnasID` in (" & CMB_CUST_CITY.EditValue & ")) "
            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then GetWhere &= " and (SUPP_ST.`TrnasID` in (" & CMB_SUPP_STATE.EditValue & ")) "
            If CMB_CUST_STATE.Text.Trim.Length > 0 Then GetWhere &= " and (CUST_ST.`TrnasID` in (" & CMB_CUST_STATE.EditValue & ")) "
            If CMB_SUB_BROKER.Text.Trim.Length > 0 Then GetWhere &= " and (CUST.AcBrokerCode in (" & CMB_SUB_BROKER.EditValue & ")) "
            ' Applies only when both time boxes differ from "00:00". paytime is cut to hours and
            ' minutes before the comparison.
            If TXT_TIME_FRM.Text <> "00:00" And TXT_TIME_TO.Text <> "00:00" Then GetWhere &= " and (cast(TIME_FORMAT(recdtrn_ag.`paytime`,'%H:%i') as time) between '" & TXT_TIME_FRM.Text & "' and '" & TXT_TIME_TO.Text & "') "
            ' Index 0 means no filter; otherwise COM_MODE equals the index minus one, so index 2
            ' gives COM_MODE=1.
            If CMB_COMM_MODE.SelectedIndex > 0 Then GetWhere &= " and (SUPP.COM_MODE=" & CMB_COMM_MODE.SelectedIndex - 1 & ") "
            ' Index 0 adds nothing, and 1 requires COMM='1'. Any other index, including -1,
            ' requires COMM='0'.
            Select Case CMB_COM_PAYMENT.SelectedIndex
                Case 0
                Case 1 : GetWhere &= " and (SUPP.COMM='1') "
                Case Else : GetWhere &= " and (SUPP.COMM='0') "
            End Select

            ' The issue test depends on the filter: filter 0 tests CHQ_ISSUED, 1 tests either
            ' CHQ_ISSUED or RG_ISSUED, and 2 tests RG_ISSUED. CMB_DD_ISSUE index 0 matches '0' and
            ' 1 matches '1'. Any other index, or filters 3 and above, add no issue condition.
            Select Case CMB_FILTER.SelectedIndex
                Case 0 : Select Case CMB_DD_ISSUE.SelectedIndex : Case 0 : GetWhere &= " and (recdtrn_trans_ag.`CHQ_ISSUED`='0') " : Case 1 : GetWhere &= " and (recdtrn_trans_ag.`CHQ_ISSUED`='1') " : End Select
                Case 1 : Select Case CMB_DD_ISSUE.SelectedIndex : Case 0 : GetWhere &= " and ((recdtrn_trans_ag.`CHQ_ISSUED`='0') or (recdtrn_trans_ag.`RG_ISSUED`='0')) " : Case 1 : GetWhere &= " and ((recdtrn_trans_ag.`CHQ_ISSUED`='1') or (recdtrn_trans_ag.`RG_ISSUED`='1')) " : End Select
                Case 2 : Select Case CMB_DD_ISSUE.SelectedIndex : Case 0 : GetWhere &= " and (recdtrn_trans_ag.`RG_ISSUED`='0') " : Case 1 : GetWhere &= " and (recdtrn_trans_ag.`RG_ISSUED`='1') " : End Select
            End Select
            ' Indices 1 to 3 match CHQ_CASH to the same digit; index 0 adds no condition.
            Select Case CMB_PAYTYPE.SelectedIndex
                Case 1 : GetWhere &= " and (recdtrn_trans_ag.CHQ_CASH='1') "
                Case 2 : GetWhere &= " and (recdtrn_trans_ag.CHQ_CASH='2') "
                Case 3 : GetWhere &= " and (recdtrn_trans_ag.CHQ_CASH='3') "
            End Select
            ' CMB_DOCBY is not reset in InitializeCtrls. Index 0 requires an empty doc_by, 1
            ' requires 'BALANCE', and any other index adds nothing.
            Select Case CMB_DOCBY.SelectedIndex
                Case 0 : GetWhere &= " and (SUPP.doc_by='') "
                Case 1 : GetWhere &= " and (SUPP.doc_by='BALANCE') "
            End Select

        Catch ex As Exception
            ' Any failure, such as a date box that Date.Parse rejects, returns "", which the
            ' preview handler treats as a signal to stop.
            GetWhere = "" : XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds the report's period caption using the same voucher-range test as GetWhere. Otherwise
    ''' it shows the date box texts as typed.
    ''' </summary>
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            If Val(TXT_VHR_FRM.Text) > 0 And Val(TXT_VHR_TO.Text) > 0 Then
                GetPeriod = "Voucher Number from " & TXT_VHR_FRM.Text & " to " & TXT_VHR_TO.Text
            Else
                GetPeriod = "Entry Date from " & TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
            End If
        Catch ex As Exception
            GetPeriod = "" : XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9, F5 and Escape trigger Close, Preview and Back, but only when no Ctrl, Shift or Alt
        ' is held.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
    End Sub

    Private Sub TXT_DT_FROM_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctest As DevExpress.XtraEditors.TextEdit = sender : ctest.SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus from the from-date to the to-date, then on to the voucher-from box.
        If e.KeyChar = Chr(13) Then TXT_DT_TO.Focus()
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If e.KeyChar = Chr(13) Then TXT_VHR_FRM.Focus()
    End Sub

    Private Sub CMB_SUPPLIER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_SUPPLIER.Enter
        ' Sends Alt+Down so the supplier dropdown opens as soon as the control gains focus.
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub TXT_TIME_FRM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_TIME_TO.Enter, TXT_TIME_FRM.Enter
        ' Selects the whole time text on entry, so typing replaces the value rather than inserting
        ' into it.
        Dim ctest As DevExpress.XtraEditors.TextEdit = sender : ctest.SelectAll()
    End Sub
End Class
