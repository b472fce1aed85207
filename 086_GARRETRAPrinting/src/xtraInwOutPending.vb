' Shows filter criteria for an inward-outward pending list and previews the report through a
' printer object. The constructor opens one MySQL connection that every later step shares. xShow
' stores the company, user, menu tag and layout file, fills the controls, and then shows the form.
' Preview turns the date range, cleared filter and checked lists into WHERE and HAVING text,
' prints into SASPREVIEW and switches from tab 0 to tab 1. Back returns to tab 0. Closing releases
' the helpers and closes the shared connection.
Imports DevExpress.XtraPivotGrid
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports MySql.Data.MySqlClient
Imports C1.Win.C1Input
Imports DevExpress.XtraLayout

Public Class xtraInwOutPending
    ''' <summary>
    ''' Created from the database name. Its connection string feeds _CONN, which the validator, the
    ''' bindings, the printer and the saved-control calls all reuse.
    ''' </summary>
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection
    Dim _Printer As GARRETRA.Printer.Printer
    Dim _COMNFUNC As GARRETRA.Common.comfunc
    Dim _CTRLBNDING As GARRETRA.Common.ControlBindings

    Dim _VALIDATOR As GARRETRA.Validators.verify
    Dim _CompanyID As Integer
    Dim _UserID As Integer
    Dim _REPXPATH As String
    Dim _REPXFILE As String
    ''' <summary>
    ''' Menu tag from xShow. It is the key passed to both GetWinRepCtrlData and SetWinRepCtrlData.
    ''' </summary>
    Dim _REPTAG As Integer

#Region "Module Level Exception Handler"
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        ' If opening fails, only a message is shown. The form is still built, and later calls get
        ' a closed connection.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings

        _VALIDATOR = New GARRETRA.Validators.verify

        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The upper-cased name drives the layout list and the title box. The window caption keeps
        ' the name as passed.
        _REPXFILE = pFormatFile.ToUpper
        If InitializeCtrls() Then
            ' A blank format file skips loading the layout combo and uses a fixed title instead.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Inward-Outward Pending List" & " - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Inward-Outward Pending List"
                TXT_REP_TITLE.Text = "PENDING LIST"
            End If
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Show()
            TXT_DT_FROM.Focus()
        Else
            ' Failed initialization never shows the form. CloseMe disposes it and closes the
            ' connection.
            CloseMe()
        End If
    End Sub
#End Region
#Region "Initialize"
    ''' <summary>
    ''' Returns False on the first exception from any step, so a failed lookup stops xShow from
    ''' showing the form.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim bOK As Boolean = False
        Try
            TABCTRL.TabStop = False
            CMB_FITER.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DefaultBoolean.False
            ' Tab headers are hidden, so the tab changes only through Preview and Back.
            TABCTRL.ShowTabHeader = DefaultBoolean.False
            ' The default date range is the company period, read through the shared connection.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_PARTY, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CREDITORS, "")
            _CTRLBNDING.SetMenuCheckedCmbList(CMB_MENU, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.INWARD_JOB, _UserID, False, False)

            bOK = True
        Catch ex As Exception
            bOK = False
            XtraMessageBox.Show("[InitializeCtrls]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bOK
    End Function
#End Region
#Region "Normal Close"
    Private Sub CloseMe()
        Try
            ' The helpers are set to Nothing before Dispose. The Finally block still closes the
            ' connection if disposing throws.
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
                If (_CONN.State <> ConnectionState.Closed) Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs for every close, including BTN_CLOSE and F9, so the connection is always released on
    ''' that path.
    ''' </summary>
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
#End Region

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            TXT_DT_FROM.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' The menu list must be filled before previewing. GetWhere on its own would simply skip
        ' the menu condition when it is empty.
        If CMB_MENU.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("You should specify a Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CMB_MENU.Focus()
            Exit Sub
        End If
        ' Preview acts only from the criteria tab. Pressing F5 while the preview is showing does
        ' nothing.
        If (TABCTRL.SelectedTabPageIndex = 0) Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.INWARD_OUTWARD_LIST, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Pending List for your kind verification."
            _Printer.ReportEmailSubject = "Job Inward Outward Pending List"

            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            ' The selected layout name is also passed back to SetWinRepCtrlData after a successful
            ' print.
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text

            _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
            _Printer.ReportParamWhere = GetWhere()
            _Printer.ReportParamHaving = GetHaving()

            _Printer.ReportParamParentTable = "BTRANS"
            _Printer.ReportParamChildTable = "BTRANS"
            _Printer.ReportParamJoins = ""
            _Printer.ReportParamConditionColumn = ""
            ' The criteria and layout are saved only when ReportPrint returns True. After that the
            ' form moves to the preview tab.
            If _Printer.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the clause from the date range and the controls. For example, filter index 0 with
    ''' companies "1,3" adds "takacleared='0'" and "coid in (1,3)". A date that cannot be parsed
    ''' returns an empty string, so the report gets no WHERE clause.
    ''' </summary>
    Private Function GetWhere() As String
        Dim pWhr As String = ""
        Try
            pWhr = " where (billmaster.billdate between '" & DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            ' Index 0 selects uncleared bills and index 1 selects cleared bills. Any other index
            ' adds no cleared condition.
            Select Case CMB_FITER.SelectedIndex
                Case 0
                    pWhr &= " and (billmaster.takacleared='0') "
                Case 1
                    pWhr &= " and (billmaster.takacleared='1') "
            End Select
            ' The checked list's EditValue is inserted directly as the IN list. An empty Text
            ' skips the condition and so means no filtering on that field.
            If CMB_COMPANY.Text.Trim.Length > 0 Then pWhr &= " and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) "
            If CMB_MENU.Text.Trim.Length > 0 Then pWhr &= " and (billmaster.menutype in (" & CMB_MENU.EditValue & ")) "
            If CMB_PARTY.Text.Trim.Length > 0 Then pWhr &= " and (billmaster.actrnasid in (" & CMB_PARTY.EditValue & ")) "
        Catch ex As Exception
            pWhr = ""
            XtraMessageBox.Show("[GetWhere]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return pWhr
    End Function
    Private Function GetHaving() As String
        Dim pHav As String = ""
        Try
            ' This matches the cleared filter in GetWhere. Index 0 keeps groups with BALPCS above
            ' zero, index 1 keeps groups with BALPCS exactly zero, and other indexes add no HAVING
            ' clause.
            Select Case CMB_FITER.SelectedIndex
                Case 0
                    pHav &= " having (BALPCS>0) "
                Case 1
                    pHav &= " having (BALPCS=0) "
            End Select
        Catch ex As Exception
            pHav = ""
            XtraMessageBox.Show("[GetHaving]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return pHav
    End Function
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut fires only with no Ctrl, Shift or Alt: F9 closes, F5 previews, and Escape
        ' goes back.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
    End Sub
    Private Sub TXT_VHNO_FROM_Enter(sender As Object, e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Character 13 is Enter, which moves focus from the start date to the end date.
        If Asc(e.KeyChar) = 13 Then
            TXT_DT_TO.Focus()
        End If
    End Sub
    Private Sub TXT_COMM_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress

    End Sub
    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_PARTY.Enter, CMB_MENU.Enter
        ' Sends Alt+Down so the party and menu lists drop open as soon as they get focus.
        SendKeys.Send("%{DOWN}")
    End Sub
End Class
