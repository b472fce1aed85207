' A Windows form that lets the user filter handwork transactions and preview them as a pending or
' paid list report. The constructor opens one MySQL connection that every later step shares. xShow
' must be called next: it stores the company, user and report settings, and runs InitializeCtrls.
' InitializeCtrls fills the filter combos and reads the report's column schema. The preview button
' turns the filter controls into WHERE and HAVING strings through GetWhere and GetHaving, hands
' them to a new Printer and switches to the preview tab. CloseMe releases the objects and closes
' the connection, either when the form closes or when initialisation fails.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printer
Imports GARRETRA.Common
Imports GARRETRA.Validators

Public Class xtraHandWorkPending

#Region "Class Level Variables"
    ''' <summary>
    ''' Used only to get the connection string for the database name given to the constructor;
    ''' CloseMe drops it.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection is opened in the constructor and passed to every data call. It is closed in
    ''' the Finally block of CloseMe.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Holds the printer created by the latest preview; each preview replaces it with a new
    ''' instance.
    ''' </summary>
    Private _Printer As GARRETRA.Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    
    ''' <summary>
    ''' Set by xShow. It picks the default period dates, the company list and the printer's company.
    ''' </summary>
    Private _CompanyID As Integer
    Private _UserID As Integer

    ''' <summary>
    ''' The layout folder, the format file name (upper-cased) and the menu tag. Together with the
    ''' user ID, these locate the layouts and the saved control values.
    ''' </summary>
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer
    ''' <summary>
    ''' Column schema of the report, filled once in InitializeCtrls. It feeds the condition combos
    ''' and GenerateHavingCondition.
    ''' </summary>
    Private _REPORT_SCHEMA As DataTable
#End Region

#Region "Windows Constructor"
    ''' <summary>
    ''' Initiates the object
    ''' </summary>
    ''' <param name="databasename">Represents database name</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _COMNFUNC = New comfunc
        _CTRLBNDING = New ControlBindings
        _VALIDATOR = New verify
        _REPORT_SCHEMA = New DataTable

        Try
            ' A failed open only shows a message. Construction still finishes with the connection
            ' not open.
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Shows Form and set core values
    ''' </summary>
    ''' <param name="parant">Represents parant form object</param>
    ''' <param name="CompanyID">Represents Company ID</param>
    ''' <param name="UserID">Represents Logged in User ID</param>
    ''' <remarks></remarks>
    Public Sub xShow(ByVal parant As Form, _
                     ByVal CompanyID As Integer, _
                     ByVal UserID As Integer, _
                     ByVal MenuTag As Integer, _
                     ByVal pRepFilePath As String, _
                     ByVal pFormatFile As String)
        ' The form is shown as an MDI child of the given parent.
        Me.MdiParent = parant

        _CompanyID = CompanyID
        _UserID = UserID
        _REPTAG = MenuTag
        _REPXPATH = pRepFilePath
        ' Upper-cased before use, so "pend.repx" becomes "PEND.REPX" for the title box and layout
        ' lookups. The window caption still uses the name as passed.
        _REPXFILE = pFormatFile.ToUpper

        ' If initialisation fails, the form is disposed through CloseMe without ever being shown.
        If InitializeCtrls() = True Then
            ' Without a format file, a generic title is used and the layout combo is not loaded.
            If _REPXFILE.Trim.Length > 0 Then
                Me.Text = "Handwork Pending List - " & pFormatFile
                TXT_REP_TITLE.Text = _REPXFILE
                _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
            Else
                Me.Text = "Handwork Pending List"
                TXT_REP_TITLE.Text = "PENDING LIST"
            End If

            ' Restores control values saved for this menu tag, file and user. It pairs with
            ' SetWinRepCtrlData, which runs after a successful preview.
            _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
            Me.Show()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Initialize All Controls with default values
    ''' </summary>
    ''' <remarks></remarks>
    Private Function InitializeCtrls() As Boolean
        ' Stays False unless every step in the Try completes.
        Dim strReturnVal As Boolean = False

        Dim p As GARRETRA.Printer.Printer
        Try
            TABCTRL.TabStop = False
            ' Index 0 of the filter combo is Pending, which matches the Case labels in GetWhere
            ' and GetHaving.
            CMB_FITER.SelectedIndex = 0
            CMB_PRNT_TBLE.SelectedIndex = 0
            CMB_CHILD_TBLE.SelectedIndex = 0
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True

            ' The default date range is the company's period start and end.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN)
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN)

            _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID)
            _CTRLBNDING.SetAccountCheckedCmbList(CHK_BOOKAC, _CONN, Common.Enumerations.ACCOUNTTYPES.BILL_BOOKS)
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_PARTY, _CONN, Common.Enumerations.ACCOUNTTYPES.DEBTORS)
            _CTRLBNDING.SetMenuCheckedCmbList(CMB_MENU, _CONN, Common.Enumerations.MENUTYPES.HANDWRK_OUT, _UserID)
            _CTRLBNDING.SetItemCheckedCmbList(CMB_PRODUCT, _CONN)
            ' Design choices are limited to distinct btrans.desg values for menu types 5200 to
            ' 5299.
            _CTRLBNDING.SetDistinctColumn(CMB_DESIGN, "btrans", "desg", _CONN, "menu_type between 5200 and 5299")

            ' This printer exists only to read the report's column schema. It is released in the
            ' Finally block.
            p = New Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.HANDWORK_PENDING, 0, 0, _CompanyID)
            p.ReportParamTitle = Me.TXT_REP_TITLE.Text
            p.ReportParamSelectedCompanies = CMB_COMPANY.EditValue.ToString
            p.ReportParamPeriod = ""

            ' 1=-1 never holds, so the schema query returns columns but no rows.
            p.ReportParamWhere = " WHERE (1=-1) "
            p.ReportParamJoins = ""
            p.ReportParamHaving = " "
            p.ReportParamOrderby = " "

            p.ReportParamParentTable = "ctrans"
            p.ReportParamChildTable = "btrans"

            _REPORT_SCHEMA = p.GetReportInitialSchema

            ' The schema columns become the field choices for the two user-defined HAVING
            ' conditions.
            _COMNFUNC.SetConditionComboboxes(CMB_COND_FLDS1, CMB_COND_FLDS2, CMB_COND_OPERATR, _REPORT_SCHEMA)
            strReturnVal = True
        Catch ex As Exception
            strReturnVal = False
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            p = Nothing
        End Try

        Return strReturnVal
    End Function
    ''' <summary>
    ''' Destroy the memory being used
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseMe()
        Try
            ' The schema table is disposed first, then the helper references are dropped, then the
            ' form itself is disposed.
            If IsNothing(_REPORT_SCHEMA) = False Then
                _REPORT_SCHEMA.Dispose()
            End If

            _VALIDATOR = Nothing
            _Services = Nothing
            _Printer = Nothing
            _COMNFUNC = Nothing
            _CTRLBNDING = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' Runs in Finally so the connection is closed even if disposal throws. The state check
            ' skips closing an already closed connection.
            If IsNothing(_CONN) = False _
                  AndAlso _
               _CONN.State <> ConnectionState.Closed Then
                _CONN.Close()
            End If
        End Try
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Every close path, including BTN_CLOSE and F9, runs CloseMe.
    ''' </summary>
    Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
#End Region

#Region "Control Events"
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Acts only from the preview tab (index 1), returning to the filter tab.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            TXT_DT_FROM.Focus()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
        Dim intIndex As Integer

        ' At least one book or menu must be chosen before a preview is built.
        If CMB_MENU.Text.Trim.Length = 0 And CHK_BOOKAC.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("You should specify a Book or Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CMB_MENU.Focus()
            Exit Sub
        End If

        ' A report is built only from the filter tab (index 0).
        If TABCTRL.SelectedTabPageIndex = 0 Then
            _Printer = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.JOB_WORK_PENDING, 0, 0, _CompanyID)
            _Printer.ReportEmailBody = "We are sending Pending List for your kind verification."
            _Printer.ReportEmailSubject = "Handwork Pending List"

            _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
            _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            _Printer.ReportParamSelectedCompanies = CMB_COMPANY.EditValue
            _Printer.ReportParamTitle = Me.TXT_REP_TITLE.Text
            _Printer.ReportParamPeriod = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text

            ' The WHERE and HAVING strings are rebuilt from the current controls on every preview.
            _Printer.ReportParamWhere = GetWhere()
            _Printer.ReportParamHaving = GetHaving()

            intIndex = CMB_FITER.SelectedIndex
            Select Case intIndex
                ' Filter index 2 (period stock in GetHaving) also limits child rows to CHLD.BILLDT
                ' on or before the end date. The date is formatted as yyyy/MM/dd, both in the join
                ' text and in the condition column.
                Case 2
                    _Printer.ReportParamJoins = " and CHLD.BILLDT <= '" & Date.Parse(Me.TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "' "
                    _Printer.ReportParamConditionColumn = " and (CHLD.BILLDT <= '" & Date.Parse(Me.TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                Case Else
                    _Printer.ReportParamJoins = ""
                    _Printer.ReportParamConditionColumn = ""
            End Select

            ' Index 0 of each table combo selects BTRANS; any other index selects CTRANS. Parent
            ' and child are chosen independently.
            _Printer.ReportParamParentTable = IIf(CMB_PRNT_TBLE.SelectedIndex = 0, "BTRANS", "CTRANS")
            _Printer.ReportParamChildTable = IIf(CMB_CHILD_TBLE.SelectedIndex = 0, "BTRANS", "CTRANS")

            ' Only a successful preview saves the control values and moves to the preview tab.
            If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) = True Then
                _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)

                TABCTRL.SelectedTabPageIndex = 1
                SASPREVIEW.Focus()
            End If
        End If
    End Sub
    Private Function GetWhere() As String
        Dim strReturnVal As String

        ' The default date filter is on billmaster.billdate. The inward bill date checkbox
        ' replaces it first. The inward entry date checkbox replaces it only when the bill date
        ' box is unchecked.
        strReturnVal = " where (billmaster.billdate between '" & _
                                Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & _
                        "' and '" & _
                                Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
        Try
            If CHK_INWDATE.Checked = True Then
                strReturnVal = " where (INWARD.BillDate between '" & _
                                            Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & _
                               "' and '" & _
                                            Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            ElseIf CHK_INWNETRY_DATE.Checked = True Then
                strReturnVal = " where (INWARD.CreatedOn between '" & _
                                            Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & _
                               "' and '" & _
                                            Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            End If

            ' Index 0 adds takacleared='0' and index 1 adds takacleared='1'. Any other index adds
            ' no clearance filter.
            Select Case CMB_FITER.SelectedIndex
                Case 0 'Pending
                    strReturnVal &= " and (billmaster.takacleared='0') "
                Case 1 'Paid
                    strReturnVal &= " and (billmaster.takacleared='1') "
                Case Else

            End Select

            ' An empty combo text means nothing is checked, so that filter is skipped. Designs go
            ' through GetComaSeperatedString, while the other lists use EditValue as the IN list
            ' directly.
            If CMB_DESIGN.Text.Trim.Length > 0 Then
                strReturnVal &= " and (parnt.desg in (" & _COMNFUNC.GetComaSeperatedString(CMB_DESIGN.EditValue) & ")) "
            End If

            If CMB_COMPANY.Text.Trim.Length > 0 Then
                strReturnVal &= " and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) "
            End If

            If CMB_MENU.Text.Trim.Length > 0 Then
                strReturnVal &= " and (billmaster.menutype in (" & CMB_MENU.EditValue & ")) "
            End If

            If CHK_BOOKAC.Text.Trim.Length > 0 Then
                strReturnVal &= " and (book.trnasid in (" & CHK_BOOKAC.EditValue & ")) "
            End If

            If CMB_PRODUCT.Text.Trim.Length > 0 Then
                strReturnVal &= " and (itemmaster.trnasid in (" & CMB_PRODUCT.EditValue & ")) "
            End If

            If CMB_PARTY.Text.Trim.Length > 0 Then
                ' With party grouping checked, the selected parties are expanded by
                ' GetPartyGroupIDs before being used as the IN list.
                If CHK_PGRP.Checked = True Then
                    strReturnVal &= " and (billmaster.actrnasid in (" & _COMNFUNC.GetPartyGroupIDs(CMB_PARTY.EditValue, _CONN) & ")) "
                Else
                    strReturnVal &= " and (billmaster.actrnasid in (" & CMB_PARTY.EditValue & ")) "
                End If
            End If

            If CHK_FIRST_ITEM_ONLY.Checked = True Then
                strReturnVal &= " and (parnt.srno=1) "
            End If

            If Me.TxtLotNo.Text.Trim.Length > 0 Then
                ' The lot number is escaped with MySqlHelper.EscapeString before being placed
                ' inside quotes.
                strReturnVal &= " and (parnt.lotno='" & MySqlHelper.EscapeString(TxtLotNo.Text) & "') "
            End If
        Catch ex As Exception
            ' On error an empty string is returned, and BTN_PREVIEW passes it on as is.
            strReturnVal = ""

            XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return strReturnVal
    End Function
    Private Function GetHaving() As String
        Dim strReturnVal As String = ""

        Try
            ' Builds the user's own conditions from the two field, type and text pairs, checking
            ' them against the report schema.
            strReturnVal = _COMNFUNC.GenerateHavingCondition(CMB_COND_FLDS1, CMB_COND_FLDS2, CMB_COND_OPERATR, _
                                                             CMB_COND_TYPE1, CMB_COND_TYPE2, TXT_COND_TEXT1, TXT_COND_TEXT2, _REPORT_SCHEMA)

            ' Prepares for a default filter: " having " when there are no user conditions,
            ' otherwise the user conditions followed by " and ".
            If strReturnVal.Trim.Length = 0 Then
                strReturnVal = " having "
            Else
                strReturnVal &= " and "
            End If

            'Default Filters
            If CMB_PRNT_TBLE.Text = "CHALLAN" And CMB_CHILD_TBLE.Text = "CHALLAN" Then
                Select Case CMB_FITER.SelectedIndex
                    Case 0 'Pending
                        ' Pending and period stock both keep rows with a remaining balance, while
                        ' paid keeps rows with none.
                        strReturnVal &= " (CHALN_BALPCS>0) "
                    Case 1 'Paid
                        strReturnVal &= " (CHALN_BALPCS<=0) "
                    Case 2 'PERIOD STOCK
                        strReturnVal &= " (CHALN_BALPCS>0) "
                    Case Else
                        ' With no default filter, the dangling keyword is removed. A bare " having
                        ' " becomes "", and a user condition C followed by " and " is cut back to
                        ' C at the last " and ".
                        If strReturnVal.Trim.ToLower = "having" Then
                            strReturnVal = ""
                        Else
                            strReturnVal = strReturnVal.Substring(0, strReturnVal.LastIndexOf(" and "))
                        End If
                End Select
            Else
                Select Case CMB_FITER.SelectedIndex
                    Case 0 'Pending
                        strReturnVal &= " ((BALPCS+BALQTY)>0) "
                    Case 1 'Paid
                        strReturnVal &= " ((BALPCS+BALQTY)=0) "
                    Case 2 'PERIOD STOCK
                        strReturnVal &= " ((BALPCS+BALQTY)>0) "
                    Case Else
                        ' Same trimming as the CHALLAN branch, for the BALPCS+BALQTY case.
                        If strReturnVal.Trim.ToLower = "having" Then
                            strReturnVal = ""
                        Else
                            strReturnVal = strReturnVal.Substring(0, strReturnVal.LastIndexOf(" and "))
                        End If
                End Select
            End If
        Catch ex As Exception
            strReturnVal = ""

            XtraMessageBox.Show("[GetHaving]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return strReturnVal
    End Function
    Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 closes, F5 previews and Escape goes back, each only when no Ctrl, Shift or Alt is
        ' held.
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
    Private Sub TXT_VHNO_FROM_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress

        ' Pressing Enter (character code 13) in the start date moves focus to the end date.
        If Asc(e.KeyChar) = 13 Then
            TXT_DT_TO.Focus()
        End If
    End Sub
    Private Sub CMB_SUPPLIER_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_PARTY.Enter, CMB_MENU.Enter
        ' Sends Alt+Down so the party or menu dropdown opens as soon as it gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub
    Private Sub CMB_COND_FLDS1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' Refreshes the first condition's type combo for the chosen field from the schema; the
        ' second handler does the same for the second condition.
        _COMNFUNC.SetConditionFilters(CMB_COND_FLDS1.Text, CMB_COND_TYPE1, _REPORT_SCHEMA, CMB_COND_OPERATR)
    End Sub
    Private Sub CMB_COND_FLDS2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMNFUNC.SetConditionFilters(CMB_COND_FLDS2.Text, CMB_COND_TYPE2, _REPORT_SCHEMA, CMB_COND_OPERATR)
    End Sub
#End Region

End Class
