' Runs a form where the user picks a date range or months, companies, party, TDS/TCS and bank
' accounts, areas and column conditions, then previews a TDS or TCS register. The constructor
' opens one MySQL connection that every later query shares. xShow must run next: it stores the
' caller's context, fills the pickers through InitializeCtrls and loads saved control values
' before showing the form. The preview button turns the choices into WHERE and HAVING text for a
' Printer. When the preview succeeds, it saves the control values and switches to the preview
' page. Closing the form runs CloseMe, which disposes the form and closes the connection.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.Utils.Extensions

Public Class xtraTDSRegister
    Private _Services As Services.Fetch
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Holds the Printer from the latest preview; a new one is built on each preview.
    ''' </summary>
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As comfunc
    Private _CTRLBNDING As ControlBindings
    Private _VALIDATOR As verify
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    ''' <summary>
    ''' Upper-cased format name; it picks the layouts and is the key for saved control data.
    ''' </summary>
    Private _REPXFILE As String
    ''' <summary>
    ''' Menu tag passed to xShow; together with the user ID it is the key for the saved control
    ''' values.
    ''' </summary>
    Private _REPTAG As Integer
    ''' <summary>
    ''' Column schema of the report query, read once in InitializeCtrls; the condition and filter
    ''' combos and the HAVING builder all depend on it.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable
    ''' <summary>
    ''' Company nature text; GetWhere checks only its first three letters.
    ''' </summary>
    Private _CONATURE As String

    ''' <summary>
    ''' A failed Open is shown in a message and swallowed, so the form is still created and CloseMe
    ''' later checks the connection state before closing it.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New comfunc
        _CTRLBNDING = New ControlBindings
        _VALIDATOR = New verify
        _REPORT_SCHEMA = New DataTable

        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub xShow(
                    ByVal parant As Form,
                    ByVal CompanyID As Integer,
                    ByVal UserID As Integer,
                    ByVal MenuTag As Integer,
                    ByVal pRepFilePath As String,
                    ByVal pFormatFile As String,
                    ByVal pComNature As String)
        ' The context fields are set before InitializeCtrls because it queries with _CompanyID,
        ' _UserID and the shared connection.
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _CONATURE = pComNature
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The title uses proper case, so a format of "sales tds" gives a caption ending in "Sales
        ' Tds".
        _REPXFILE = pFormatFile.ToUpper()
        If Me.InitializeCtrls() Then
            ' With no format name, fixed titles are used and no layouts are loaded into
            ' CMB_LAYOUT.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "TDS/TCS REGISTER - " & StrConv(pFormatFile, VbStrConv.ProperCase)
                TXT_REP_TITLE.Text = StrConv(_REPXFILE, VbStrConv.ProperCase)
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE)
            Else
                Me.Text = "TDS/TCS Register"
                TXT_REP_TITLE.Text = "TDS/TCS REGISTER"
            End If
            ' Reads control values stored for this tag, format and user into the layout controls;
            ' SetWinRepCtrlData writes them back after a successful preview.
            _COMNFUNC.GetWinRepCtrlData(
                layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else : Me.CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every step succeeds; any exception shows its message and returns
    ''' False, and xShow then closes the form.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        InitializeCtrls = False
        With Me
            Dim Printer As GARRETRA.Printer.Printer
            Try
                .TABCTRL.TabStop = False
                .TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
                .TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

                ' The default date range is the company's period start and end, read from the
                ' database.
                .TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN)
                .TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN)

                _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID)

                ' Index 0 means TDS and any other index means TCS, both here and in GetWhere; a
                ' change of index loads CMB_TDSAC through CMB_TYPE_SelectedIndexChanged.
                CMB_TYPE.SelectedIndex = 0

                _CTRLBNDING.SetAccountCheckedCmbList(CMB_PARTY_AC, _CONN, Enumerations.ACCOUNTTYPES.ALL)
                _CTRLBNDING.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, Enumerations.ACCOUNTTYPES.BANKACCOUNTS)

                _CTRLBNDING.SetAreaCheckedComboList(CMB_AREA, _CONN)
                _CTRLBNDING.SetMonthNameCheckedCombo(CMB_MONTHS)

                ' Builds a short-lived Printer only to learn the report's columns.
                Printer = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.TDSREGISTER_STATEMENT, 0, 0, _CompanyID)
                Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
                Printer.ReportParamTitle = TXT_REP_TITLE.Text
                Printer.ReportParamPeriod = Me.GetPeriod
                ' Since 1 = -1 is never true, the query returns no rows, only its column schema.
                Printer.ReportParamWhere = " where (1=-1) "
                Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
                _REPORT_SCHEMA = Printer.GetReportInitialSchema

                ' Fills the condition column combos and the operator combo from the schema just
                ' read.
                _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)


                InitializeCtrls = True
            Catch ex As Exception
                InitializeCtrls = False
                XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message,
                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Printer = Nothing
            End Try
        End With
    End Function

    ''' <summary>
    ''' Called from FormClosing and after a failed setup. Errors are swallowed, and the Finally
    ''' block closes the connection even if disposal throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _REPORT_SCHEMA.Dispose()
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                ' A State of 0 is ConnectionState.Closed, so only an open or busy connection is
                ' closed.
                If _CONN.State <> 0 Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub

#Region "Form Control Event(s)"
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close() : Exit Sub
    End Sub

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Page 0 holds the criteria and page 1 the preview; Back returns to the criteria page and
        ' puts focus on the party picker.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_PARTY_AC.Select()
            CMB_PARTY_AC.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' Runs only from the criteria page, so F5 on the preview page does nothing.
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.TDSREGISTER_STATEMENT,
                                               0, 0, _CompanyID)
            With _Printer
                .ReportEmailBody = "We are sending TDS Register for your verification"
                .ReportEmailSubject = "TDS Register"

                .ReportLayoutComboboxEdit = CMB_LAYOUT
                .ReportLayoutRepxFileName = CMB_LAYOUT.Text
                .ReportParamSelectedCompanies = CMB_COMPANY.EditValue
                .ReportParamTitle = TXT_REP_TITLE.Text
                .ReportParamPeriod = Me.GetPeriod

                .ReportParamWhere = Me.GetWhere
                ' Turns up to two column conditions, joined by CMB_OPERATOR, into HAVING text
                ' checked against the report schema.
                .ReportParamHaving = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR,
                                                                       CMB_FILTER_1, CMB_FILTER_2,
                                                                       TXT_FILTER_STR_1, TXT_FILTER_STR_2,
                                                                       _REPORT_SCHEMA)
                .ReportProgressBar = PBAR_CTRL
                .ReportParamEntryDateWise = False
                .ReportParamTDSREG_FIRMASCOMPANY = CHK_FIRM_AS_COM.Checked
                ' Entries without TDS are included only when a bank account is picked.
                .ReportParamTDSREG_INCLUD_WITHOUT_TDS = CMB_ACCOUNT.Text.Trim.Length > 0
                ' Only after a successful preview are the control values saved and the view
                ' switched to the preview page.
                If .ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.Preview_Document, SASPREVIEW, True) Then
                    Me._COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                    TABCTRL.SelectedTabPageIndex = 1
                    SASPREVIEW.Focus()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE text by appending AND clauses. A company nature starting with "AGE" in any
    ''' case keeps every menutype above 0; other natures also drop menutypes 300 to 499. A picked
    ''' TDS/TCS account takes priority over a bank account, and the TDSA/TCSA type filter is added
    ''' unless only a bank account was picked. For example, a non-AGE nature with TCS chosen and
    ''' only months picked, where the months EditValue is 4, 5, gives the menutype clause,
    ''' AC_TR_TYPE ='TCSA' and month(garretra.acdate) in (4, 5). On any error it returns an empty
    ''' string.
    ''' </summary>
    Private Function GetWhere() As String
        GetWhere = ""
        Try
            If Mid(_CONATURE, 1, 3).ToUpper = "AGE" Then
                GetWhere = " where (garretra.menutype>0) "
            Else : GetWhere = " where (garretra.menutype>0) and (garretra.menutype not between 300 and 499) "
            End If

            If CMB_PARTY_AC.Text.Trim.Length > 0 Then
                GetWhere &= " and (garretra.refactrnasid in (" & CMB_PARTY_AC.EditValue & ")) "
                ' When a party is picked without a bank account, the TDSA/TCSA type filter is
                ' added here; a TDS account or no account adds it again below.
                If CMB_ACCOUNT.Text.Trim.Length = 0 Then
                    If CMB_TYPE.SelectedIndex = 0 Then
                        GetWhere &= " and (accountmaster.AC_TR_TYPE ='TDSA') "
                    Else : GetWhere &= " and (accountmaster.AC_TR_TYPE ='TCSA') "
                    End If
                End If
            End If

            If CMB_TDSAC.Text.Trim.Length > 0 Then
                GetWhere &= " and (garretra.actrnasid in (" & CMB_TDSAC.EditValue & ")) "
                If CMB_TYPE.SelectedIndex = 0 Then
                    GetWhere &= " and (accountmaster.AC_TR_TYPE ='TDSA') "
                Else : GetWhere &= " and (accountmaster.AC_TR_TYPE ='TCSA') "
                End If
            ElseIf CMB_ACCOUNT.Text.Trim.Length > 0 Then
                GetWhere &= " and (garretra.actrnasid in (" & CMB_ACCOUNT.EditValue & ")) "
            Else
                If CMB_TYPE.SelectedIndex = 0 Then
                    GetWhere &= " and (accountmaster.AC_TR_TYPE ='TDSA') "
                Else : GetWhere &= " and (accountmaster.AC_TR_TYPE ='TCSA') "
                End If
            End If

            If CMB_COMPANY.Text.Trim.Length > 0 Then GetWhere &= " and (garretra.companyid in (" & CMB_COMPANY.EditValue & ")) "
            If CMB_AREA.Text.Trim.Length > 0 Then GetWhere &= " and (accountmaster.AreaCode in (" & CMB_AREA.EditValue & ")) "
            If CMB_MONTHS.Text.Trim.Length > 0 Then
                ' Picked months replace the date range, so a month matches in any year.
                GetWhere &= " and month(garretra.acdate) in (" & CMB_MONTHS.EditValue & ") "
            Else : GetWhere &= " and (garretra.acdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If
        Catch ex As Exception
            GetWhere = ""
            XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Gives the period caption: the picked month names, or "from to to" from the two date boxes.
    ''' </summary>
    Private Function GetPeriod() As String
        GetPeriod = ""
        Try
            If CMB_MONTHS.Text.Trim.Length = 0 Then GetPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text Else GetPeriod = CMB_MONTHS.Text
        Catch ex As Exception
            GetPeriod = ""
            XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

    Private Sub agBrokerPnding_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 closes, F5 previews and Escape goes back, each only with no Ctrl, Shift or Alt held.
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

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter moves focus from the start date to the end date, and from there to the company
        ' picker.
        If Asc(e.KeyChar) = Keys.Enter Then TXT_DT_TO.Focus()
    End Sub

    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then CMB_COMPANY.Focus()
    End Sub

    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Choosing a condition column reloads the values offered in its filter combo, based on the
        ' report schema.
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text,
                                          CMB_FILTER_1,
                                          _REPORT_SCHEMA,
                                          CMB_OPERATOR)
    End Sub

    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text,
                                          CMB_FILTER_2,
                                          _REPORT_SCHEMA,
                                          CMB_OPERATOR)
    End Sub


    Private Sub CMB_TYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_TYPE.SelectedIndexChanged
        ' Loads TDS-on-sale accounts for TDS and TCS-on-sale accounts otherwise into CMB_TDSAC,
        ' the list GetWhere checks first.
        If CMB_TYPE.SelectedIndex = 0 Then
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_TDSAC, _CONN, Enumerations.ACCOUNTTYPES.TDSONSALE)

        Else : _CTRLBNDING.SetAccountCheckedCmbList(CMB_TDSAC, _CONN, Enumerations.ACCOUNTTYPES.TCSONSALE)

        End If
    End Sub


End Class
