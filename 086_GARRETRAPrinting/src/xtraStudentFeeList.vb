Public Class xtraStudentFeeList
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySql.Data.MySqlClient.MySqlConnection
    Dim _Printer As GARRETRA.Printer.Printer
    Dim _COMNFUNC As GARRETRA.Common.comfunc
    Dim _CTRLBNDING As GARRETRA.Common.ControlBindings
    Dim _VALIDATOR As GARRETRA.Validators.verify

    Dim _CompanyID As Integer
    Dim _UserID As Integer
    Dim _REPXPATH As String
    Dim _REPXFILE As String
    Dim _REPTAG As Integer
    ''' <summary>
    ''' Opens the single MySQL connection that every lookup, layout save and report call in this
    ''' form shares. If opening fails, only a message is shown and construction continues with a
    ''' closed connection.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        Try : _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Call this after New. It stores the company, user, menu tag and layout path and file. It then
    ''' fills the criteria controls, restores the user's last-used values and shows the form as an
    ''' MDI child. If control setup fails, the form is closed instead of shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The stored layout name is upper-cased. The window caption below uses pFormatFile exactly
        ' as passed.
        _REPXFILE = pFormatFile.ToUpper

        If InitializeCtrls() = True Then
            ' With an empty format file, a generic title is used and CMB_LAYOUT is not filled from
            ' the layout path.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Fees List - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Fees List"
                TXT_REP_TITLE.Text = "FEES LIST"
            End If
            'SET LAST USED LAYOUT
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when every setup step finishes. Any exception shows a message and returns
    ''' False, which makes xShow call CloseMe.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        InitializeCtrls = False
        Try
            'SET THE TAB STOPS
            TABCTRL.TabStop = False
            ' Index 0 adds upd='0' to the query in GetWhere, index 1 adds upd='1', and any other
            ' index adds no upd filter.
            CMB_FITER.SelectedIndex = 0
            'Hide the tab header
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            ' Both dates default to the company's period start and end, read through the shared
            ' connection.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_BOOK, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.STUDENT, "")
            _CTRLBNDING.SetStudentCheckedCombo(CMB_STUDENT, _CONN)


            ' These two combos hold distinct pr_std and division values from the student table.
            ' GetWhere passes them through GetComaSeperatedString rather than inserting them
            ' directly.
            _CTRLBNDING.GetDistinctCheckedCombo("PR_STD", CMB_STANDARD, _CONN, "student", "")
            _CTRLBNDING.GetDistinctCheckedCombo("DIVISION", CMB_DIVSION, _CONN, "student", "")

            _CTRLBNDING.SetMenuCheckedCmbList(CMB_REC_MENU, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.REC_TRANS, _UserID, False, False)
            InitializeCtrls = True
        Catch ex As Exception
            InitializeCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Runs from a failed xShow and again from FormClosing, so it can execute twice. The Finally
    ''' block closes the connection even if disposing throws. The State check skips Close when the
    ''' connection is already closed. Exceptions inside the Try are swallowed.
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
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub


    Private Sub BTN_CLOSE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(sender As System.Object, e As System.EventArgs) Handles BTN_BACK.Click
        ' Back works only from the preview page (index 1), returning to the criteria page (index
        ' 0).
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            TXT_DT_FROM.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Preview works only from the criteria page. Each click builds a new Printer from the current
    ''' criteria. Only a successful print call saves the control values for next time and switches
    ''' to the preview page.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As System.Object, e As System.EventArgs) Handles BTN_PREVIEW.Click
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.STUDENT_FEE_LIST, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Fees List of Students for your kind verification."
            _Printer.ReportEmailSubject = "Sudents Fees List"

            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            ' The layout file used is whatever text CMB_LAYOUT currently shows.
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text

            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text

            _Printer.ReportParamWhere = GetWhere()
            _Printer.ReportProgressBar = PBAR
            ' Val reads the leading number and ignores the rest. For example, "12.5x" gives 12.5
            ' and "abc" gives 0.
            _Printer.ReportParamBasicAmount = Val(TXT_BASCAMT.Text)
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) = True Then
                'SET LAST USED PRINT PARAM
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)

                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the SQL WHERE clause from the date range, formatted yyyy/MM/dd, plus one IN filter
    ''' for each criteria combo whose text is not empty. DateTime.Parse runs before the Try, so an
    ''' unparsable date raises an exception in BTN_PREVIEW_Click rather than showing the GetWhere
    ''' message.
    ''' </summary>
    Private Function GetWhere() As String
        GetWhere = " where (recdtrn.TransDate between '" & DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "

        Try
            Select Case CMB_FITER.SelectedIndex
                ' For example, index 0 appends " and (recdtrn.upd='0') " after the date clause.
                Case 0 : GetWhere &= " and (recdtrn.upd='0') "
                Case 1 : GetWhere &= " and (recdtrn.upd='1') "
            End Select

            ' Each ID combo's EditValue is placed inside IN (...) unchanged. For example, an
            ' EditValue of 3,7 yields recdtrn.companyid in (3,7).
            If CMB_COMPANY.Text.Trim.Length > 0 Then GetWhere &= " and (recdtrn.companyid in (" & CMB_COMPANY.EditValue & ")) "
            If CMB_STUDENT.Text.Trim.Length > 0 Then GetWhere &= " and (recdtrn.actransid in (" & CMB_STUDENT.EditValue & ")) "
            If CMB_BOOK.Text.Trim.Length > 0 Then GetWhere &= " and (recdtrn.mnuactransid in (" & CMB_BOOK.EditValue & ")) "
            If CMB_REC_MENU.Text.Trim.Length > 0 Then GetWhere &= " and (recdtrn.mnuType in (" & CMB_REC_MENU.EditValue & ")) "
            If CMB_STANDARD.Text.Trim.Length > 0 Then GetWhere &= " and (student.pr_std in (" & _COMNFUNC.GetComaSeperatedString(CStr(CMB_STANDARD.EditValue)) & ")) "
            If CMB_DIVSION.Text.Trim.Length > 0 Then GetWhere &= " and (student.division in (" & _COMNFUNC.GetComaSeperatedString(CStr(CMB_DIVSION.EditValue)) & ")) "


        Catch ex As Exception
            ' On any error the whole clause becomes empty, including the date range, so the
            ' printer receives no filter at all.
            GetWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' F9 closes the form, F5 previews and Escape goes back. Each key acts only when Ctrl, Shift
    ''' and Alt are all released.
    ''' </summary>
    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then BTN_BACK.PerformClick()
    End Sub

    Private Sub TXT_VHNO_FROM_Enter(sender As System.Object, e As System.EventArgs)
        ' Selects the whole text of the entered editor so typing replaces it.
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter (character code 13) in the from-date moves focus to the to-date.
        If Asc(e.KeyChar) = 13 Then TXT_DT_TO.Focus()
    End Sub

    Private Sub CMB_SUPPLIER_Enter(sender As System.Object, e As System.EventArgs)
        ' Sends Alt+Down, which opens the drop-down list of the focused editor.
        System.Windows.Forms.SendKeys.Send("%{DOWN}")
    End Sub

End Class
