' Builds a filter screen for an agency RG dispatch report and shows the result in an embedded
' preview. The constructor opens one MySQL connection, and every helper uses it until CloseMe
' closes it. xShow must be called after construction: it stores the company, user and menu
' context, fills the pickers, restores the user's saved choices and shows the form. A preview
' turns the chosen filters into a SQL WHERE clause through GetWhere and SqlInList, passes it to a
' new Printer with the title and period, and on success saves the control values and switches to
' the preview tab.
Imports GARRETRA.Common
Public Class xtraAGRGReport

    ''' <summary>
    ''' Context set once in xShow; every later load, save and print call reads it from these fields.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer

    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        ' If opening fails, only a message is shown, and the form goes on to build with a
        ' connection that is not open.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New GARRETRA.Common.comfunc
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub xShow(parant As Form, CompanyID As Integer, UserID As Integer, MenuTag As Integer, pRepFilePath As String, pFormatFile As String)
        Me.MdiParent = parant
        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' The upper-cased name keys the layout list and the saved control values, while the
        ' caption and title keep the caller's casing.
        _REPXFILE = pFormatFile.ToUpper
        ' When any picker fails to load, the form is released without ever being shown.
        If InitializeCtrls() Then

            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "RG Report [Agency]" & " - " & pFormatFile

                TXT_REP_TITLE.Text = pFormatFile
                ' Layouts are listed only when a format file was passed; otherwise a default title
                ' is used.
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "RG Report [Agency]"
                TXT_REP_TITLE.Text = "RG REPORT"
            End If

            'LOAD SAVED ITEMS/VALUES
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            ' Shown only after the saved values are restored, so the user sees their previous
            ' filters.
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub

    Private Function InitializeCtrls() As Boolean

        Dim bRet As Boolean = False
        Try
            TABCTRL.TabStop = False
            ' Index 0 makes GetWhere keep only bills whose net amount differs from the amount
            ' paid.
            CMB_FILTER.SelectedIndex = 0

            TABCTRL.ShowHeaderFocus = 1
            TABCTRL.ShowTabHeader = 1
            'DATES
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN)
            ' Both dates default to the company's period bounds read through the shared
            ' connection.
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN)

            ' An exception from any of these loaders stops the rest and makes InitializeCtrls
            ' return False.
            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, Enumerations.ACCOUNTTYPES.CREDITORS)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, Common.Enumerations.ACCOUNTTYPES.DEBTORS)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUB_BROKER, _CONN, Common.Enumerations.ACCOUNTTYPES.Broker)
            _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN)
            _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
            _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)
            _CTRLBNDING.SetAreaCheckedComboList(CMB_MARKET, _CONN)
            bRet = True
        Catch ex As Exception
            bRet = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return bRet

    End Function

    ''' <summary>
    ''' Drops helper references and disposes the form; the Finally block closes the connection even
    ''' if disposing throws, and any exception in between is swallowed.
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
                If _CONN.State = ConnectionState.Open Then _CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both the close button and a failed xShow reach CloseMe through this path or directly.
    ''' </summary>
    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Acts only on the preview tab (index 1), returning to the filters with the supplier
        ' picker focused.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            CMB_SUPPLIER.Select()
            CMB_SUPPLIER.Focus()
        End If
    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        'SHOW REPORT IN SASPREVIEW CTRL
        If TABCTRL.SelectedTabPageIndex = 0 Then
            ' A new Printer is made for each preview, so no settings from an earlier run carry
            ' over.
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.AGRGDISPATCH, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = " "
            _Printer.ReportEmailSubject = "RG Dispatch Report"
            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = _REPXFILE
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportProgressBar = PBAR_CTRL
            _Printer.ReportParamTitle = TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = GetPeriod()
            Dim sWhere As String = GetWhere()
            ' GetWhere returns an empty string only after it caught an error, because success
            ' always yields at least the date clause, so the preview is abandoned.
            If sWhere.Length = 0 Then Exit Sub
            _Printer.ReportParamWhere = sWhere
            ' The control values are saved only when the print succeeds, keyed by the layout name
            ' now shown in the combo.
            If _Printer.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                'SAVE CONTROLS VALUES AFTER SUCCESSFULL PRINT
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)

                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub

    Private Function GetWhere() As String
        Dim sWhere As String = ""
        Try
            ' Both dates are re-parsed from the editor text and written as yyyy/MM/dd. Text that
            ' fails to parse jumps to the Catch, which returns an empty string.
            sWhere = " where (billmaster.`MenuType`=10010) and (billmaster.`BillDate` between '" & _
                    Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "

            ' Each optional filter is added only when its picker shows text. The picker's
            ' comma-separated EditValue becomes a quoted IN list.
            If CMB_COMPANY.Text.Trim.Length > 0 Then
                sWhere &= " AND (billmaster.`CoID` IN (" & SqlInList(CMB_COMPANY.EditValue) & ")) "
            End If

            If CMB_MARKET.Text.Trim.Length > 0 Then
                sWhere &= " AND (areamaster.`TrnasID` IN (" & SqlInList(CMB_MARKET.EditValue) & ")) "
            End If

            If CMB_SUPPLIER.Text.Trim.Length > 0 Then
                If Not CHK_SUPP_GRP_WISE.Checked Then
                    sWhere &= " AND (SUPP.TrnasID IN (" & SqlInList(CMB_SUPPLIER.EditValue) & ")) "
                Else
                    ' Group-wise mode asks GetGroupAccounts for the IN-list contents instead of
                    ' using the picked IDs directly.
                    sWhere += " AND (SUPP.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
                End If
            End If

            If CMB_CUSTOMER.Text.Trim.Length > 0 Then
                If Not CHK_CUST_GRP_WISE.Checked Then
                    sWhere &= " AND (CUST.TrnasID IN (" & SqlInList(CMB_CUSTOMER.EditValue) & ")) "
                Else
                    sWhere += " AND (CUST.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "
                End If
            End If

            ' Case 0 keeps bills with an outstanding difference, case 1 keeps bills fully paid,
            ' and any other index adds no condition.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    sWhere += " and (BILLMASTER.`NETAMOUNT`-IFNULL(DISPACTH.RRGPAID,0)<>0) "
                Case 1
                    sWhere += " and (BILLMASTER.`NETAMOUNT`-IFNULL(DISPACTH.RRGPAID,0)=0) "
            End Select

            If CMB_SUPP_CITY.Text.Trim.Length > 0 Then
                sWhere &= " and (SUPP_CITY.`TrnasID` in (" & SqlInList(CMB_SUPP_CITY.EditValue) & ")) "
            End If
            If CMB_CUST_CITY.Text.Trim.Length > 0 Then
                sWhere &= " and (CUST_CITY.`TrnasID` in (" & SqlInList(CMB_CUST_CITY.EditValue) & ")) "
            End If
            If CMB_SUPP_STATE.Text.Trim.Length > 0 Then
                sWhere &= " and (SUPP_ST.`TrnasID` in (" & SqlInList(CMB_SUPP_STATE.EditValue) & ")) "
            End If
            If CMB_CUST_STATE.Text.Trim.Length > 0 Then
                sWhere &= " and (CUST_ST.`TrnasID` in (" & SqlInList(CMB_CUST_STATE.EditValue) & ")) "
            End If
            If CMB_SUB_BROKER.Text.Trim.Length > 0 Then
                ' The sub-broker filter matches the customer account's broker code, not a separate
                ' join.
                sWhere &= " and (CUST.AcBrokerCode in (" & SqlInList(CMB_SUB_BROKER.EditValue) & ")) "
            End If
        Catch ex As Exception
            sWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        Return sWhere
    End Function

    ''' <summary>
    ''' Splits on commas, trims each item, drops empty items, escapes the rest and single-quotes
    ''' them. For example, "3, 7,,12" gives '3','7','12'.
    ''' </summary>
    Private Function SqlInList(ByVal value As Object) As String
        Dim items As New System.Collections.Generic.List(Of String)
        For Each item As String In Convert.ToString(value).Split(","c)
            If item.Trim.Length > 0 Then
                items.Add("'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(item.Trim) & "'")
            End If
        Next
        Return String.Join(",", items)
    End Function

    Private Function GetPeriod() As String
        Dim sRet As String = ""
        Try
            ' Uses the editors' display text as is, so the period reads exactly as shown on
            ' screen.
            sRet = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
        Catch ex As Exception
            sRet = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function

    Private Sub agBrokerPnding_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 closes, F5 previews and Escape goes back, each only when no Ctrl, Shift or Alt is
        ' held, by clicking the matching button.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then BTN_PREVIEW.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then Me.BTN_BACK.PerformClick()
    End Sub

    Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
        ' Enter has character code 13, equal to Keys.Enter, so pressing it in either date moves
        ' focus to the other date.
        If Asc(e.KeyChar) = Keys.Enter Then TXT_DT_TO.Focus()
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then TXT_DT_FROM.Focus()
    End Sub

    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter, CMB_CUSTOMER.Enter
        ' Sends Alt+Down so the supplier or customer list opens as soon as the picker gains focus.
        SendKeys.Send("%{DOWN}")
    End Sub

End Class
