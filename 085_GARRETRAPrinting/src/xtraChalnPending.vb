' Builds a filtered challan report and shows it in a print preview. The constructor opens one
' MySQL connection, and every later call shares it. xShow stores the company, user, menu tag and
' layout file, fills the filter controls through InitializeCtrls, applies the saved control data
' for this tag and user, and shows the form as an MDI child. Preview builds a WHERE clause from
' the dates, the selected accounts and places, and the commission options, plus a HAVING clause
' from the pending or dispatched choice. It hands both to a new Printer and, on success, switches
' to the second tab, which hosts the preview. CloseMe, run on closing or when setup fails,
' releases the helpers and closes the connection.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports GARRETRA.Printer
Public Class xtraChalnPending
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and passed to every helper, the validator, the Printer and
    ''' the update query, so it must stay open for the life of the form.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Replaced by a new instance on each preview, so no report settings carry over between
    ''' previews.
    ''' </summary>
    Private _Printer As Printer.Printer
    Private _COMNFUNC As comfunc
    Private _CTRLBNDING As ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify

    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    Private _REPXFILE As String
    ''' <summary>
    ''' Menu tag used as the key, with the layout file and user, when control data is read in xShow
    ''' and written after a successful preview.
    ''' </summary>
    Private _REPTAG As Integer

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        ' A failed Open only shows a message, so construction still completes and later calls run
        ' against a connection that is not open.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New comfunc
        _CTRLBNDING = New ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        _CompanyID = CompanyID
        MdiParent = parant
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' Upper-cased for the report title and layout lookup, while the window caption keeps the
        ' case the caller passed.
        _REPXFILE = pFormatFile.ToUpper

        ' The title, layouts and saved control data are loaded only after the defaults are set; if
        ' setup throws, the form is disposed without ever being shown.
        If Me.InitializeCtrls Then
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Challan Report - " & pFormatFile
                '[2] Rep Title
                TXT_REP_TITLE.Text = _REPXFILE
                'Rep Layout
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Challan Report"
                TXT_REP_TITLE.Text = "CHALLAN REPORT"
            End If
            ' Runs after InitializeCtrls, so any values it applies to layoutMainCtrl replace the
            ' defaults set there.
            _COMNFUNC.GetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub
    Private Function InitializeCtrls() As Boolean
        ' Any exception in the steps below leaves the result False, which makes xShow close the
        ' form.
        InitializeCtrls = False
        Try


            CMB_COMM_MODE.SelectedIndex = 0
            CMB_COM_PAYMENT.SelectedIndex = 0


            ' The tab headers are hidden, so the pages change only in code: Preview moves to page
            ' 1 and Back returns to page 0.
            Me.TABCTRL.TabStop = False
            Me.TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            Me.TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            CMB_FILTER.SelectedIndex = 0

            ' The date range defaults to the company's period start and end, read through the
            ' shared connection.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN)
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN)

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, ACCOUNTTYPES.SUPPLIER, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, ACCOUNTTYPES.CUSTOMER, "")

            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN)

            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)

            _CTRLBNDING.SetAreaCheckedComboList(CMB_AREA, _CONN)
            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Can run twice, from a failed xShow and again from FormClosing; the connection state check
    ''' means Close is called only while the connection is still open.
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
            ' Sits in Finally so the connection is closed even when Dispose throws.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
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
        ' Back acts only from the preview page and puts focus on the supplier list.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        ' Acts only from the filter page, so F5 while the preview is showing does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New Printer.Printer(_CONN, PRINTMODEL.CHALLAN, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Challan List for your kind verification."
            _Printer.ReportEmailSubject = "Challan List"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = _REPXFILE
            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text

            _Printer.ReportParamPeriod = GetPeriod()
            Dim strWhere As String = GetWhere()
            ' GetWhere otherwise always starts with " where ", so an empty result means it failed
            ' and already showed a message; no report is printed.
            If strWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = strWhere
            _Printer.ReportParamHaving = GetHaving()
            ' Control data is saved and the preview tab shown only when ReportPrint returns True.
            If _Printer.ReportPrint(MdiParent, PrintMethod.PrintPreview, SASPREVIEW, True, 1) = True Then
                _COMNFUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters on the SALE_AMT aggregate: index 0 keeps rows with no sale amount (pending), index 1
    ''' keeps rows with some. Any other index returns an empty string, which adds no HAVING filter.
    ''' </summary>
    Private Function GetHaving() As String
        GetHaving = ""
        Try
            Select Case CMB_FILTER.SelectedIndex
                Case 0  'PENDING
                    GetHaving = " having (SALE_AMT=0) "
                Case 1  'DISPATCH
                    GetHaving = " having (SALE_AMT>0) "
            End Select
        Catch ex As Exception
            GetHaving = ""
            XtraMessageBox.Show("[GetHaving]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function GetWhere() As String
        GetWhere = " where "
        Try
            ' The date text is parsed with the current culture and rewritten as yyyy/MM/dd for
            ' MySQL. If the display format cannot be parsed, the catch below returns an empty
            ' string, and the preview is then not run.
            GetWhere = GetWhere & "(billmaster.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            ' Restricts bills to MenuType 2200 to 2299, the same range that SetChallanClearance
            ' uses.
            GetWhere = GetWhere & " and (billmaster.`MenuType` between 2200 and 2299) "


            'SUPPLIER
            If CHK_SUPP_GRP_WISE.Checked = False Then
                ' The checked combo's EditValue goes straight into the IN list, so it must be a
                ' comma-separated list of ids. With group-wise checked, the selected ids are first
                ' expanded by GetGroupAccounts.
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (SUPP.`TrnasID` in (" & CMB_SUPPLIER.EditValue & ")) "
            Else
                If CMB_SUPPLIER.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (SUPP.`TrnasID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_SUPPLIER.EditValue), _CONN) & ")) "
            End If

            'CUSTOMER
            If CHK_CUST_GRP_WISE.Checked = False Then
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (CUST.`TrnasID` in (" & CMB_CUSTOMER.EditValue & ")) "
            Else
                If CMB_CUSTOMER.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (CUST.`TrnasID` in (" & _COMNFUNC.GetGroupAccounts(CStr(CMB_CUSTOMER.EditValue), _CONN) & ")) "
            End If

            'COMPANY
            If CMB_COMPANY.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (billmaster.CoID in (" & CMB_COMPANY.EditValue & ")) "
            'SUPPLIER CITY
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
            'CUSTOMER CITY
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (CUST_CITY.`TrnasID` in (" & CMB_CUST_CITY.EditValue & ")) "
            'SUPPLIER STATE
            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (SUPP_ST.`TrnasID` in (" & CMB_SUPP_STATE.EditValue & ")) "
            'CUSTOMER STATE
            If CMB_CUST_STATE.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (CUST_ST.`TrnasID` in (" & CMB_CUST_STATE.EditValue & ")) "
            'CUSTOMER CITY
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (CUST.`CityCode` in (" & CMB_CUST_CITY.EditValue & ")) "
            'SUPPLIER CITY
            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (SUPP.`CityCode` in (" & CMB_SUPP_CITY.EditValue & ")) "

            'AREA / MARKET
            If CMB_AREA.Text.Trim.Length > 0 Then GetWhere = GetWhere & " and (SUPP.`AreaCode` in (" & CMB_AREA.EditValue & ")) "

            ' Index 0 means no filter, and index n maps to COM_MODE n-1; for example, index 2
            ' gives COM_MODE=1.
            If CMB_COMM_MODE.SelectedIndex > 0 Then GetWhere = GetWhere & " and (SUPP.COM_MODE=" & CMB_COMM_MODE.SelectedIndex - 1 & ") "
            ' Index 0 adds nothing, index 1 requires COMM '1', and every other index requires COMM
            ' '0'.
            Select Case CMB_COM_PAYMENT.SelectedIndex
                Case 0 'All
                Case 1 'Yes
                    GetWhere = GetWhere & " and (SUPP.COMM='1') "
                Case Else  'NO
                    GetWhere = GetWhere & " and (SUPP.COMM='0') "
            End Select
            ' Index 0 keeps rows with an empty doc_by and index 1 keeps 'BALANCE'; any other index
            ' adds no filter.
            Select Case CMB_BALANCE.SelectedIndex
                Case 0
                    GetWhere = GetWhere & " and (SUPP.doc_by='') "
                Case 1
                    GetWhere = GetWhere & " and (SUPP.doc_by='BALANCE') "
            End Select


        Catch ex As Exception
            GetWhere = ""
            XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            ' Uses the date text exactly as displayed for the report header, unlike GetWhere,
            ' which reformats the dates for the query.
            GetPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            GetPeriod = ""
            XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub agBrokerPnding_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 closes, F5 previews and Escape goes back, each only when no Ctrl, Shift or Alt is
        ' held.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then
            BTN_PREVIEW.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If
    End Sub

    Private Sub TXT_VHNO_FROM_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter steps focus from the start date to the end date, then on to the customer list.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            CMB_CUSTOMER.Focus()
        End If
    End Sub

    Private Sub CMB_SUPPLIER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_SUPPLIER.Enter
        ' Sends Alt+Down so the supplier dropdown opens as soon as the control gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub SetChallanClearance()
        Dim strsql As String = ""
        Try
            ' Marks a challan bill as cleared when its ctrans amount minus the summed btrans
            ' amounts joined on trimmed UID is zero and it is not cleared yet. The inner query is
            ' wrapped in the derived table TEMPTBE because MySQL rejects an UPDATE whose subquery
            ' reads the same table directly.
            strsql = "UPDATE BILLMASTER SET BILLMASTER.`takacleared`='1' WHERE BILLMASTER.`TrnasID` IN (SELECT ID FROM (SELECT billmaster.`TrnasID` AS ID,billmaster.`takacleared` AS CLEAR,`ctrans`.`AMOUNT` AS CHLN_AMT,sum(IFNULL(`btrans`.`AMOUNT`,0)) as SALE_AMT,(`ctrans`.`AMOUNT`-sum(IFNULL(`btrans`.`AMOUNT`,0))) as BAL FROM billmaster LEFT JOIN ctrans ON (billmaster.TrnasID = ctrans.BILLTRANSID) LEFT JOIN btrans ON (ctrans.TRNASID = TRIM(btrans.UID)) where (billmaster.`MenuType` between 2200 and 2299) group by billmaster.`TrnasID` HAVING (BAL=0 AND CLEAR='0')) TEMPTBE); commit;"
            _Services.ExecuteQuery(strsql, True, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[SetChallanClearance]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
