Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient

Public Class xtraAGDispatchRep

    '' variable decalaration
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection is opened in the constructor. All list loading, printing and filter saving
    ''' share it until CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Printer As GARRETRA.Printer.Printer

    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify

    '' variable declaration for login information
    Private _CompanyID As Integer
    Private _UserID As Integer

    '' REPORT PARAMETER
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer

    Public Sub New(ByVal databasename As String)

        InitializeComponent()

        '' initializing the services 
        Me._Services = New RaldaDor.Services.Fetch(databasename)

        '' initializing the connection object
        Me._CONN = New MySqlConnection(Me._Services.GetConnectionString)

        '' initialising the common functions
        Me._COMNFUNC = New GARRETRA.Common.comfunc()

        '' initialising the control binding calss
        Me._CTRLBNDING = New GARRETRA.Common.ControlBindings()

        '' initialising the validator
        Me._VALIDATOR = New GARRETRA.Validators.verify()

        ' An open failure only shows a message, and construction continues with the connection
        ' closed.
        Try
            '' opening the connection
            Me._CONN.Open()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''
    ''   method to show the dispatch report ui
    ''

    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String)

        '' parent form
        Me.MdiParent = parant

        '' copying and seting some default values
        Me._CompanyID = CompanyID                           '' copying the comapay ID
        Me._UserID = UserID                                 '' copying the login user ID
        Me._REPTAG = MenuTag                                '' copying the menu tag
        Me._REPXPATH = pRepFilePath                         '' copying the report file path
        ' The upper-cased name becomes the default title and the layout lookup name. It is also
        ' the key used to restore saved filters.
        Me._REPXFILE = pFormatFile.ToUpper                  '' copying the repoprt xml file name

        '' initializing the controls
        If (Me.InitializeCtrls = True) Then

            '' checking the report format file avilability
            If (Me._REPXFILE.Trim.Length > 0) Then

                '' setting the form title
                Me.Text = "Dispatch Report [Agency] - " & pFormatFile
                Me.TXT_REP_TITLE.Text = Me._REPXFILE

                '' loading the layout to the layout combobox
                Me._COMNFUNC.LoadLayouts(Me.CMB_LAYOUT, Me._REPXPATH, Me._REPXFILE, True, False, 0, Nothing, False)

            Else

                '' setting the form title
                Me.Text = "Dispatch Report [Agency]"
                Me.TXT_REP_TITLE.Text = "DISPATCH REPORT"
            End If


            '' setting all the controls from the layout control data
            Me._COMNFUNC.GetWinRepCtrlData(Me.layoutMainCtrl, Me._REPTAG, Me._REPXFILE, Me._CONN, Me._UserID)

            '' showing the form
            Me.Show()

            '' setting the focus
            Me.TXT_COMM_DT_FROM.Focus()

        Else

            '' closing me
            CloseMe()  '' calling the close me method
        End If

    End Sub

    '' initialisng the required controls
    Private Function InitializeCtrls() As Boolean
        ' This stays False unless every list loads, and a False result makes xShow close the form.
        Dim _return As Boolean = False

        Try

            '' --------------- Initilaizing the tab control ------------------ ''
            Me.TABCTRL.TabStop = False
            ' With tab headers hidden, the only way between tabs is Preview and Back.
            Me.TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            Me.TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            '' Setting the Default value
            Me.CMB_FILTER.SelectedIndex = 0

            Me.TXT_COMM_DT_FROM.Value = Now.Date.ToString("dd/MM/yyyy")
            Me.TXT_COMM_DT_TO.Value = Now.Date.ToString("dd/MM/yyyy")

            '' initializing the company list
            Me._CTRLBNDING.SetCompanyCheckedCmbList(Me.CMB_COMPANY, Me._CompanyID, Me._CONN, Me._UserID, "", True, True, "")

            '' initializing the account list combo
            Me._CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_CUSTOMER, Me._CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.DEBTORS, "")
            Me._CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_SUPPLIER, Me._CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CREDITORS, "")

            '' setting Transporter list
            Me._CTRLBNDING.SetTransporterCheckedComboList(Me.CMB_TRANSPORT, Me._CONN)

            '' loading the city/state list here
            Me._CTRLBNDING.SetCityCheckedComboList(Me.CMB_CUST_CITY, Me._CONN)
            Me._CTRLBNDING.SetCityCheckedComboList(Me.CMB_SUPP_CITY, Me._CONN)
            Me._CTRLBNDING.SetStateCheckedComboList(Me.CMB_CUST_STATE, Me._CONN, False)
            Me._CTRLBNDING.SetStateCheckedComboList(Me.CMB_SUPP_STATE, Me._CONN, False)

            '' loading broker list...
            Me._CTRLBNDING.SetAccountCheckedCmbList(Me.CMB_BROKER, Me._CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, "")

            ' The Document By options are loaded from the doc_by column of accountmaster.
            Me._CTRLBNDING.SetSingleColumnUniqueValueComboList(Me.CMB_DOCBY, "accountmaster", "doc_by", Me._CONN, "")

            '' setting the function response as true  
            _return = True

        Catch ex As Exception
            _return = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        '' returning the response true/false
        Return _return

    End Function

    '' --- Method to Close the form and Disposing the Object --- ''
    Private Sub CloseMe()
        ' This runs on FormClosing and when initialisation fails. Errors are swallowed, and the
        ' Finally block still closes the shared connection if disposal throws.
        Try
            '' removing the objects --- ''
            Me._VALIDATOR = Nothing
            Me._Services = Nothing
            Me._Printer = Nothing
            Me._COMNFUNC = Nothing
            Me._CTRLBNDING = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The connection may never have opened, so it is closed only when not already closed.
            If Not IsNothing(Me._CONN) Then
                If Not Me._CONN.State = ConnectionState.Closed Then
                    Me._CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub agBrokerPnding_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '' method call to closeme
        Me.CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        '' closing the form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Back does nothing unless the preview tab is showing, so Esc on the filter tab is ignored.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click

        '' checking the selected tab index
        If (Me.TABCTRL.SelectedTabPageIndex = 1) Then
            Me.TABCTRL.SelectedTabPageIndex = 0
            Me.TXT_COMM_DT_FROM.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Preview acts only from the filter tab, so F5 on the preview tab does nothing.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click

        '' checking the slected tab index
        If (Me.TABCTRL.SelectedTabPageIndex = 0) Then

            '' init the printer class
            Me._Printer = New GARRETRA.Printer.Printer(Me._CONN, GARRETRA.Common.Enumerations.PRINTMODEL.AGENCYDISPATCH, 0, 0, Me._CompanyID)

            '' setting up the required properites
            Me._Printer.ReportEmailBody = "We are sending Dispatch report for your kind verification."
            Me._Printer.ReportEmailSubject = "Dispatch Report"
            Me._Printer.ReportLayoutComboboxEdit = Me.CMB_LAYOUT
            Me._Printer.ReportLayoutRepxFileName = Me.CMB_LAYOUT.Text
            Me._Printer.ReportParamSelectedCompanies = Me.CMB_COMPANY.EditValue
            Me._Printer.ReportParamTitle = Me.TXT_REP_TITLE.Text
            Me._Printer.ReportParamPeriod = Me.TXT_COMM_DT_FROM.Text & " to " & Me.TXT_COMM_DT_TO.Text

            '' setting up some Addiotnal parameters
            Dim _where As String = GetWhere()
            If (_where.Length = 0) Then
                Exit Sub
            End If
            Me._Printer.ReportParamWhere = _where
            ' This replaces the period set above, so the report receives the upper-case " TO "
            ' form.
            Me._Printer.ReportParamPeriod = GetReportPeriod()

            '' method call to preview report
            If (Me._Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, Me.SASPREVIEW, True, 1) = True) Then

                '' --- save the control object data ---- ''
                Me._COMNFUNC.SetWinRepCtrlData(Me.layoutMainCtrl, Me._REPTAG, Me.CMB_LAYOUT.Text, Me._UserID, Me._CONN, False)

                '' moved to preview tab
                Me.TABCTRL.SelectedTabPageIndex = 1

                '' Set Focus to GARRETRAViewer
                Me.SASPREVIEW.Focus()

            End If

        End If

    End Sub

    '' method to escape a text value placed inside a quoted sql literal
    Private Function SqlText(ByVal value As String) As String
        If (value Is Nothing) Then
            Return ""
        End If
        ' Backslashes are doubled before quotes because MySQL treats a backslash as an escape
        ' inside quoted literals by default. For example, O'Neil\ becomes O''Neil\\. A null value
        ' comes back as an empty string.
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    '' method to get the where clause
    Private Function GetWhere() As String

        ''Variable Declaration
        Dim _return As String = " where (billmaster.menutype=10001) "

        Try

            '' checking the Invoice no
            If (Not Val(TXT_VHNO_FRM.Text) = 0 And Not Val(TXT_VHNO_TO.Text) = 0) Then
                ' The voucher texts go inside quoted literals, so they pass through SqlText first.
                _return = _return & "and (billmaster.VoucherNo between '" & SqlText(TXT_VHNO_FRM.Text) & "' and '" & SqlText(TXT_VHNO_TO.Text) & "') "

            Else

                '' check bill datewise
                If (CHK_BILL_DT.Checked = True) Then
                    ' The checkbox picks billdate or createdon. Both dates are parsed from the
                    ' editors' text in the current culture and rewritten as yyyy/MM/dd.
                    _return = _return & "and (billmaster.billdate between '" & DateTime.Parse(TXT_COMM_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(TXT_COMM_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                Else
                    _return = _return & "and (billmaster.createdon between '" & DateTime.Parse(TXT_COMM_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(TXT_COMM_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                End If

            End If

            ' Each list filter is added only when something is checked. The editor text is tested,
            ' but EditValue, the checked values, is what goes inside IN (...).
            If (Me.CMB_COMPANY.Text.Trim.Length > 0) Then
                _return = _return & " and (billmaster.coid in (" & Me.CMB_COMPANY.EditValue & ")) "
            End If

            If (Me.CMB_TRANSPORT.Text.Trim.Length > 0) Then
                _return = _return & " and (billmaster.TranportrCode in (" & Me.CMB_TRANSPORT.EditValue & ")) "
            End If

            ' With Groupwise on, the checked customers pass through GetGroupAccounts first, and
            ' its result fills the IN list.
            If (Me.CHK_CUST_GRP.Checked = True) Then
                If (Me.CMB_CUSTOMER.Text.Trim.Length > 0) Then
                    _return = _return & " and (customer.trnasid in (" & Me._COMNFUNC.GetGroupAccounts(Me.CMB_CUSTOMER.EditValue, Me._CONN) & ")) "
                End If
            Else
                If (Me.CMB_CUSTOMER.Text.Trim.Length > 0) Then
                    _return = _return & " and (customer.trnasid in (" & Me.CMB_CUSTOMER.EditValue & ")) "
                End If
            End If

            If (Me.CHK_SUPP_GRP.Checked = True) Then
                If (Me.CMB_SUPPLIER.Text.Trim.Length > 0) Then
                    _return = _return & " and (supplier.trnasid in (" & Me._COMNFUNC.GetGroupAccounts(Me.CMB_SUPPLIER.EditValue, Me._CONN) & ")) "
                End If
            Else
                If (Me.CMB_SUPPLIER.Text.Trim.Length > 0) Then
                    _return = _return & " and (supplier.trnasid in (" & Me.CMB_SUPPLIER.EditValue & ")) "
                End If
            End If

            If (Me.CMB_CUST_CITY.Text.Trim.Length > 0) Then
                _return = _return & " and (customer.citycode in (" & Me.CMB_CUST_CITY.EditValue & ")) "
            End If

            If (Me.CMB_CUST_STATE.Text.Trim.Length > 0) Then
                _return = _return & " and (customer.acstate in (" & Me.CMB_CUST_STATE.EditValue & ")) "
            End If

            If (Me.CMB_SUPP_CITY.Text.Trim.Length > 0) Then
                _return = _return & " and (supplier.citycode in (" & Me.CMB_SUPP_CITY.EditValue & ")) "
            End If

            If (Me.CMB_SUPP_STATE.Text.Trim.Length > 0) Then
                _return = _return & " and (supplier.acstate in (" & Me.CMB_SUPP_STATE.EditValue & ")) "
            End If

            If (Me.CMB_BROKER.Text.Trim.Length > 0) Then
                _return = _return & " and (customer.acbrokercode in (" & Me.CMB_BROKER.EditValue & ")) "
            End If

            ' Document By matches on the supplier row, using the displayed text as a quoted
            ' literal.
            If (Me.CMB_DOCBY.Text.Trim.Length > 0) Then
                _return = _return & " and (supplier.doc_by='" & SqlText(Me.CMB_DOCBY.Text) & "') "
            End If

            ' The indexes follow the designer item order DEFAULT, SIGNED, UNSIGNED. Index 0 adds
            ' no signature condition, and reordering the items changes the filter.
            Select Case CMB_FILTER.SelectedIndex
                Case 1
                    _return = _return & " and (billmaster.signrecd='1') "
                Case 2
                    _return = _return & " and (billmaster.signrecd='0') "
            End Select

        Catch ex As Exception
            ' Any failure here, such as an unparsable date, gives an empty string rather than the
            ' base clause built so far.
            _return = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

        '' returning the where clause
        Return _return

    End Function

    '' method to get the report period
    Private Function GetReportPeriod() As String

        Return Me.TXT_COMM_DT_FROM.Text & " TO " & Me.TXT_COMM_DT_TO.Text

    End Function

    ''' <summary>
    ''' KeyPreview is on, so the form sees these keys before the focused editor. Each shortcut fires
    ''' only with no Ctrl, Shift or Alt held.
    ''' </summary>
    Private Sub agDispatchRep_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        '' Checking the F9 button Press to close the Form
        If (Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9) Then
            Me.BTN_CLOSE.PerformClick()
        End If

        '' Checking the F5 button Press to preview the report
        If (Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5) Then
            Me.BTN_PREVIEW.PerformClick()
        End If

        '' checking the esc for back 
        If (Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape) Then
            Me.BTN_BACK.PerformClick()
        End If
    End Sub

    Private Sub TXT_VHNO_FROM_Enter(sender As Object, e As EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    ''' <summary>
    ''' Enter (character 13) moves from the start date to the end date, and from there to the
    ''' company list.
    ''' </summary>
    Private Sub TXT_COMM_DT_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_COMM_DT_FROM.KeyPress
        '' checking the enter key is press
        If (Asc(e.KeyChar) = 13) Then
            Me.TXT_COMM_DT_TO.Focus()
        End If
    End Sub

    Private Sub TXT_COMM_DT_TO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_COMM_DT_TO.KeyPress
        '' checking the enter key is press
        If (Asc(e.KeyChar) = 13) Then
            Me.CMB_COMPANY.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Entering company, customer or supplier sends Alt+Down to open the checked list at once.
    ''' </summary>
    Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter, CMB_COMPANY.Enter, CMB_CUSTOMER.Enter
        '' sending the alt+down arrow key 

        SendKeys.Send("%{DOWN}")
    End Sub
End Class
