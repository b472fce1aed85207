' Drives a report form for DD or LR issues by agency: the caller builds it with a database name,
' which opens one MySQL connection that every later query shares, then calls xShow to fill the
' filter controls, load saved layouts and show the form. The Preview button turns the filter
' controls into a SQL WHERE clause with GetWhere and a period caption with GetPeriod, hands them
' to a printer object, and switches to the preview tab on success. CloseMe releases the helpers
' and closes the connection, both when setup fails and when the form closes.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class xtraAGDDLRIssue

#Region " Private Variables "
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and kept open for the form's lifetime; CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Created fresh on each Preview click, so no printer state carries over between previews.
    ''' </summary>
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings

    Private _VALIDATOR As GARRETRA.Validators.verify

    Private _CompanyID As Integer
    Private _UserID As Integer
    ''' <summary>
    ''' Folder searched for saved layouts; used only when a format file name is given.
    ''' </summary>
    Private _REPXPATH As String
    ''' <summary>
    ''' Stored upper-cased; an empty value means no layout list is loaded.
    ''' </summary>
    Private _REPXFILE As String
    ''' <summary>
    ''' Menu tag used as the key when control values are restored in xShow and saved after a
    ''' successful preview.
    ''' </summary>
    Private _REPTAG As Integer
#End Region

#Region " Public Functions "
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify

        Try
            ' If opening fails, the error is shown and construction still finishes, so the
            ' controls are loaded later over an unopened connection.
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & (ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        _REPXFILE = pFormatFile.ToUpper
        ' If the controls cannot be filled, the form is disposed through CloseMe and never shown.
        If InitializeCtrls() Then
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "DD or LR Issue Report [Agency] - " & pFormatFile
                TXT_REP_TITLE.Text = pFormatFile
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "DD or LR Issue Report [Agency]"
                TXT_REP_TITLE.Text = "DD or LR ISSUE REPORT"
            End If
            ' Restores the control values last saved under this menu tag and user, after the lists
            ' are filled so the saved selections have items to match.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub
#End Region

#Region " Private Functions "
    Private Function InitializeCtrls() As Boolean
        Dim bOK As Boolean = False
        Try
            TABCTRL.TabStop = False
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True

            ' Both dates default to the company's period start and end, read through the shared
            ' connection.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN)
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN)

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CREDITORS)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.DEBTORS)

            ' CMB_PERSON is filled twice, first with all accounts and then by the agency DD/LR
            ' person call below, which runs last; GetWhere reads its text as person names, not
            ' IDs.
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_PERSON, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL)

            '' City Initialization
            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)
            _CTRLBNDING.SetAreaCheckedComboList(CMB_MARKET, _CONN)
            _CTRLBNDING.SetAgencyDDLRPersonCmboList(CMB_PERSON, _CONN)

            bOK = True
        Catch ex As Exception
            bOK = False
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & (ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bOK
    End Function
    Private Sub CloseMe()
        Try
            Try
                ' References are cleared before disposing; the inner Catch discards any error here
                ' so the Finally block still runs.
                _VALIDATOR = Nothing
                _Services = Nothing
                _Printer = Nothing
                _COMNFUNC = Nothing
                _CTRLBNDING = Nothing
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            Catch ex As Exception

            End Try
        Finally
            ' Runs even when disposal fails, and closes the connection only if it is not already
            ' closed.
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Form Events "
    Private Sub agBrokerPnding_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cleanup happens on every close, whether from BTN_CLOSE, the F9 key or the window's own
        ' close box.
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub BTN_BACK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Acts only from the preview tab (index 1), returning to the filter tab and putting focus
        ' on the supplier list.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Preview works only from the filter tab; on the preview tab the button does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.AGDDLRETURN, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = "DD or LR Issue Report"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = _REPXFILE
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportProgressBar = PBAR_CTRL

            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim strWhere As String = GetWhere()
            ' GetWhere returns an empty string only after it has caught and shown an error, so the
            ' preview is abandoned.
            If strWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = strWhere

            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                ' The layout and filter values are saved only after the print call succeeds, so a
                ' failed preview does not overwrite the user's last saved settings.
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
#End Region

#Region " Private Functions "
    Private Function GetWhere() As String
        ' Always starts with " WHERE " and always adds the date range, so any non-empty result
        ' holds at least one condition.
        Dim strWhere As String = " WHERE "
        Try
            ' Dates are parsed from the editor text in the current culture and written as
            ' yyyy/MM/dd; text that cannot be parsed throws, and the catch below empties the
            ' clause.
            strWhere &= " (recdtrn_ag.`CreatedOn` BETWEEN '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "


            '' COMPANY SELECTIONS MUST
            If CMB_COMPANY.Text.Trim.Length > 0 Then strWhere &= " AND (recdtrn_ag.`CompanyID` IN (" & CMB_COMPANY.EditValue & ")) "

            '' SUPPLIER
            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                If Not CHK_SUPP_GRP_WISE.Checked Then
                    strWhere &= " AND (recdtrn_ag.`AcTransID` IN (" & CMB_SUPPLIER.EditValue & ")) "
                Else
                    ' With group-wise checked, the selected IDs are expanded through
                    ' GetGroupAccounts before they are placed in the IN list.
                    strWhere &= " AND (recdtrn_ag.`AcTransID` IN (" & _COMNFUNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
                End If
            End If

            '' CUSTOMER
            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If Not CHK_CUST_GRP_WISE.Checked Then
                    strWhere &= " AND (recdtrn_ag.`mnuAcTransID` IN (" & CMB_CUSTOMER.EditValue & ")) "
                Else
                    strWhere &= " AND (recdtrn_ag.`mnuAcTransID` IN (" & _COMNFUNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "
                End If
            End If

            '' supplier city
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then strWhere &= " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
            '' customer city
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then strWhere &= " and (CUST_CITY.`TrnasID` in (" & CMB_CUST_CITY.EditValue & ")) "

            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then strWhere &= " and (SUPP_ST.`TrnasID` in (" & CMB_SUPP_STATE.EditValue & ")) "
            If CMB_CUST_STATE.Text.Trim.Length > 0 Then strWhere &= " and (CUST_ST.`TrnasID` in (" & CMB_CUST_STATE.EditValue & ")) "
            If CMB_PERSON.Text.Trim.Length > 0 Then
                ' Person filtering compares names, not IDs, so the displayed text is split and
                ' each name is quoted.
                Dim strPerList As String = GetQuotedList(CMB_PERSON.Text, CMB_PERSON.Properties.SeparatorChar)
                strWhere &= " and (recdtrn_ag.person in (" & strPerList & ")) "
            End If

            ' Payment-only mode keeps rows whose transaction type ID is -1.
            If CHK_PAYONLY.Checked Then strWhere &= " and (recdtrn_trans_ag.typeid=-1) "

        Catch ex As Exception
            strWhere = ""
            XtraMessageBox.Show("[GetWhere]" & vbCrLf & (ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return strWhere
    End Function
    Private Function GetQuotedList(ByVal pText As String, ByVal pSeparator As Char) As String
        Dim lstItems As New List(Of String)
        For Each strItem As String In pText.Split(pSeparator)
            ' Blank pieces are dropped and each name is trimmed, escaped and wrapped in single
            ' quotes; for example "A, B,,C" split on ',' gives 'A','B','C'. Input with no
            ' non-blank piece returns an empty string.
            If strItem.Trim.Length > 0 Then lstItems.Add("'" & MySqlHelper.EscapeString(strItem.Trim) & "'")
        Next
        Return String.Join(",", lstItems)
    End Function
    Private Function GetPeriod() As String
        Dim strPrd As String = ""
        Try
            ' Builds a caption such as "X to Y" from the date editors' displayed text, not from
            ' parsed dates.
            strPrd = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            strPrd = ""
            XtraMessageBox.Show("[GetPeriod]" & vbCrLf & (ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return strPrd
    End Function
#End Region

#Region " Control Events "
    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no Ctrl, Shift or Alt held: F9 closes, F5 previews and
        ' Escape goes back.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
    End Sub

    Private Sub TXT_DT_FROM_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter (character 13) moves focus from the start date to the end date, and the handler
        ' below sends it back, so Enter toggles between the two date fields.
        If Asc(e.KeyChar) = 13 Then TXT_DT_TO.Focus()
    End Sub
    Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = 13 Then TXT_DT_FROM.Focus()
    End Sub
    Private Sub CMB_SUPPLIER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_SUPP_CITY.Enter, CMB_CUST_CITY.Enter, CMB_MARKET.Enter, CMB_CUSTOMER.Enter, CMB_SUPP_STATE.Enter, CMB_CUST_STATE.Enter, CMB_COMPANY.Enter, CMB_SUPPLIER.Enter
        ' Sends Alt+Down so each listed combo opens its dropdown as soon as it gets focus;
        ' CMB_PERSON is not in this list.
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub CMB_CUST_CITY_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_CUST_CITY.EditValueChanged

    End Sub
#End Region

End Class
