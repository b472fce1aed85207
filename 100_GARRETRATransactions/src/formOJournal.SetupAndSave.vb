' Sets up and saves a journal voucher form with one debit and one credit account. The constructor
' builds the helper objects and opens one MySQL connection, which the queries in this file then
' reuse. ShowMeNow fills the session fields, loads the company list and the next voucher number,
' and then shows the form. A save runs ValidateEntries, then SaveMaster for the journaltrn header,
' then SaveTransactionData for one journaltrn_trans line keyed to that header id, then
' SaveGARRETRATransaction, and each step runs only if the one before succeeded. txtVoucher.Text
' holds the visible voucher number and txtVoucher.Tag holds the header TrnasID, where a Tag of
' zero means a new voucher.
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.IO

Partial Public Class formOJournal
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables and Class instantiation"
    ''' <summary>
    ''' Folder of report layout files under the application folder. ShowMeNow loads layouts from it
    ''' into CmbReportLayout only when the folder exists.
    ''' </summary>
    Dim _ReportPath As String = My.Application.Info.DirectoryPath & "\Reports\JRNLREG"
    Private WithEvents COMMON As GARRETRA.Common.ControlBindings
    Private WithEvents Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and passed to every Services, validator and data adapter call
    ''' in this file. CloseMe disposes it.
    ''' </summary>
    Private WithEvents CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Set from pcoid in ShowMeNow. Every voucher lookup, number query and save filters on it
    ''' together with _MNU_TYPE.
    ''' </summary>
    Private COMPANYID As Integer = 0
    ''' <summary>
    ''' _CURRENTCO gets the same value as COMPANYID, but it is used only to look up the company name
    ''' that GetHiddenCompanies selects in cmb_company.
    ''' </summary>
    Private _CURRENTCO As Integer = 0, USER_ID As Integer = 0, AC_YEAR As String = "", BILL_MOVE_SELECTED_ACTION As String = "", EDIT_MODE As Boolean = False
    ''' <summary>
    ''' _MNU_TYPE starts at 501, but ShowMeNow overwrites it, and voucher numbers are unique only
    ''' within one company and menu type. SaveTransactionData refreshes _alrate and _alonamount from
    ''' the text boxes. _autopost is sent as pAUTO_POST.
    ''' </summary>
    Dim _SECND_COMPANY As Boolean = False, EditMode As Boolean = False, _MNU_TYPE As Integer = 501, _billid As Integer = 0,
    _alcode As Integer = 0, _alrate As Double = 0.0R, _alonamount As Double = 0.0R, _bbalance As Integer = 0, _autopost As String = "0"
    ''' <summary>
    ''' btnSave_Click resets these before every save, and _RECSLIP takes the current voucher number
    ''' text.
    ''' </summary>
    Dim _REC1TICK As String = "0", _REC1CLDT As String = "26/05/1979", _REC2TICK As String = "0", _REC2CLDT As String = "26/05/1979", _RECSLIP As String = ""
#End Region

    ''' <summary>
    ''' database goes to the Services fetch object, whose connection string opens CONN at once. A
    ''' connection failure therefore throws here, before the form can be shown.
    ''' </summary>
    Public Sub New(database As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _COMN_FNC = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify
        COMMON = New GARRETRA.Common.ControlBindings
        Services = New RaldaDor.Services.Fetch(database)
        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    Public WriteOnly Property SecondCompany() As Boolean
        Set(ByVal value As Boolean)
            _SECND_COMPANY = value
        End Set
    End Property
    ''' <summary>
    ''' Must run after the constructor because it relies on CONN being open. COMPANYID and _MNU_TYPE
    ''' are assigned before GetLastVoucherNo and ManagePreNextButns, which filter on them. A blank
    ''' pMenuName is replaced by the first MenuDesc for the menu type. A vhno above zero loads that
    ''' voucher straight away. If the company list cannot be loaded, the form is disposed instead of
    ''' shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parantform As Form, ByVal pcoid As Integer, ByVal puserid As Integer, ByVal pAC_YEAR As String, ByVal pMenuType As Integer, Optional ByVal pMenuName As String = "", Optional ByVal vhno As Integer = 0)
        TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        COMPANYID = pcoid
        _CURRENTCO = pcoid
        USER_ID = puserid
        txtDate.Text = Now.Date.ToString("dd/MM/yyyy")

        AC_YEAR = pAC_YEAR
        _MNU_TYPE = pMenuType
        lblMsg.Text = ""
        TXT_CREDITAC.EnterMoveNextControl = False
        TXT_DEBITAC.EnterMoveNextControl = False

        If Directory.Exists(_ReportPath) Then
            _COMN_FNC.LoadLayouts(CmbReportLayout, _ReportPath, CmbReportLayout.Text, True)
        End If
        If pMenuName.Trim.Length = 0 Then
            ' Only the first row of the first table returned by GetMenuPointItems is read. An
            ' empty result leaves pMenuName blank.
            Dim dtn As New DataTable : dtn = Services.GetMenuPointItems(_MNU_TYPE).Tables(0)
            If dtn.Rows.Count > 0 Then pMenuName = dtn.Rows(0)("MenuDesc")
            dtn.Dispose()
        End If

        If GetHiddenCompanies() Then
            txtVoucher.Text = GetLastVoucherNo(True)
            Call ManagePreNextButns()
            btnDelete.Enabled = False
            LoadMenus(pMenuName)
            If vhno > 0 Then PrepareToLoadVoucher(vhno)
            Me.Show(parantform)
            txtDate.Focus()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Fills cmb_company with every companymaster row as name and TrnasID pairs in name order,
    ''' selects the first item, and then asks SetComboSelectedIndex for the current company's name.
    ''' Returns True only when at least one row was read and nothing threw. ShowMeNow closes the
    ''' form on False.
    ''' </summary>
    Private Function GetHiddenCompanies() As Boolean
        GetHiddenCompanies = False
        Dim dt As New DataTable : Dim sqlq As String = "select CoName,TrnasID from companymaster order by CoName;"
        With cmb_company.Properties.Items
            Try
                ' BeginUpdate holds back redrawing of the item list until EndUpdate, after all
                ' rows have been added.
                .BeginUpdate()
                Using odp As New MySql.Data.MySqlClient.MySqlDataAdapter(sqlq, CONN)
                    odp.Fill(dt)
                End Using
                If dt.Rows.Count > 0 Then
                    For Each datr As DataRow In dt.Rows
                        .Add(New ItemData2(datr("CoName"), datr("TrnasID")))
                    Next
                    lci_com.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    cmb_company.SelectedIndex = 0
                    GetHiddenCompanies = True
                    _COMN_FNC.SetComboSelectedIndex(cmb_company, Services.GetCompanyName(_CURRENTCO, CONN), False)
                Else
                    GetHiddenCompanies = False
                End If
                .EndUpdate()
            Catch ex As Exception
                GetHiddenCompanies = False
                XtraMessageBox.Show("[GetHCompanies]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                dt.Dispose()
            End Try
        End With
    End Function
    ''' <summary>
    ''' Sends HOME so typing starts at the beginning of the dd/MM/yyyy text.
    ''' </summary>
    Private Sub txtDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.Enter
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Called when ShowMeNow cannot load companies. It drops the helper references and disposes the
    ''' form without showing it. CONN is handled in Finally, so that step runs even if Dispose
    ''' throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMN_FNC = Nothing : validator = Nothing : COMMON = Nothing : Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(CONN) Then
                If CONN.State <> ConnectionState.Closed Then CONN.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut fires only with exactly its own modifiers, so Ctrl+Shift+S does nothing.
    ''' Ctrl+PgUp clicks btnNext and Ctrl+PgDown clicks btnPrevious, which matches the captions set
    ''' in ManagePreNextButns.
    ''' </summary>
    Private Sub formOJournal_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.PageUp Then btnNext.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.PageDown Then btnPrevious.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then btnCancel.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then btnSave.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.D Then btnDelete.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.P Then Btn_Print.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then Btn_Preview.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then Btn_Back.PerformClick()
    End Sub
    ''' <summary>
    ''' With StartUp True, the result is always GetMaxNo for this company and menu type. With False,
    ''' the typed number is kept unless a journaltrn row already uses it. For example, a typed 12
    ''' that is unused returns 12, while a typed 12 that is taken returns GetMaxNo. Any error
    ''' returns 0 after a warning.
    ''' </summary>
    Private Function GetLastVoucherNo(StartUp As Boolean) As Integer
        GetLastVoucherNo = Val(txtVoucher.Text)
        Try
            If Not StartUp Then
                'code is for checking existing vocuher and return new voucher no which is not used until now
                If Services.EntryExist("journaltrn", "VoucherNo=" & Val(txtVoucher.Text) & " and CompanyID=" & COMPANYID & " and mnuType=" & _MNU_TYPE, CONN) Then GetLastVoucherNo = Services.GetMaxNo("journaltrn", "VoucherNo", "CompanyID=" & COMPANYID & " AND mnuType=" & _MNU_TYPE, CONN)
            Else
                'code is for getting new voucher no.
                GetLastVoucherNo = Services.GetMaxNo("journaltrn", "VoucherNo", "CompanyID=" & COMPANYID & " AND mnuType=" & _MNU_TYPE, CONN)
            End If
        Catch ex As Exception
            GetLastVoucherNo = 0
            XtraMessageBox.Show("[GetLastVoucherNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Save and Cancel are disabled and a wait cursor shows while the chain runs, and Finally
    ''' restores them. Exceptions are swallowed here because each inner step shows its own warning.
    ''' EditMode is cleared first and set by SaveMaster, and it decides whether the log records ADD
    ''' or UPDATE.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim PreSaveCheck As Integer = 0
        EditMode = False
        Try
            Me.Cursor = Cursors.WaitCursor : btnSave.Enabled = False : btnCancel.Enabled = False
            ' Moves focus off whichever editor was active before the text boxes are read.
            txtDate.Select() : txtDate.Focus() : Me.Refresh()

            If ValidateEntries() Then
                _REC1TICK = "0" : _REC1CLDT = "26/05/1979" : _REC2TICK = "0" : _REC2CLDT = "26/05/1979" : _RECSLIP = txtVoucher.Text
                ' PreSaveCheck holds the header TrnasID, and zero stops the chain.
                PreSaveCheck = SaveMaster()
                If PreSaveCheck > 0 Then
                    If SaveTransactionData(PreSaveCheck) Then
                        If SaveGARRETRATransaction(PreSaveCheck, Val(txtVoucher.Text)) Then
                            If Not EditMode Then
                                _COMN_FNC.WriteActionLog(Me.MdiParent, COMPANYID, USER_ID, PreSaveCheck, _MNU_TYPE, GARRETRA.Common.Enumerations.LogActions.ADD, CONN)
                            Else
                                _COMN_FNC.WriteActionLog(Me.MdiParent, COMPANYID, USER_ID, PreSaveCheck, _MNU_TYPE, GARRETRA.Common.Enumerations.LogActions.UPDATE, CONN)
                            End If
                            ' Runs only when all three save steps succeeded.
                            SetRecordsMove()
                            txtDate.Focus()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        Finally
            btnSave.Enabled = True : btnCancel.Enabled = True
            Me.Refresh() : Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' A Tag of 0 means a new voucher. The typed number is rechecked, and the header id comes from
    ''' GetMaxNo over all journaltrn rows with no company filter. A nonzero Tag reuses that id,
    ''' deletes the old header and its lines, and then inserts again, so an edited voucher keeps its
    ''' TrnasID. Returns the id, or 0 after a warning.
    ''' </summary>
    Private Function SaveMaster() As Integer
        SaveMaster = 0
        Try
            'check voucher number is present or not if it's zero then we'll go for save else for update
            If Val(txtVoucher.Tag) = 0 Then
                'code is for getting new voucher no.
                txtVoucher.Text = GetLastVoucherNo(False)
                SaveMaster = Services.GetMaxNo("journaltrn", "TrnasID", "", CONN)
                EditMode = False
            Else
                SaveMaster = Val(txtVoucher.Tag)
                'if edit mode then remove existing entries and insert a fresh
                Services.ExecuteQuery("DELETE FROM journaltrn WHERE (TrnasID=" & SaveMaster & "); commit;", True, CONN)
                Services.ExecuteQuery("DELETE FROM journaltrn_trans WHERE (MasterTransID=" & SaveMaster & "); commit;", True, CONN)
                EditMode = True
            End If

            Using qry As New MySql.Data.MySqlClient.MySqlCommand("Insert_journaltrn", CONN)
                qry.CommandTimeout = CONN.ConnectionTimeout : qry.CommandType = CommandType.StoredProcedure
                qry.Parameters.AddWithValue("pTrnasID", SaveMaster)
                ' The voucher number text is sent as pVoucherNo, pSlipNo and pslip alike.
                qry.Parameters.AddWithValue("pVoucherNo", txtVoucher.Text)
                qry.Parameters.AddWithValue("pSlipNo", txtVoucher.Text)
                qry.Parameters.AddWithValue("pmnuType", _MNU_TYPE)
                qry.Parameters.AddWithValue("pCompanyID", COMPANYID)
                ' Date.Parse reads the dd/MM/yyyy text with the current culture, and the value is
                ' sent as yyyy/MM/dd. Text that cannot be parsed throws, and SaveMaster returns 0.
                qry.Parameters.AddWithValue("pTransDate", Date.Parse(txtDate.Text).ToString("yyyy/MM/dd"))
                qry.Parameters.AddWithValue("pUserID", USER_ID)
                qry.Parameters.AddWithValue("pslip", txtVoucher.Text)
                qry.Parameters.AddWithValue("pbillcheq", txtRefNo.Text.Trim.ToUpper)
                qry.Parameters.AddWithValue("pAUTO_POST", _autopost)
                qry.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            SaveMaster = 0
            XtraMessageBox.Show("[SaveMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Writes one detail line, with pSrNo 1, under header pTransID. The debit account comes from
    ''' TXT_DEBITAC.Tag, the credit account from TXT_CREDITAC.Tag, and pDebit is fixed at "1".
    ''' Returns False after a warning if anything throws.
    ''' </summary>
    Private Function SaveTransactionData(ByVal pTransID As Integer) As Boolean
        SaveTransactionData = False
        Try
            ' Refreshes the form fields from the percentage and on-amount boxes so that the saved
            ' values match what is on screen.
            _alrate = Val(TXT_PERCENATEG.Text)
            _alonamount = Val(TXT_ON_AMT.Text)
            Using qry As New MySql.Data.MySqlClient.MySqlCommand("Insert_journaltrn_trans", CONN)
                qry.CommandTimeout = CONN.ConnectionTimeout
                qry.CommandType = CommandType.StoredProcedure
                ' The line id is GetMaxNo over all journaltrn_trans rows.
                qry.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("journaltrn_trans", "TrnasID", "", CONN))
                qry.Parameters.AddWithValue("pMasterTransID", pTransID)
                qry.Parameters.AddWithValue("pRemarks", txtDrRemark.Text.Trim)
                qry.Parameters.AddWithValue("pMainAcID", Val(TXT_DEBITAC.Tag))
                qry.Parameters.AddWithValue("pPartyAcID", Val(TXT_CREDITAC.Tag))
                qry.Parameters.AddWithValue("pDebit", "1")
                qry.Parameters.AddWithValue("pAmount", TXTAMT.Text)
                qry.Parameters.AddWithValue("pSrNo", 1)
                qry.Parameters.AddWithValue("pbillid", _billid)
                qry.Parameters.AddWithValue("palcode", _alcode)
                qry.Parameters.AddWithValue("palrate", _alrate)
                qry.Parameters.AddWithValue("palonamount", _alonamount)
                qry.Parameters.AddWithValue("pbbalance", _bbalance)
                ' A blank credit remark falls back to the debit remark. For example, a debit
                ' remark of "Rent" with an empty credit remark saves "Rent" for both.
                qry.Parameters.AddWithValue("pcrremark", IIf(txtCrRmk.Text.Trim.Length > 0, txtCrRmk.Text.Trim, txtDrRemark.Text.Trim))
                qry.ExecuteNonQuery()
            End Using
            SaveTransactionData = True
        Catch ex As Exception
            SaveTransactionData = False
            XtraMessageBox.Show("[SaveTransactionData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Passes the same voucher to Common.DataSaver.SaveGARRETRA, keyed by the header id and voucher
    ''' number. The remarks are converted to proper case here, whereas SaveTransactionData stores
    ''' them as typed. Returns the saver's result, or False after a warning.
    ''' </summary>
    Private Function SaveGARRETRATransaction(pTrid As Integer, pVoucherNo As Integer) As Boolean
        SaveGARRETRATransaction = False : Dim SASAVE As New Common.DataSaver
        Try
            SaveGARRETRATransaction = SASAVE.SaveGARRETRA(
                     pTrid,
                     True,
                _MNU_TYPE,
                pVoucherNo,
                txtRefNo.Text, txtRefNo.Text, Val(TXT_DEBITAC.Tag), Val(TXT_CREDITAC.Tag),
                0,
                Val(TXT_PERCENATEG.Text),
                Val(TXT_ON_AMT.Text),
                Val(TXTAMT.Text),
                COMPANYID, Date.Parse(txtDate.Text), 0, 0.0R,
                StrConv(txtDrRemark.Text.Trim, VbStrConv.ProperCase),
                StrConv(txtCrRmk.Text.Trim, VbStrConv.ProperCase),
                USER_ID, AC_YEAR, txtRefNo.Text.Trim.ToUpper,
                "0", CONN, True
                    )
        Catch ex As Exception
            SaveGARRETRATransaction = False
            XtraMessageBox.Show("[SaveGARRETRATransaction]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            SASAVE = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Checks run in order and stop at the first failure, with focus moved to the field at fault.
    ''' The order is the date (via validator), a nonzero amount, a nonzero voucher number, a voucher
    ''' number clash, and then the debit and credit account ids held in each box's Tag. The clash
    ''' check excludes the voucher's own TrnasID, so re-saving an edited voucher under its own
    ''' number passes.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Try
            ValidateEntries = False
            If Not validator.ValidateTrasactionDate(txtDate.Text, COMPANYID, CONN, _MNU_TYPE, True, False, True) Then
                txtDate.Focus()
            ElseIf (Val(TXTAMT.Text)) = 0 Then
                XtraMessageBox.Show("Invalid transaction amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXTAMT.Focus()
            ElseIf Val(txtVoucher.Text) = 0 Then
                XtraMessageBox.Show("Invalid voucher number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtVoucher.Focus()
            ElseIf Services.EntryExist("journaltrn", "VoucherNo=" & Val(txtVoucher.Text) & " AND mnuType=" & _MNU_TYPE & " AND CompanyID=" & COMPANYID & " AND TrnasID<>" & Val(txtVoucher.Tag), CONN) > 0 Then
                If XtraMessageBox.Show("Voucher number already exist." & vbNewLine & "Do you want to add as new?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Answering Yes replaces the clashing number with GetMaxNo's number and
                    ' accepts the entries.
                    txtVoucher.Text = GetLastVoucherNo(True)
                    ValidateEntries = True
                Else
                    txtVoucher.Focus()
                End If
            ElseIf Val(TXT_DEBITAC.Tag) <= 0 Then
                XtraMessageBox.Show("Debit account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_DEBITAC.SelectAll() : TXT_DEBITAC.Focus()
            ElseIf Val(TXT_CREDITAC.Tag) <= 0 Then
                XtraMessageBox.Show("Credit account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_CREDITAC.SelectAll() : TXT_CREDITAC.Focus()
            Else
                ValidateEntries = True
            End If
        Catch ex As Exception
            ValidateEntries = False
            XtraMessageBox.Show("[ValidateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    Private Sub txtDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress
        ' Enter (character 13) acts like Tab and moves to the next control.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub lupDrAc_QueryCloseUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Sends Tab so that focus moves on once the lookup closes.
        SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Acts only on a loaded voucher (Tag above 0) and only after confirmation, with the dialog
    ''' defaulting to No. The DELETE log entry is written first. The code then removes the posting
    ''' through RemoveFromGARRETRA, then the lines, then the header, and each step runs only when
    ''' the previous one returned True. SetRecordsMove runs only after all three succeed.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If Val(txtVoucher.Tag) > 0 Then
                If XtraMessageBox.Show("Are you sure you want to delete this journal voucher?", My.Application.Info.Title & " - Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    _COMN_FNC.WriteActionLog(Me.MdiParent, COMPANYID, USER_ID, txtVoucher.Tag, _MNU_TYPE, GARRETRA.Common.Enumerations.LogActions.DELETE, CONN)
                    If Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.JournalEntry, txtVoucher.Text, _MNU_TYPE, COMPANYID, 0, 0, CONN) Then
                        If Services.ExecuteQuery("delete from journaltrn_trans where (MasterTransID=" & txtVoucher.Tag & ");commit;", True, CONN) Then
                            If Services.ExecuteQuery("delete from journaltrn where (TrnasID=" & txtVoucher.Tag & ");commit;", True, CONN) Then
                                SetRecordsMove()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Remove Voucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' On Enter, looks up the header id for the typed number within this company and menu type. A
    ''' match stores that id in Tag and loads the voucher. No match resets Tag to 0 unless EDIT_MODE
    ''' is set, so the next save creates a new voucher.
    ''' </summary>
    Private Sub txtVoucher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVoucher.KeyPress
        Try
            If Asc(e.KeyChar) = 13 Then
                Dim TrasnsID As Integer
                TrasnsID = Services.EntryExist("journaltrn", "mnuType=" & _MNU_TYPE & " and CompanyID=" & COMPANYID & " and VoucherNo=" & Val(txtVoucher.Text), CONN)
                If TrasnsID > 0 Then
                    txtVoucher.Tag = TrasnsID
                    PrepareToLoadVoucher(0)
                Else
                    If Not EDIT_MODE Then txtVoucher.Tag = 0
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Load Voucher from space]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Enables Next when any voucher number above the current one exists for this company and menu
    ''' type, and enables Previous when any number below it exists. When nothing lies above, Next is
    ''' disabled, or it is relabelled New and left on if EDIT_MODE is True. For example, with
    ''' vouchers 1 to 5 and 5 shown, Next is off and Previous is on.
    ''' </summary>
    Private Sub ManagePreNextButns()
        Dim CurRecInt As Integer = Val(txtVoucher.Text), CurRecStr As Integer = Val(txtVoucher.Text), sqlq As String = ""
        Try
            sqlq = "VoucherNo>" & CurRecInt.ToString & " And CompanyID = " & COMPANYID.ToString & " And mnuType=" & _MNU_TYPE
            If Services.EntryExist("journaltrn", sqlq, CONN) <= 0 Then
                ' Both statements after Then belong to the True branch, and both after Else belong
                ' to the False branch.
                If EDIT_MODE Then btnNext.Enabled = True : btnNext.Text = "New [Ctrl+PgUp]" Else btnNext.Enabled = False : btnNext.Text = "Next [Ctrl+PgUp]"
            Else
                btnNext.Enabled = True : btnNext.Text = "Next [Ctrl+PgUp]"
            End If
            sqlq = "VoucherNo<" & CurRecStr.ToString & " And CompanyID = " & COMPANYID.ToString & " And mnuType=" & _MNU_TYPE
            If Services.EntryExist("journaltrn", sqlq, CONN) <= 0 Then btnPrevious.Enabled = False Else btnPrevious.Enabled = True
        Catch ex As Exception
            XtraMessageBox.Show("[ManagePreNextButns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
