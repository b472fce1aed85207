' Builds and previews an agency dealing report for a date range, with optional filters for
' company, market, supplier, customer, city, state and sub-broker. The constructor opens one MySQL
' connection that the whole form then uses. xShow fills the filter controls, loads any saved
' layouts, restores the user's last control values and shows the form. The Preview button turns
' the filters into a SQL where clause and passes it, with the title and period, to a printer
' object. On success it saves the control values and moves to the preview tab. Closing the form
' releases the helper objects and closes the connection.
Imports DevExpress.XtraEditors
Imports System
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports GARRETRA.Common
Imports C1.Win
Imports C1.Win.C1Input
Imports DevExpress.XtraEditors.Controls
Imports GARRETRA.Constants
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing.ExtenedClasses
Public Class xtraAGDealing
  ''' <summary>
  ''' Only the connection string is read from this object, in the constructor.
  ''' </summary>
  Private _Services As RaldaDor.Services.Fetch
  ''' <summary>
  ''' Opened once in the constructor and shared by every helper call until CloseMe closes it.
  ''' </summary>
  Private _CONN As MySqlConnection
  ''' <summary>
  ''' Created anew on every preview, so each run starts with fresh report settings.
  ''' </summary>
  Private _Printer As GARRETRA.Printer.Printer
  Private _COMNFUNC As GARRETRA.Common.comfunc
  Private _CTRLBNDING As GARRETRA.Common.ControlBindings
  Private _VALIDATOR As GARRETRA.Validators.verify

  Private _CompanyID As Integer
  Private _UserID As Integer
  Private _REPXPATH As String
  Private _REPXFILE As String
  ''' <summary>
  ''' Menu tag passed in through xShow; it is the key under which the control values are restored
  ''' and saved.
  ''' </summary>
  Private _REPTAG As Integer

  Public Sub New(ByVal databasename As String)
    ' This call is required by designer.
    InitializeComponent()
    '
    _Services = New RaldaDor.Services.Fetch(databasename)
    ' The connection string comes from the named database, so the same form can report against any
    ' database the caller names.
    _CONN = New MySqlConnection(_Services.GetConnectionString)
    _COMNFUNC = New GARRETRA.Common.comfunc
    _CTRLBNDING = New GARRETRA.Common.ControlBindings
    _VALIDATOR = New GARRETRA.Validators.verify
    '
    Try
      ' A failed open is only reported, so construction still completes; later database calls then
      ' fail inside their own handlers.
      _CONN.Open()
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
    'Add any initialization after the InitializeComponent() call.
  End Sub
  '*********************************************************************************************************
  Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer, _
                   ByVal MenuTag As Integer, _
                   ByVal pRepFilePath As String, ByVal pFormatFile As String)
    ' The caller must call xShow after construction; it sets the MDI parent and all the state that
    ' later handlers read.
    Me.MdiParent = parant
    '
    _CompanyID = CompanyID
    _UserID = UserID
    _REPTAG = MenuTag
    _REPXPATH = pRepFilePath
    ' Stored in upper case, while the window caption and title below use the name as the caller
    ' passed it.
    _REPXFILE = pFormatFile.ToUpper
    '
    If InitializeCtrls() Then
      '
      If _REPXFILE.Trim.Length > 0 Then
        ' The layout list is loaded only when a format file is given; the title box defaults to
        ' the file name and can be edited before preview.
        Me.Text = "Dealing Report [Agency] - " & pFormatFile
        TXT_REP_TITLE.Text = pFormatFile
        _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
      Else
        Me.Text = "Dealing Report [Agency]"
        TXT_REP_TITLE.Text = "DEALING REPORT"
      End If
      '
      _COMNFUNC.GetWinRepCtrlData(layoutMainCtrl, _REPTAG, _REPXFILE, _CONN, _UserID)
      Me.Show()
      TXT_DT_FROM.Focus()
    Else
      ' If any control fails to fill, the form is torn down without ever being shown.
      CloseMe()
    End If
  End Sub
  '*********************************************************************************************************
  Private Function InitializeCtrls() As Boolean
    '
    Dim xSTS As Boolean = False
    Try
      TABCTRL.TabStop = False
      TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
      TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
      '
      TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
      TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
      '
      _CTRLBNDING.SetCompanyCheckedCmbList(CMB_COMPANY, _CompanyID, _CONN, _UserID, "", True, True, "")
      ' Supplier, customer and sub-broker lists are the same account list, filtered by account
      ' type: creditors, debtors and broker.
      _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CREDITORS, "")
      _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.DEBTORS, "")
      _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUB_BROKER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, "")
      _CTRLBNDING.SetStateCheckedComboList(CMB_SUPP_STATE, _CONN, False)
      _CTRLBNDING.SetStateCheckedComboList(CMB_CUST_STATE, _CONN, False)
      _CTRLBNDING.SetCityCheckedComboList(CMB_SUPP_CITY, _CONN)
      _CTRLBNDING.SetCityCheckedComboList(CMB_CUST_CITY, _CONN)
      _CTRLBNDING.SetAreaCheckedComboList(CMB_MARKET, _CONN)
      '
      xSTS = True
    Catch ex As Exception
      ' Returning False makes xShow close the form instead of showing it.
      xSTS = False
      DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
    Return xSTS
    '
  End Function

  '*********************************************************************************************************
  Private Sub CloseMe()
    '
    Try
      _VALIDATOR = Nothing
      _Services = Nothing
      _Printer = Nothing
      _COMNFUNC = Nothing
      _CTRLBNDING = Nothing
      ' Releasing the form and its controls comes before the Finally block, so the connection is
      ' closed even if disposal throws.
      Dispose(True)
      GC.SuppressFinalize(Me)
    Catch ex As Exception
      '
    Finally
      ' Runs on both paths that call CloseMe, failed initialisation and form closing, and closes
      ' the connection only if it is not already closed.
      If Not IsNothing(_CONN) Then
        If _CONN.State <> ConnectionState.Closed Then
          _CONN.Close()
        End If
      End If
    End Try
    '
  End Sub
  '*********************************************************************************************************
  Private Sub agBrokerPnding_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    CloseMe()
    '
  End Sub
  '*********************************************************************************************************
  Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
    Me.Close()
  End Sub
  '*********************************************************************************************************
	Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
		'
		If TABCTRL.SelectedTabPageIndex = 1 Then
			' Back works only from the preview tab; it returns to the filter tab and puts focus on
			' the supplier list.
			TABCTRL.SelectedTabPageIndex = 0
			CMB_SUPPLIER.Select()
			CMB_SUPPLIER.Focus()
		End If
    '
	End Sub
  '*********************************************************************************************************
	Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PREVIEW.Click
    '
    If TABCTRL.SelectedTabPageIndex = 0 Then
      ' Preview runs only from the filter tab (index 0), so pressing F5 while the preview is shown
      ' does nothing.
      _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.AGENCYDEALING, 0, 0, _CompanyID)
      _Printer.ReportEmailBody = " "
      _Printer.ReportEmailSubject = "Dealing Report"
      _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
      ' The chosen layout's file name is read from the combo text at the moment of preview.
      _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
      '
      Dim vFLTCMP As String = CMB_COMPANY.EditValue
      _Printer.ReportParamSelectedCompanies = vFLTCMP
      _Printer.ReportProgressBar = PBAR_CTRL
      '
      _Printer.ReportParamTitle = TXT_REP_TITLE.Text
      _Printer.ReportParamPeriod = GetPeriod()
      Dim vWHERE As String = GetWhere()
      ' GetWhere always begins with the menu-type and date clause when it succeeds, so an empty
      ' result means only that it failed; the preview is then cancelled.
      If vWHERE.Length = 0 Then Exit Sub
      _Printer.ReportParamWhere = vWHERE
      '
      If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
        ' Control values are saved only after a successful print, with the chosen layout name,
        ' which is what xShow restores next time.
        _COMNFUNC.SetWinRepCtrlData(layoutMainCtrl, _REPTAG, CMB_LAYOUT.Text, _UserID, _CONN, False)
        '
        TABCTRL.SelectedTabPageIndex = 1
        SASPREVIEW.Focus()
      End If
    End If
    'Preview [F5]
  End Sub
  ''' <summary>
  ''' Returns a where clause for the printer. It starts with a fixed menu-type filter and the
  ''' from/to dates, formatted as year/month/day, and then adds one AND clause for each filter combo
  ''' whose text is not blank.
  ''' </summary>
  Private Function GetWhere() As String
    Dim vWHERE As String = ""
    Try
      vWHERE = " where (billmaster.`MenuType`=10001) and (billmaster.`BillDate` between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
      '
      If CMB_COMPANY.Text.Trim.Length > 0 Then
        ' EditValue is placed as-is inside IN (...), so it must be a list SQL accepts; for
        ' example, "3, 7" gives " AND (billmaster.`CoID` IN (3, 7)) ".
        vWHERE &= " AND (billmaster.`CoID` IN (" & CMB_COMPANY.EditValue & ")) "
      End If
      '
      If CMB_MARKET.Text.Trim.Length > 0 Then
        vWHERE &= " AND (areamaster.`TrnasID` IN (" & CMB_MARKET.EditValue & ")) "
      End If
      '
      If CMB_SUPPLIER.Text.Trim.Length > 0 Then
        ' When group-wise is ticked, the chosen account IDs are swapped for the list that
        ' GetGroupAccounts returns for them before they go into the IN list.
        If CHK_SUPP_GRP_WISE.Checked = False Then
          vWHERE &= " AND (SUPP.TrnasID IN (" & CMB_SUPPLIER.EditValue & ")) "
        Else
          vWHERE &= " AND (SUPP.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
        End If
      End If
      '
      If CMB_CUSTOMER.Text.Trim.Length > 0 Then
        If CHK_CUST_GRP_WISE.Checked = False Then
          vWHERE &= " AND (CUST.TrnasID IN (" & CMB_CUSTOMER.EditValue & ")) "
        Else
          vWHERE &= " AND (CUST.TrnasID IN (" & _COMNFUNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "
        End If
      End If
      '
      If CMB_SUPP_CITY.Text.Trim.Length > 0 Then
        vWHERE &= " and (SUPP_CITY.`TrnasID` in (" & CMB_SUPP_CITY.EditValue & ")) "
      End If
      '
      If CMB_CUST_CITY.Text.Trim.Length > 0 Then
        vWHERE &= " and (CUST_CITY.`TrnasID` in (" & CMB_CUST_CITY.EditValue & ")) "
      End If
      '
      If CMB_SUPP_STATE.Text.Trim.Length > 0 Then
        vWHERE &= " and (SUPP_ST.`TrnasID` in (" & CMB_SUPP_STATE.EditValue & ")) "
      End If
      '
      If CMB_CUST_STATE.Text.Trim.Length > 0 Then
        vWHERE &= " and (CUST_ST.`TrnasID` in (" & CMB_CUST_STATE.EditValue & ")) "
      End If
      '
      If CMB_SUB_BROKER.Text.Trim.Length > 0 Then
        ' The sub-broker filter matches the customer account's broker code, not a separate broker
        ' join.
        vWHERE &= " and (CUST.AcBrokerCode in (" & CMB_SUB_BROKER.EditValue & ")) "
      End If
      '
    Catch ex As Exception
      ' Any failure, such as date text that Date.Parse cannot read, returns an empty string. The
      ' preview is then not run.
      vWHERE = ""
      DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
    Return vWHERE
  End Function
  '*************************************************************************************
  Private Function GetPeriod() As String
    Dim xRET As String = ""
    Try
      ' The period text is the two date boxes as displayed, joined by " to ", and is passed to the
      ' report as its period.
      xRET = TXT_DT_FROM.Text & " to " & TXT_DT_TO.Text
    Catch ex As Exception
      xRET = ""
      DevExpress.XtraEditors.XtraMessageBox.Show("[GetPeriod]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
    Return xRET
  End Function
  '*********************************************************************************************************
  Private Sub agBrokerPnding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    ' Each shortcut works only with no Ctrl, Shift or Alt held: F9 closes, F5 previews and Escape
    ' goes back, each by raising that button's click.
    If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
      BTN_CLOSE.PerformClick()
    End If
    If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
      BTN_PREVIEW.PerformClick()
    End If
    If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
      BTN_BACK.PerformClick()
    End If
    '
  End Sub
  '*********************************************************************************************************
  Private Sub TXT_DT_FROM_Enter(sender As Object, e As EventArgs)
    CType(sender, TextEdit).SelectAll()
  End Sub
  '*********************************************************************************************************
  Private Sub TXT_COMM_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress
    ' Asc gives the key's character code, which is compared with Keys.Enter (13); Enter moves
    ' focus from the from-date to the to-date.
    If Asc(e.KeyChar) = Keys.Enter Then
      TXT_DT_TO.Focus()
    End If
  End Sub
  '*********************************************************************************************************
  Private Sub TXT_COMM_DT_TO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_TO.KeyPress
    If Asc(e.KeyChar) = Keys.Enter Then
      ' Enter in the to-date returns focus to the from-date, so Enter keeps moving focus between
      ' the two dates.
      TXT_DT_FROM.Focus()
    End If
  End Sub
  '*********************************************************************************************************
  Private Sub CMB_SUPPLIER_Enter(sender As Object, e As EventArgs) Handles CMB_SUPPLIER.Enter
    ' Sends Alt+Down on entry, which opens the supplier list's drop-down as soon as it gets focus.
    System.Windows.Forms.SendKeys.Send("%{DOWN}")
  End Sub

End Class
