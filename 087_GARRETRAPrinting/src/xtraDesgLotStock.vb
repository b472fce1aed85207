' A report form for design or lot stock, built on a MySQL connection. The user picks a date range,
' companies, bill books, accounts, up to two column conditions and a stock filter; the form turns
' these into SQL WHERE and HAVING fragments and hands them to a GARRETRA.Printer.Printer, which
' shows a preview in SASPREVIEW on the second tab. The constructor must run first and opens the
' connection; xShow must follow, filling the controls and loading the report schema. The
' connection and the schema table are shared by initialisation, preview and the condition
' handlers. CloseMe releases everything, both when initialisation fails and when the form closes.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class xtraDesgLotStock
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify

    Private _CompanyID As Integer
    Private _UserID As Integer

    'Report Repx Files
    Private _REPXPATH As String
    Private _REPXFILE As String

    'ids
    Private _REPTAG As Integer

    ''' <summary>
    ''' Created empty in the constructor so that CloseMe can dispose it even if InitializeCtrls
    ''' never replaced it; later it holds the column layout that the condition combos read.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable

    Public Sub New(ByVal databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        _REPORT_SCHEMA = New DataTable
        ' A failed open is only reported; construction still finishes, and the connection is left
        ' closed.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The upper-cased format name is used for layout lookup and the saved control data, while the
    ''' window title shows the name as passed. A blank name skips layout loading and uses default
    ''' titles.
    ''' </summary>
    Public Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        _REPXFILE = pFormatFile.ToUpper

        If InitializeCtrls() = True Then
            If _REPXFILE.Trim.Length > 0 Then
                Text = "Design or LOT Stock - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Text = "Design or LOT Stock"
                TXT_REP_TITLE.Text = "STOCK REPORT"
            End If
            ' This is keyed by the menu tag, the upper-cased file name and the user. It pairs with
            ' the SetWinRepCtrlData call made after a successful preview.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            ' If initialisation failed, the form releases its resources instead of showing.
            CloseMe()
        End If
    End Sub

    Private Function InitializeCtrls() As Boolean
        Dim RetValue As Boolean = False
        Dim MyPrinter As GARRETRA.Printer.Printer
        Try

            ' The tab headers are hidden, so the only way to move between the criteria page and
            ' the preview page is through Preview and Back.
            TABCTRL.TabStop = False
            CMB_FILTER.SelectedIndex = 0

            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            ' The default dates come from the company's period start and end; the From and To
            ' texts read below depend on these values.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_BOOK, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BILL_BOOKS, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, "")


            MyPrinter = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.DESIGN_LOTWISE_STOCK, 0, 0, _CompanyID)
            MyPrinter.ReportParamTitle = TXT_REP_TITLE.Text
            MyPrinter.ReportParamPeriod = GetPeriod()
            ' The WHERE (1=-1) condition is always false, so no rows match and the printer is used
            ' here only to obtain the report's column schema.
            MyPrinter.ReportParamWhere = " WHERE (1=-1) "
            MyPrinter.ReportParamHaving = " "
            MyPrinter.ReportParamOrderby = " "
            MyPrinter.ReportParamFromDate = Date.Parse(TXT_DT_FROM.Text)
            MyPrinter.ReportParamToDate = Date.Parse(TXT_DT_TO.Text)
            MyPrinter.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _REPORT_SCHEMA = MyPrinter.GetReportInitialSchema()
            ' The schema decides which columns the two condition combos can offer.
            _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)

            RetValue = True

        Catch ex As Exception
            RetValue = False
            XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This printer is local and only needed for the schema; previews create their own in
            ' _Printer.
            MyPrinter = Nothing
        End Try
        Return RetValue
    End Function

    Private Sub CloseMe()
        Try
            ' The Finally block still closes the connection if any disposal step here throws, and
            ' any such exception is discarded.
            _REPORT_SCHEMA.Dispose()
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_ACCOUNT.[Select]()
            CMB_ACCOUNT.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' Preview runs only from the criteria page, so pressing F5 while the preview is showing
        ' does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.DESIGN_LOT_STOCK, 0, 0, _CompanyID)

            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = " "
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = _REPXFILE
            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            _Printer.ReportParamWhere = GetWhere()

            ' The stock filter below is joined with "and" when this returns non-blank text, so
            ' that text is expected to already open a HAVING clause.
            Dim StrHaving As String = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, CMB_FILTER_1, CMB_FILTER_2, TXT_FILTER_STR_1, TXT_FILTER_STR_2, _REPORT_SCHEMA)

            If StrHaving.Trim.Length > 0 Then
                ' CMB_FILTER starts at index 0, which keeps rows where SUIT exceeds RECD_PCS. For
                ' example, SUIT 10 and RECD_PCS 4 gives 6 > 0, so the row is kept. Index 1 keeps
                ' the remaining rows, and any other index adds no stock filter.
                Select Case CMB_FILTER.SelectedIndex
                    Case 0
                        StrHaving = StrHaving & " and ((SUIT-RECD_PCS)>0) "
                    Case 1
                        StrHaving = StrHaving & " and ((SUIT-RECD_PCS)<=0) "
                End Select
            Else
                ' With no user condition, the stock filter has to begin the HAVING clause itself.
                Select Case CMB_FILTER.SelectedIndex
                    Case 0
                        StrHaving = StrHaving & " having ((SUIT-RECD_PCS)>0) "
                    Case 1
                        StrHaving = StrHaving & " having ((SUIT-RECD_PCS)<=0) "
                End Select
            End If

            _Printer.ReportParamHaving = StrHaving

            _Printer.ReportParamOrderby = " "
            _Printer.ReportParamFromDate = Date.Parse(TXT_DT_FROM.Text)
            _Printer.ReportParamToDate = Date.Parse(TXT_DT_TO.Text)
            _Printer.ReportProgressBar = PBAR_CTRL
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamEntryDateWise = False

            ' The layout data is saved and the preview page shown only when printing reports
            ' success; otherwise the user stays on the criteria page.
            If _Printer.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) = True Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If

        End If
    End Sub

    Private Function GetWhere() As String
        ' The dates are written as yyyy/MM/dd text for an inclusive BETWEEN on the bill date.
        ' Parse failures here happen outside the Try.
        Dim RetStr As String = " WHERE (BILLMASTER.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
        Try
            ' Each checked combo adds a condition only when something is selected. Its EditValue,
            ' a comma-separated list such as 3, 7, is placed straight into the IN list.
            If CMB_BOOK.Text.Trim.Length > 0 Then
                RetStr = RetStr & " and (BILLMASTER.mnuAcTransID in (" & CMB_BOOK.EditValue & ")) "
            End If
            If CMB_ACCOUNT.Text.Trim.Length > 0 Then
                RetStr = RetStr & " and (BILLMASTER.AcTrnasID in (" & CMB_ACCOUNT.EditValue & ")) "
            End If
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                RetStr = RetStr & " and (BILLMASTER.`CoID` in (" & CMB_COMPANY.EditValue & ")) "
            End If
        Catch ex As Exception
            ' On any error the caller receives an empty string, so the printer gets no WHERE
            ' fragment.
            RetStr = ""
            XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetStr
    End Function

    Private Function GetPeriod() As String
        Dim RetStr As String = ""
        Try
            ' The raw control texts are used, so the period label follows the date editors'
            ' display format.
            RetStr = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            RetStr = ""
            XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetStr
    End Function

    ''' <summary>
    ''' Each shortcut fires only with no Ctrl, Shift or Alt held: F9 closes, F5 previews and Escape
    ''' goes back.
    ''' </summary>
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick() '---------Close
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
    End Sub

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As System.EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Character 13 is Enter; it moves focus forward through the date and company fields.
        If Asc(e.KeyChar) = 13 Then
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            CMB_COMPANY.Focus()
        End If
    End Sub

    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Changing a condition column refreshes its filter combo from the schema, so the choices
        ' always match the selected column.
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, CMB_FILTER_1, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub

    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text, CMB_FILTER_2, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub

End Class
