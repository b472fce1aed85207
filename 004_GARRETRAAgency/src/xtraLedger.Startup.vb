' Sets up and opens an agency ledger report form whose constructor builds helper objects and opens
' a MySQL connection that all later lookups share. xShow must run after construction: it stores
' company, user, year and report paths, then calls SetCtrls, which reads those fields to reset
' buttons, fill date and company defaults and build the filter and grouping combos from the
' columns of _reportTble. xShow then picks the account either from the AccountID argument or from
' a number on the clipboard and loads the ledger only if that account exists. SetGrdCols is called
' last on every path.
Imports System.Drawing.Text
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.ColContainer
Imports GARRETRA.Common.ControlBindings
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common.MessageBoxParams

Partial Public Class xtraLedger
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' If the connection fails to open, the error is shown with a "[New Instance]" tag and Close is
    ''' called, so later calls that use _CONN cannot rely on it being open.
    ''' </summary>
    Public Sub New(databasename As String)
        InitializeComponent()
        _reportTble = New DataTable
        _CONFIG = New Core.ConfigReader
        _COMN_FUNC = New Common.comfunc
        _Validator = New Validators.verify
        _COMNCTRL = New Common.ControlBindings
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch myerror As MySqlException
            XtraMessageBox.Show("[New Instance]" & vbNewLine & myerror.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' AccountID 0 means no preset account, and then coids, frmdt and todt are ignored; they are
    ''' applied only when a positive AccountID is found in accountmaster.
    ''' </summary>
    Public Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer, ByVal acyear As String, Optional ByVal AccountID As Integer = 0, Optional ByVal coids As String = "", Optional ByVal frmdt As String = "", Optional ByVal todt As String = "")
        Me.MdiParent = parant
        _REPX_PATH = pRepFilePath
        _COMPANYID = pCompanyID
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid
        _ACYEAR = acyear
        ' SetCtrls reads _REPX_PATH, _COMPANYID and _USERID, so the assignments above must come
        ' first.
        SetCtrls()
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Agency Ledger - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Agency Ledger"
            TXT_REP_TITLE.Text = "GENERAL LEDGER"
        End If
        LoadLedger(True)
        InitializeGrd()
        If AccountID = 0 Then
            ' Only the clipboard path preselects SLIPNO grouping; the AccountID path keeps
            ' whatever SetCtrls chose (NONE).
            _COMN_FUNC.SetComboSelectedIndex(CMB_GRP_ON, "SLIPNO", False)
            Dim IntVal As Integer = 0

            Try
                ' Val reads the leading number of the clipboard text, so "125" or "125 abc" gives
                ' 125, while an empty or non-numeric text gives 0 and skips the lookup.
                IntVal = Val(Clipboard.GetText())
                If IntVal > 0 Then
                    ' IntVal is replaced by EntryExist's result, and the account is loaded only if
                    ' that result is positive.
                    IntVal = _Services.EntryExist("accountmaster", "TrnasID=" & IntVal, _CONN, False)
                    If IntVal > 0 Then
                        TXT_ACCOUNT.Text = _Services.GetAccountName(IntVal, _CONN, True)
                        TXT_ACCOUNT.Tag = IntVal
                        btnLoad.Enabled = True
                        LoadLedger(False)
                        ' After this, the clipboard holds a single space, which Val turns into 0,
                        ' so the next opening does not preload the same account.
                        Clipboard.SetText(" ")
                    End If
                End If

            Catch myerror As Exception
                ' Any failure while reading the clipboard or loading the account is swallowed, and
                ' the form is still shown with focus on the account box.
                IntVal = 0
            End Try
            Me.Show()
            TXT_ACCOUNT.Select()
        Else
            Dim IntVal As Integer = AccountID
            If IntVal > 0 Then
                IntVal = _Services.EntryExist("accountmaster", "TrnasID=" & IntVal, _CONN, False)
                If IntVal > 0 Then
                    CHK_CMB_COMP.SetEditValue(coids)
                    TXT_ACCOUNT.Text = _Services.GetAccountName(IntVal, _CONN, True)
                    TXT_ACCOUNT.Tag = IntVal
                    TXT_FRM_DT.Text = frmdt
                    TXT_TO_DT.Text = todt
                    btnLoad.Enabled = True
                    LoadLedger(False)
                    Me.Show()
                    flxLedger.Focus()
                End If
            End If
            ' This covers both a non-positive AccountID result and an account not found, so the
            ' form is always shown on this branch.
            If IntVal <= 0 Then
                Me.Show()
                TXT_ACCOUNT.Select()
            End If
        End If
        SetGrdCols()
    End Sub
    ''' <summary>
    ''' Resets the form to its empty state and fills every selection list; any exception shows a
    ''' "[SetCtrls]" message and leaves the controls as far as they got.
    ''' </summary>
    Private Sub SetCtrls()
        Dim dirInfo As New DirectoryInfo(_REPX_PATH)
        Try
            LCTRL_SARCH.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            PBAR_SRCH.Enabled = False
            PBAR_SRCH.Reset()

            TXT_REP_TITLE.Text = "GENERAL LEDGER"
            btnBack.Enabled = False
            btnPrint.Enabled = False
            btnPreview.Enabled = False
            btnLoad.Enabled = False
            btnLoadTrans.Enabled = False
            TXT_ACCOUNT.Tag = 0
            TXT_REFERENCE.Tag = 0

            ' The report path directory is created if missing, so LoadLayouts at the end always
            ' gets an existing folder.
            If dirInfo.Exists = False Then dirInfo.Create()

            btnLoad.Text = "Load [F5]"

            TXT_FRM_DT.Text = _Validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            TXT_TO_DT.Text = _Validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")

            _COMNCTRL.SetCompanyCheckedCmbList(CHK_CMB_COMP, _COMPANYID, _CONN, _USERID, "", True, True, "")

            _COMNCTRL.SetAgencyLedgerALTypeCheckedCombo(CHK_ETYPES, _CONN)

            btnBack.Enabled = False
            btnPrint.Enabled = False

            CMB_TYPE.SelectedIndex = 0
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TABCTRL.TabStop = False
            ' The loop below builds the combos from _reportTble's columns, so the table must have
            ' its columns by this point.
            LoadLedger(True)
            CMB_COND_FLDS1.Properties.BeginUpdate()
            CMB_COND_FLDS1.Properties.Items.Clear()
            CMB_COND_FLDS2.Properties.BeginUpdate()
            CMB_COND_FLDS2.Properties.Items.Clear()

            CMB_GRP_ON.Properties.BeginUpdate()
            CMB_GRP_ON.Properties.Items.Clear()
            ' "NONE" is added first to each combo, so SelectedIndex 0 below always means no
            ' condition or grouping.
            CMB_COND_FLDS1.Properties.Items.Add("NONE")

            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            CMB_GRP_ON.Properties.Items.Add("NONE")
            For Each col As DataColumn In _reportTble.Columns
                ' Columns whose names contain "_HEADER" are kept out of the condition and grouping
                ' choices.
                If Not col.ColumnName.Contains("_HEADER") Then
                    CMB_COND_FLDS1.Properties.Items.Add(col.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(col.ColumnName)
                    CMB_GRP_ON.Properties.Items.Add(col.ColumnName)
                End If
            Next
            CMB_COND_FLDS1.Properties.EndUpdate()
            CMB_COND_FLDS2.Properties.EndUpdate()
            CMB_GRP_ON.Properties.EndUpdate()
            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0
            CMB_GRP_ON.SelectedIndex = 0

            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, "", False, False, 0, Nothing, False)

        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dirInfo = Nothing
        End Try
    End Sub


End Class
