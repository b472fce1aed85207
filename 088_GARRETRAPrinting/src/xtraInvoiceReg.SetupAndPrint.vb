' Runs an invoice register report form. The constructor opens a MySQL connection that the form
' keeps for its whole life. xShow must run next: it stores the company, user, menu tag and layout
' file, fills the filters through SetCtrls, restores saved control values, and shows the form. F5
' or the Show button calls PrintCall, which fills a DataSet from PropulateReport, binds it to a
' fresh _xtraPaymntRegrepo report and previews it in pCtrls. Closing the form runs CloseMe, which
' disposes the helpers and closes the shared connection.
Imports GARRETRA.Validators
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing.PrintAddFlds

Partial Public Class xtraInvoiceReg
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds the table that SetCtrls builds only so it can list its columns in the condition
    ''' combos. CloseMe disposes it.
    ''' </summary>
    Private _reportTble As New DataTable
    ''' <summary>
    ''' Defaults to "TRA" until xShow overwrites it.
    ''' </summary>
    Private _COM_NATURE As String = "TRA"

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMN_CTRLS = New GARRETRA.Common.ControlBindings
        _COMN_FUNC = New GARRETRA.Common.comfunc
        validator = New verify

        ' The connection is opened here and stays open until CloseMe, so every later call can
        ' reuse _CONN. A failure here throws out of the constructor.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()

    End Sub

    ''' <summary>
    ''' Fields are assigned before SetCtrls and GetWinRepCtrlData run because both read _COMPANYID,
    ''' _REPX_PATH, _REPX_FILE, _REP_TAG and _USERID.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer, ByVal COM_NATURE As String)


        MdiParent = parant
        _COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid
        _COM_NATURE = COM_NATURE
        ' A blank or whitespace-only format name falls back to the generic title. For example,
        ' "SALES" gives the caption "Invoice Register - SALES".
        If pFormatFile.Trim.Length > 0 Then
            Text = "Invoice Register - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Text = "Invoice Register"
            TXT_REP_TITLE.Text = "INVOICE REGISTER"
        End If

        SetCtrls()

        _COMN_FUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID)

        show()

    End Sub

    Private Sub SetCtrls()

        ' These flags record whether BeginUpdate has run on each combo, so the Finally block calls
        ' EndUpdate only for a combo that is still mid-update.
        Dim began1 As Boolean = False
        Dim began2 As Boolean = False

        Try

            CMB_ENTRY_TYPES.SelectedIndex = 0
            CMB_PATYTYPE.SelectedIndex = 0

            loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            TXT_FRM_DT.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN)
            TXT_TO_DT.Text = validator.GetCompanyPediodEnd(_COMPANYID, _CONN)

            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE)
            _COMN_CTRLS.SetCompanyCheckedCmbList(CKD_CMB_COMP, _COMPANYID, _CONN, _USERID, "")
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkAccount, ACCOUNTHEAD.Account, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkParty, ACCOUNTHEAD.Party, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkAgent, ACCOUNTHEAD.Agent, _CONN)
            _COMN_CTRLS.SetHateCheckedCmbList(CMB_HASTE, _CONN)
            _COMN_CTRLS.SetMenuCheckedCmbList(CMB_MENUS, _CONN, MENUTYPES.ALL, _USERID)

            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(chkTransport, ACCOUNTHEAD.Transport, _CONN)

            CMB_COND_FLDS1.Properties.BeginUpdate()
            began1 = True
            CMB_COND_FLDS1.Properties.Items.Clear()

            CMB_COND_FLDS2.Properties.BeginUpdate()
            began2 = True
            CMB_COND_FLDS2.Properties.Items.Clear()

            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")

            ' Builds the report table here only to read its column names. The True argument
            ' differs from the default False that btnShow uses.
            _reportTble = PropulateReport(True)

            For Each clm As DataColumn In _reportTble.Columns
                ' Header, balance and BRKAMT columns are kept out of the condition lists. For
                ' example, "PARTY" is listed but "PARTY_HEADER" is not.
                If Not clm.ColumnName.Contains("_HEADER") And _
                   Not clm.ColumnName.Contains("BALANCE") And _
                   Not clm.ColumnName.Contains("BRKAMT") Then

                    CMB_COND_FLDS1.Properties.Items.Add(clm.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(clm.ColumnName)
                End If
            Next

            ' Each flag is cleared before its EndUpdate so the Finally block does not end the same
            ' update a second time.
            began1 = False
            CMB_COND_FLDS1.Properties.EndUpdate()
            began2 = False
            CMB_COND_FLDS2.Properties.EndUpdate()
            ' Index 0 is the "NONE" entry added above.
            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If began1 Then CMB_COND_FLDS1.Properties.EndUpdate()
            If began2 Then CMB_COND_FLDS2.Properties.EndUpdate()
        End Try

    End Sub

    Private Sub CloseMe()


        ' Any exception from the disposals is ignored, and the Finally block still closes the
        ' connection and disposes the report.
        Try
            _reportTble.Dispose()
            _COMN_FUNC = Nothing
            _COMN_CTRLS.Dispose()
            validator = Nothing
            _Services.Dispose()
            Me.Dispose(True)

            GC.SuppressFinalize(Me)

        Catch ex As Exception

        Finally

            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If

            End If

            If Not IsNothing(_xtraPaymntRegrepo) Then
                ' Give all resources we got, to the damn GC
                _xtraPaymntRegrepo.Dispose()
            End If

        End Try

    End Sub

    Private Sub ag_despletter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        CloseMe()

    End Sub

    Private Sub ag_displetter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Only unmodified keys act. F9 closes the form, F5 runs the report, and Esc toggles the
        ' filter group.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then btnShow.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, (Not loutGrpFilers.Expanded))

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Close()

    End Sub

    Private Sub conFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_FRM_DT.Enter, _
                                                                                           TXT_TO_DT.Enter
        ' Moves the caret to the start of the date text on entry.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub conFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_FRM_DT.KeyPress, _
                                                                                                                           TXT_TO_DT.KeyPress
        ' Keys.Return has the value 13, the character code of Enter, so pressing Enter moves focus
        ' on as Tab would.
        If Strings.Asc(e.KeyChar) = Keys.Return Then

            SendKeys.Send("{TAB}")

        End If
    End Sub

    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShow.Click

        PrintCall()
        ' Saves the current control values under the chosen layout name after each run.
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)

    End Sub

    Private Sub PrintCall(Optional colPopulate As Boolean = False)

        Dim dsetRep As New DataSet

        Try

            Cursor = Cursors.WaitCursor

            ' The viewer is detached before the old report is disposed, so pCtrls never points at
            ' a disposed printing system.
            If _xtraPaymntRegrepo IsNot Nothing Then
                pCtrls.PrintingSystem = Nothing
                _xtraPaymntRegrepo.Dispose()
            End If
            _xtraPaymntRegrepo = New xtraPaymntRegrepo

            dsetRep.Tables.Clear()

            dsetRep.Tables.Add(PropulateReport(colPopulate))

            ' The data is written to INVREG.xml under the application folder on every run, before
            ' the row count is checked.
            dsetRep.WriteXml(My.Application.Info.DirectoryPath &
                             "\Reports\INVREG\INVREG.xml", CType(-1, XmlWriteMode))

            If dsetRep.Tables(0).Rows.Count > 0 Then

                ' A named layout is loaded from Reports\INVREG\<layout>.repx. With no layout
                ' chosen, AddBands builds the bands from the table and the listed column names
                ' instead.
                If Not CMB_LAY_OUT.Text.Trim.Length = 0 Then

                    _xtraPaymntRegrepo.LoadLayout(My.Application.Info.DirectoryPath &
                                                  "\Reports\INVREG\" & CMB_LAY_OUT.Text & ".repx")

                End If
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraPaymntRegrepo, dsetRep.Tables(0), {}, {"BILLDT", "VHNO", "BNO", "BOOK", "PARTY", "_*", "BALANCE"})

                _xtraPaymntRegrepo.DataSource = dsetRep

                pCtrls.PrintingSystem = _xtraPaymntRegrepo.PrintingSystem

                ' The document is created only after the viewer is attached, and the filter group
                ' is then collapsed to show the preview.
                _xtraPaymntRegrepo.CreateDocument(True)
                _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, False)

            Else

                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End If

        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The cursor is restored whether the run succeeds, finds no rows or fails.
            Cursor = Cursors.Default
        End Try


    End Sub

End Class
