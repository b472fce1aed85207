' A form for choosing filters for a data error report (companies, menus, account books and months)
' and showing the printed result as a preview on a second tab. New opens one database connection,
' and the whole form shares it until CloseMe closes it. xShow must be called next: it fills the
' filter lists, loads the layout files, restores the saved control values and shows the form.
' Preview builds a SQL WHERE fragment from the filters and passes it to a Printer. On success it
' saves the control values and switches to the preview tab.
Imports GARRETRA.Common.Enumerations
Public Class xtraDataError
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in New and closed only in CloseMe; every list fill, lookup and report call uses this
    ''' connection.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer

    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    Private _CompanyID As Integer
    Private _UserID As Integer

    ''' <summary>
    ''' Folder that layouts are loaded from, set in xShow under the application directory.
    ''' </summary>
    Dim _REPXPATH As String
    ''' <summary>
    ''' Upper-cased format name; it is passed with _REPTAG when the saved control values are
    ''' restored.
    ''' </summary>
    Dim _REPXFILE As String
    Dim _REPTAG As Integer


    ''' <summary>
    ''' If the connection fails to open, a message is shown and construction still finishes, so
    ''' later calls get a connection that is not open.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()

        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)

        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify

        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Call this after New. Layouts are listed from Reports\DATAERRORREP under the application
    ''' folder.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal MenuTag As Integer, _
                     ByVal pRepFilePath As String, pFormatFile As String)

        Me.MdiParent = parant
            _CompanyID = CompanyID
            _REPTAG = MenuTag
            _REPXPATH = My.Application.Info.DirectoryPath & "\Reports\DATAERRORREP\"
        ' pFormatFile must not be Nothing, or ToUpper throws before the form is shown.
        _REPXFILE = pFormatFile.ToUpper

            ' When the lists cannot be filled, the form is closed without ever being shown.
            If InitializeCtrls() = True Then
            _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Data Error Report" & " - " & pFormatFile
            Else
                Me.Text = "Data Error Report"
            End If
            ' Runs only after InitializeCtrls has filled the combo lists, and restores the saved
            ' control values keyed by menu tag, format file and user.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            Else
                Call CloseMe()
            End If

    End Sub
    ''' <summary>
    ''' Returns True only when every list fill succeeds; any exception shows a message tagged
    ''' InitializeCtrls and returns False.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim retval As Boolean = False
        Dim VR As GARRETRA.Printer.Printer
        Try
            ' The tab headers are hidden, so pages change only through preview (page 1) and back
            ' (page 0).
            Me.TABCTRL.TabStop = False
            Me.TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            Me.TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False


            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")

            _CTRLBNDING.SetMenuCheckedCmbList(CMB_MENUS, _CONN, MENUTYPES.ALL, _UserID, False, False)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_BOOKS, _CONN, ACCOUNTTYPES.ALLACCOUNTS, "")
            _CTRLBNDING.SetMonthNameCheckedCombo(CMB_MONTH, False, False)
            
            retval = True
        Catch ex As Exception
            retval = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            VR = Nothing
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Called both from FormClosing and from xShow's failure path; exceptions from Dispose are
    ''' swallowed. The Finally block still closes the connection. ConnectionState.Closed is 0, so
    ''' CBool is True for any other state.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing

            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If CBool(_CONN.State) = True Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only acts on the preview page; returns to the criteria page and focuses the company list.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If Me.TABCTRL.SelectedTabPageIndex = 1 Then
            Me.TABCTRL.SelectedTabPageIndex = 0
            Me.CMB_COMPANY.Select() : Me.CMB_COMPANY.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The period dates come from the company and are read before the Try, so a failure there is
    ''' not caught here. The month filter is always added, since preview refuses to run without a
    ''' month. The other filters are added only when the combo shows text. Example: months 4 and 5
    ''' with no other selection give the period range clause plus "and month(billmaster.billdate) in
    ''' (4, 5)".
    ''' </summary>
    Private Function GetWhere() As String
        Dim retval As String = ""
        Dim dstart As String = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "").ToString("yyyy/MM/dd")
        Dim dend As String = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "").ToString("yyyy/MM/dd")

        Try

            ' Dates are formatted yyyy/MM/dd and quoted as string literals.
            retval = "where (billmaster.billdate between '" & dstart & "' and '" & dend & "') "
            retval = retval & "and month(billmaster.billdate) in (" & Me.CMB_MONTH.EditValue & ") "
            
            If Me.CMB_BOOKS.Text.Trim.Length > 0 Then
                ' The checked combo EditValue is inserted as-is into the IN list.
                retval = retval & "and (billmaster.mnuactransid in (" & Me.CMB_BOOKS.EditValue & ")) "
            End If

            If Me.CMB_MENUS.Text.Trim.Length > 0 Then
                retval = retval & "and (billmaster.menutype in (" & Me.CMB_MENUS.EditValue & ")) "
            End If

            If Me.CMB_COMPANY.Text.Trim.Length > 0 Then
                retval = retval & "and (billmaster.coid in (" & Me.CMB_COMPANY.EditValue & ")) "
            End If

            Return retval
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return retval
        End Try
    End Function

    ''' <summary>
    ''' The Try block is empty, so this always returns an empty string.
    ''' </summary>
    Private Function GetHaving() As String
        Dim retval As String = ""
        Try

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetHaving]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Works only on the criteria page and only when at least one month is checked; otherwise it
    ''' asks for a month and focuses that list.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        If Me.CMB_MONTH.Text.Trim.Length > 0 Then
            If Me.TABCTRL.SelectedTabPageIndex = 0 Then
                ' A new Printer is created for every preview, bound to the shared connection and
                ' the current company.
                _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.DATAERRORREP, 0, 0, _CompanyID)

                _Printer.ReportEmailBody = " "
                _Printer.ReportEmailSubject = " "

                'Report Layout / File Format
                _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
                ' The layout chosen in CMB_LAYOUT picks the report file.
                _Printer.ReportLayoutRepxFileName = Me.CMB_LAYOUT.Text


                'Report Periods/Dates
                _Printer.ReportParamTitle = "DATA ERROR REPORT"
                _Printer.ReportParamPeriod = " "
                'Report Where Criteria
                _Printer.ReportParamWhere = GetWhere()
                _Printer.ReportParamHaving = GetHaving()

                _Printer.ReportParamSelectedCompanies = Me.CMB_COMPANY.EditValue
                _Printer.ReportParamEntryDateWise = Me.CHK_DIFFONLY.Checked
                _Printer.ReportProgressBar = PBAR_CTRL


                If _Printer.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.ToPreview, SASPREVIEW, True, 1) = True Then

                    ' Control values are saved under the chosen layout name only after ReportPrint
                    ' returns True. Only then does the form switch to the preview tab.
                    Call _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, Me.CMB_LAYOUT.Text, _UserID, _CONN, False)
                    Me.TABCTRL.SelectedTabPageIndex = 1
                    Me.SASPREVIEW.Focus()
                End If
            End If
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Select a month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.CMB_MONTH.Select() : Me.CMB_MONTH.Focus()
        End If

    End Sub

    ''' <summary>
    ''' F9 closes, F5 previews and Escape goes back. Each works only when no Ctrl, Shift or Alt key
    ''' is held.
    ''' </summary>
    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then Me.BTN_CLOSE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then Me.BTN_PREVIEW.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then Me.BTN_BACK.PerformClick()
    End Sub

End Class
