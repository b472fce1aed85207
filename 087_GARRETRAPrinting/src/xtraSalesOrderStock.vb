' A form that collects filter choices and previews a sales-order stock report through the GARRETRA
' printer component. The constructor opens one MySQL connection that stays open for the form's
' life, and xShow must be called next to store company, user, menu tag and layout file, fill the
' controls and show the form. InitializeCtrls runs the report query with a WHERE that matches no
' rows, only to get its column schema, which then feeds the condition combo boxes and GetHaving.
' Preview builds WHERE and HAVING text from the controls, shows the result on the second tab page
' and saves the control values; closing releases references and closes the connection.
Imports DevExpress.XtraLayout
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Printer
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control

Public Class xtraSalesOrderStock
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Single connection used by every query on this form; opened in the constructor and closed
    ''' only in CloseMe.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Holds the printer built by the latest preview; InitializeCtrls declares a local of the same
    ''' name and never touches this field.
    ''' </summary>
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As Common.comfunc
    Private _CTRLBNDING As Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify

    Private _CompanyID As Integer
    Private _UserID As Integer

    Private _REPXPATH As String
    Private _REPXFILE As String

    ''' <summary>
    ''' Menu tag used, together with the layout file and user, as the key when control values are
    ''' loaded and saved.
    ''' </summary>
    Private _REPTAG As Integer
    ''' <summary>
    ''' Column schema of the report query; starts as an empty table so CloseMe can dispose it even
    ''' when InitializeCtrls never filled it.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable

    ''' <summary>
    ''' If the connection cannot be opened, only a message is shown and the form is still built with
    ''' the connection closed.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        _REPORT_SCHEMA = New DataTable()
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fields are stored before InitializeCtrls because it reads _CompanyID and _CONN; if
    ''' initialization fails the form is disposed without being shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)
        ' Assign Parant Form
        Me.MdiParent = parant
        Me._CompanyID = CompanyID
        Me._UserID = UserID

        Me._REPTAG = MenuTag
        Me._REPXPATH = pRepFilePath
        Me._REPXFILE = pFormatFile.ToUpper

        If InitializeCtrls() Then
            If _REPXFILE.Trim.Length > 0 Then
                ' The window title uses pFormatFile as passed, while the title box gets the
                ' upper-cased copy held in _REPXFILE.
                Me.Text = "Sales Order Stock - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
            Else
                Me.Text = "Sales Order Stock"
                TXT_REP_TITLE.Text = "SALES ORDER STOCK"
            End If
            _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            ' Counterpart of the SetWinRepCtrlData call made after a successful preview; it runs
            ' after InitializeCtrls, so anything it applies comes after the defaults set there.
            _COMNFUNC.GetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every step succeeds; any exception shows a message and returns False,
    ''' which makes xShow call CloseMe. Tab headers are hidden, so pages change only through Preview
    ''' and Back or their keys.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        Dim mRET As Boolean = False
        Dim _Printer As GARRETRA.Printer.Printer = Nothing
        Try
            TABCTRL.TabStop = False
            CMB_FILTER.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DefaultBoolean.[False]
            TABCTRL.ShowTabHeader = DefaultBoolean.[False]
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", False, True, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_BOOK, _CONN, ACCOUNTTYPES.ALL, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, ACCOUNTTYPES.ALL, "")
            _CTRLBNDING.SetItemCheckedCmbList(CMB_ITEMS, _CONN, "")
            _CTRLBNDING.SetMenuCheckedComboList(CKCMB_MENU, _CONN)
            ' WHERE (1=-1) is always false, so the query returns columns but no rows. The join
            ' table follows the sale-bill checkbox (btrans when checked, ctrans otherwise) and
            ' must match the table GetWhere uses for ITEMCODE.
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.SALESORDERSTOCK_REPORT, 0, 0, _CompanyID)
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamPeriod = GetPeriod()
            _Printer.ReportParamWhere = " WHERE (1=-1) "
            _Printer.ReportParamJoins = IIf(CHK_CONCT_SALEBILL.Checked, "btrans", "ctrans")
            _Printer.ReportParamHaving = " "
            _Printer.ReportParamOrderby = " "
            _REPORT_SCHEMA = _Printer.GetReportInitialSchema()
            _COMNFUNC.SetConditionComboboxes(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, _REPORT_SCHEMA)
            mRET = True
        Catch ex As Exception
            mRET = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Only the local printer is released here.
            _Printer = Nothing
        End Try
        Return mRET
    End Function

    ''' <summary>
    ''' Runs from FormClosing and from a failed xShow. Errors during cleanup are ignored, and the
    ''' connection is closed in Finally so it is closed even if disposal throws.
    ''' </summary>
    Private Sub CloseMe()
        ' Remove All Class memory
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
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Acts only on the preview page (index 1), returning to the filter page (index 0).
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_ACCOUNT.Select()
            CMB_ACCOUNT.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' Works only from the filter page. This printer uses the STOCK_SALES_ORDER model, not the
        ' model used for the schema.
        If (TABCTRL.SelectedTabPageIndex = 0) Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.STOCK_SALES_ORDER, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = " "
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = Me.GetPeriod()
            _Printer.ReportParamWhere = Me.GetWhere()
            _Printer.ReportParamJoins = IIf(CHK_CONCT_SALEBILL.Checked, "btrans", "ctrans")
            _Printer.ReportParamHaving = Me.GetHaving()
            _Printer.ReportParamOrderby = " "
            _Printer.ReportProgressBar = PBAR_CTRL
            ' Second assignment of the selected companies; this string form is the value that
            ' remains.
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            _Printer.ReportParamEntryDateWise = False
            ' Only when the preview succeeds are the control values saved under the chosen layout
            ' name and the preview page shown.
            If (_Printer.ReportPrint(Me.MdiParent, PrintMethod.PrintPreview, SASPREVIEW, True, 1)) Then
                _COMNFUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts with the BillDate range, then adds one IN clause for each non-empty list, putting
    ''' EditValue straight into the SQL text. For example, a company EditValue of the text 1, 3 adds
    ''' " and (BILLMASTER.`CoID` in (1, 3)) ".
    ''' </summary>
    Private Function GetWhere() As String
        ' The dates are parsed outside the Try, so unparseable date text throws to the caller
        ' instead of showing the GetWhere message.
        Dim mRet As String = " WHERE (BILLMASTER.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
        Try

            If CMB_COMPANY.Text.Trim.Length > 0 Then
                mRet = mRet & " and (BILLMASTER.`CoID` in (" & CMB_COMPANY.EditValue & ")) "
            End If

            ' The weaver checkbox decides which column the book list filters: mnuAcTransID when
            ' unchecked, REFACID when checked.
            If CHK_WEAVER.Checked = False Then
                If CMB_BOOK.Text.Trim.Length > 0 Then
                    mRet = mRet & " and (BILLMASTER.mnuAcTransID in (" & CMB_BOOK.EditValue & ")) "
                End If
            Else
                If CMB_BOOK.Text.Trim.Length > 0 Then
                    mRet = mRet & " and (BILLMASTER.REFACID in (" & CMB_BOOK.EditValue & ")) "
                End If
            End If

            If CMB_ACCOUNT.Text.Trim.Length > 0 Then
                ' With group-wise checked, the selected accounts are first expanded through
                ' GetGroupAccounts before the IN test.
                If CHK_GRPWISE.Checked = True Then
                    mRet = mRet & " and (BILLMASTER.AcTrnasID in (" + _COMNFUNC.GetGroupAccounts(CMB_ACCOUNT.EditValue, _CONN) + ")) "
                Else
                    mRet = mRet & " and (BILLMASTER.AcTrnasID in (" & CMB_ACCOUNT.EditValue & ")) "
                End If
            End If

            ' Index 0 adds takacleared='0' and index 1 adds takacleared='1'; any other index adds
            ' nothing. GetHaving pairs the same indexes with BALQTY>0 and BALQTY<=0.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    mRet = mRet & " and (BILLMASTER.takacleared='0') "
                Case 1
                    mRet = mRet & " and (BILLMASTER.takacleared='1') "
            End Select

            If CKCMB_MENU.Text.Trim.Length > 0 Then
                mRet = mRet & " and (BILLMASTER.MenuType in (" & CKCMB_MENU.EditValue & ")) "
            End If

            If CMB_ITEMS.Text.Trim.Length > 0 Then
                ' The item filter uses the same table that InitializeCtrls and preview choose as
                ' the join.
                If CHK_CONCT_SALEBILL.Checked Then
                    mRet = mRet & " and (btrans.ITEMCODE in (" & CMB_ITEMS.EditValue & ")) "
                Else
                    mRet = mRet & " and (ctrans.ITEMCODE in (" & CMB_ITEMS.EditValue & ")) "
                End If
            End If

        Catch ex As Exception
            ' On error the preview gets an empty WHERE.
            mRet = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mRet
    End Function

    ''' <summary>
    ''' Adds the balance test to the user-built conditions. With no user conditions and index 0 the
    ''' result is " having (BALQTY&gt;0) "; when conditions exist the test is joined with "and",
    ''' extending the generated clause. Any index other than 0 or 1 with no conditions gives an
    ''' empty string.
    ''' </summary>
    Private Function GetHaving() As String
        Dim mRet As String = ""
        Try
            mRet = _COMNFUNC.GenerateHavingCondition(CMB_COND_1, CMB_COND_2, CMB_OPERATOR, CMB_FILTER_1, CMB_FILTER_2, TXT_FILTER_STR_1, TXT_FILTER_STR_2, _REPORT_SCHEMA)
            If mRet.Trim.Length = 0 Then
                Select Case CMB_FILTER.SelectedIndex
                    Case 0
                        mRet = mRet + " having (BALQTY>0) "
                    Case 1
                        mRet = mRet + " having (BALQTY<=0) "
                End Select
            Else
                Select Case CMB_FILTER.SelectedIndex
                    Case 0
                        mRet = mRet + " and (BALQTY>0) "
                    Case 1
                        mRet = mRet + " and (BALQTY<=0) "
                End Select
            End If
        Catch ex As Exception
            mRet = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetHaving]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mRet
    End Function

    ''' <summary>
    ''' Only display text for the report parameter, built from the raw text of both date boxes; it
    ''' plays no part in the SQL.
    ''' </summary>
    Private Function GetPeriod() As String
        Dim mRet As String = ""
        Try

            mRet = TXT_DT_FROM.Text + " to " + TXT_DT_TO.Text

        Catch ex As Exception
            mRet = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mRet
    End Function

    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys act only with no modifier: F9 closes, F5 previews, Esc goes back, each by clicking
        ' the matching button.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                'Close
                BTN_CLOSE.PerformClick()
            End If

            If e.KeyCode = Keys.F5 Then
                'Preview
                BTN_PREVIEW.PerformClick()
            End If
            If e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        ' The sender must be a TextEdit or the cast throws.
        CType(sender, TextEdit).SelectAll()
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter (character 13) moves focus from the from-date to the to-date and then on to the
        ' company list.
        If Asc(e.KeyChar) = 13 Then
            TXT_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            CMB_COMPANY.Focus()
        End If
    End Sub

    Private Sub CMB_COND_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_1.SelectedIndexChanged
        ' Choosing a column for condition 1 refills its filter combo from the report schema.
        _COMNFUNC.SetConditionFilters(CMB_COND_1.Text, CMB_FILTER_1, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub

    Private Sub CMB_COND_2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_2.Text, CMB_FILTER_2, _REPORT_SCHEMA, CMB_OPERATOR)
    End Sub
End Class
