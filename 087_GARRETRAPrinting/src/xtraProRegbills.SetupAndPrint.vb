' Builds a product register report form. The constructor opens one MySQL connection that stays
' open for the form's life. xShow stores company, menu, layout and user values, then SetCtrls
' fills the filter controls; the form is shown only if that succeeds. PrintCall gets rows from
' PopulateData, which joins company header columns onto each bill row, writes them to XML and
' binds them to a report previewed in pCtrl. CloseMe and the FormClosing handler both dispose the
' shared helpers and close _CONN.
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting.XamlExport
Imports RaldaDor


Partial Public Class xtraProRegbills
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Splash screen manager whose wait form PrintCall opens before building the report and closes
    ''' in its Finally block.
    ''' </summary>
    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

#Region "Constructors and Destructors"

    ''' <summary>
    ''' conature is upper-cased and trimmed so later "AGE" prefix checks ignore case and spacing.
    ''' The connection string comes from the Fetch service for databasename, and the opened
    ''' connection is passed to every loader below.
    ''' </summary>
    Public Sub New(ByVal databasename As String, ByVal conature As String)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' For example, " agent " becomes "AGENT", whose first three characters "AGE" turn on the
        ' agent-only layout items in SetCtrls.
        _CONATURE = conature.ToUpper().Trim()
        _reportTble = New DataTable
        _Validator = New Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMN_CTRLS = New GARRETRA.Common.ControlBindings
        _COMN_FUNC = New GARRETRA.Common.comfunc
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' If Open throws, the exception leaves the constructor and no form is returned.
        _CONN.Open()
    End Sub

    ''' <summary>
    ''' Every field is stored before SetCtrls runs, because the loaders it calls read _COMPANYID,
    ''' _USERID, _REPX_PATH and _REPX_FILE.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Int32, ByVal MenuTag As Integer, ByVal pRepFilePath As String,
                      ByVal pFormatFile As String, ByVal userid As Integer)
        Me.MdiParent = parant
        _COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid
        ' A non-empty format file name goes into the title; for example, "Summary" gives "Product
        ' Register - Summary".
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Product Register - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Product Register"
            TXT_REP_TITLE.Text = "PRODUCT REGISTER"
        End If

        ' Saved control data is applied only after SetCtrls has filled the controls. If SetCtrls
        ' returns False, the form is disposed and never shown.
        If SetCtrls() = True Then
            _COMN_FUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID)
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Exceptions thrown while disposing are swallowed. The Finally block still closes the
    ''' connection, even when an earlier Dispose call fails.
    ''' </summary>
    Public Sub CloseMe()
        Try
            _COMN_FUNC.Dispose()
            _reportTble.Dispose()
            _COMN_CTRLS.Dispose()
            _Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The connection is closed only if it exists and is not already closed.
            If IsNothing(_CONN) = False Then
                If _CONN.State = ConnectionState.Closed Then
                Else
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "User Defind Function"
    ''' <summary>
    ''' This function is used to set the Accouting Year 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetAccountingYear()
        Dim _ArrDatabases As New ArrayList
        Dim DBName As String = ""
        ' The database name with "garretra" removed holds the year, e.g. "garretra20232024" gives
        ' "20232024", then "2023-2024" below.
        Dim FnYearSt As String = _CONN.Database.Replace("garretra", "")
        Try

            ' A Mid length of 9 keeps everything from the fifth character on, so the part after
            ' the dash may be up to nine characters long.
            FnYearSt = Mid(FnYearSt, 1, 4) & "-" & Mid(FnYearSt, 5, 9)

            _ArrDatabases = _COMN_FUNC.GetRunningDatabases(_CONN)

            With CMB_YEAR.Properties
                .BeginUpdate()
                .Items.Clear()
                ' Each running database name goes through the same transform, so the list entries
                ' have the same "yyyy-yyyy" form as FnYearSt.
                For i As Integer = 0 To _ArrDatabases.Count - 1
                    DBName = _ArrDatabases(i).ToString
                    DBName = DBName.Replace("garretra", "")
                    DBName = Mid(DBName, 1, 4) & "-" & Mid(DBName, 5, 9)
                    .Items.Add(DBName)
                Next

                .EndUpdate()
                ' The connected database's year is selected. If no item matches, SelectedIndex is
                ' left unchanged.
                For i As Integer = 0 To .Items.Count - 1
                    If .Items(i).ToString.ToUpper = FnYearSt Then
                        CMB_YEAR.SelectedIndex = i
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetAccountingYear]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _ArrDatabases = Nothing
        End Try
    End Sub
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Releases the same helpers as CloseMe, without disposing the form, so closing through
    ''' btnClose also closes the connection.
    ''' </summary>
    Private Sub xtraVATFrm201_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            _COMN_FUNC.Dispose()
            _reportTble.Dispose()
            _COMN_CTRLS.Dispose()
            _Services.Dispose()
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False AndAlso _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

#Region "Main Print Functions"

    ''' <summary>
    ''' Returns True only when every step finishes. Any exception shows a message and leaves the
    ''' result False, which makes xShow call CloseMe.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False

        Try
            Call SetDesignType()
            ' When _CONATURE is shorter than three characters, Mid returns what exists, so the
            ' "AGE" test is False.
            If Mid(_CONATURE, 1, 3) = "AGE" Then
                Me.LayoutControlItem29.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Me.LayoutControlItem30.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                Me.LayoutControlItem29.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                Me.LayoutControlItem30.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            Me.cmbSortType.SelectedIndex = 0
            ' The date boxes default to the company's period start and end.
            Me.mskfrmDt.Text = _Validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            Me.mskTodt.Text = _Validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")

            _COMN_CTRLS.SetCompanyCheckedCmbList(cmbCompany, _COMPANYID, _CONN, _USERID, "", False, True, "")
            ' The "AGE" test is passed as a Boolean, so the book list depends on the same prefix.
            _COMN_CTRLS.SetMenuCheckedCmbList(cmbBook, _CONN, 1, _USERID, (Mid(_CONATURE, 1, 3) = "AGE"), False)
            _COMN_CTRLS.SetAccountCheckedCmbList(cmbParty, _CONN, 0, "")
            _COMN_CTRLS.SetAccountCheckedCmbList(cmbAccount, _CONN, 0, "")

            _COMN_CTRLS.SetItemCheckedCmbList(CHK_CMB_PRODCT, _CONN, "")
            _COMN_CTRLS.SetItemDescriptionCheckedCmbList(CHK_DESC2, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(CMB_DELVTO, 8, _CONN)

            _COMN_CTRLS.SetCatalogueComboBox(CMB_CATALOGUE, _CONN)
            _COMN_CTRLS.SetAccountCheckedCmbList(CMB_AGENT, _CONN, 1, "")
            _COMN_CTRLS.SetStateCheckedComboList(CMB_STATE, _CONN, False)

            Call SetAccountingYear()

            ' If the salesman table has rows, the master list is used and Tag is "1". Otherwise
            ' the list is built from bills and Tag is "0", so Tag records which source was used.
            Dim _SalesManDtbl As New DataTable
            _SalesManDtbl = _Services.ExecuteQuery("select * from salesman;", _CONN).Tables(0)
            If _SalesManDtbl.Rows.Count > 0 Then
                _COMN_CTRLS.SetSalesManCheckedComboListMaster(CHK_CMB_SMAN, _CONN)
                CHK_CMB_SMAN.Tag = "1"
            Else
                _COMN_CTRLS.SetBillSalesManMaster(CHK_CMB_SMAN, _CONN)
                CHK_CMB_SMAN.Tag = "0"
            End If

            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, False, False, 0, Nothing, False)
            _COMN_CTRLS.SetItemSubGroupCheckedCombo(CMB_PRO_GROUP, _CONN)

            If Mid(_CONATURE, 1, 3) = "AGE" Then
                layoutItmEntryDate.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                layoutItmEntryDate.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

            ' Here the columns of this table, not its rows, decide which fields the four combos
            ' below offer.
            _reportTble = GetBillData(True)

            ' BeginUpdate is called on all four combos before they are refilled, and EndUpdate is
            ' called after the column loop.
            With Me.CMB_COND_FLDS1.Properties
                .BeginUpdate()
                .Items.Clear()
            End With
            With Me.CMB_COND_FLDS2.Properties
                .BeginUpdate()
                .Items.Clear()
            End With
            With Me.cmbSortCols.Properties
                .BeginUpdate()
                .Items.Clear()
            End With
            With Me.CMB_BAL_SUM.Properties
                .BeginUpdate()
                .Items.Clear()
            End With

            ' "NONE" sits at index 0, so the SelectedIndex = 0 calls below start each combo with
            ' no field chosen.
            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            cmbSortCols.Properties.Items.Add("NONE")
            Me.CMB_BAL_SUM.Properties.Items.Add("NONE")
            For Each dbcol As DataColumn In _reportTble.Columns
                ' Columns whose names contain "_HEADER" are left out; for example, "COMP_HEADER"
                ' is skipped and "BQTY" is listed.
                If dbcol.ColumnName.Contains("_HEADER") = False Then
                    CMB_COND_FLDS1.Properties.Items.Add(dbcol.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(dbcol.ColumnName)
                    cmbSortCols.Properties.Items.Add(dbcol.ColumnName)
                    Me.CMB_BAL_SUM.Properties.Items.Add(dbcol.ColumnName)
                End If
            Next
            With Me.CMB_COND_FLDS1.Properties
                .EndUpdate()
            End With
            With Me.CMB_COND_FLDS2.Properties
                .EndUpdate()
            End With
            With Me.cmbSortCols.Properties
                .EndUpdate()
            End With
            With Me.CMB_BAL_SUM.Properties
                .EndUpdate()
            End With

            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0
            cmbSortCols.SelectedIndex = 0
            CMB_BAL_SUM.SelectedIndex = 0
            SetCtrls = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Moves the caret to the start of the masked date, so typing fills it from the first position.
    ''' </summary>
    Private Sub mskfrmDt_Enter(sender As Object, e As EventArgs) Handles mskfrmDt.Enter, mskTodt.Enter
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub mskfrmDt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles mskfrmDt.KeyPress, mskTodt.KeyPress
        ' Enter (character code 13, equal to Keys.Enter) is turned into Tab, moving focus to the
        ' next control.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub PrintCall()
        Dim _finalData As New DataSet
        Try
            Me.scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default
            ' The preview is detached from the old report before that report is disposed, so pCtrl
            ' does not keep a disposed printing system.
            If _xtraFindItemrepo IsNot Nothing Then
                pCtrl.PrintingSystem = Nothing
                _xtraFindItemrepo.Dispose()
            End If
            _xtraFindItemrepo = New xtraProRegbilsrepo()
            _finalData.Tables.Clear()
            _finalData.Tables.Add(Me.PopulateData())
            ' The XML file is written before the row check, so it is rewritten even when there are
            ' no rows.
            _finalData.WriteXml(My.Application.Info.DirectoryPath & "\Reports\FINDITEM\" & "FindItem" & ".xml", True)
            ' With no rows, a message is shown and Exit Sub runs. The Finally block still closes
            ' the wait form.
            If _finalData.Tables(0).Rows.Count > 0 Then
                ' A chosen layout name loads the .repx file with that name from the same FINDITEM
                ' folder.
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    _xtraFindItemrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\FINDITEM\" & CMB_LAY_OUT.Text & ".repx")
                End If
                ' With no layout chosen, default bands are built for the listed columns.
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(Me._xtraFindItemrepo, _finalData.Tables(0), {}, {"BIL_DT", "VHNO", "BILL", "PARTY_ACCOUNT", "ITEM", "BPCS", "BQTY", "rate", "amount"})

                Me._xtraFindItemrepo.DataSource = _finalData
                Me.pCtrl.PrintingSystem = Me._xtraFindItemrepo.PrintingSystem
                Me._xtraFindItemrepo.CreateDocument(True)
                ' The filter group header is hidden only after the document has been created.
                Me._COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, False)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            Me.scrnMnger.CloseWaitForm()
        End Try
    End Sub
    ''' <summary>
    ''' Each output row has the company header columns first, then the bill columns. If a column
    ''' name appears in both tables, Columns.Add throws; the exception is caught below and the table
    ''' built so far is returned.
    ''' </summary>
    Private Function PopulateData() As DataTable
        Dim xDtTbl As New DataTable("ITMFIND")

        Dim _Companyinfo As New DataTable
        Dim _Dr As DataRow
        Dim _primaryData As New DataTable

        Try
            ' The header comes from the company chosen in cmbCompany. If that returns no rows, the
            ' header of the form's own company is used instead.
            _Companyinfo = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _COMPANYID)

            _primaryData = GetBillData(False)

            If _Companyinfo.Rows.Count = 0 Then
                _Companyinfo = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            End If
            For Each dbCol As DataColumn In _Companyinfo.Columns
                xDtTbl.Columns.Add(dbCol.ColumnName, dbCol.DataType)
            Next
            For Each dbCol As DataColumn In _primaryData.Columns
                xDtTbl.Columns.Add(dbCol.ColumnName, dbCol.DataType)
            Next
            For Each dr As DataRow In _primaryData.Rows
                _Dr = xDtTbl.NewRow
                For Each dbCol As DataColumn In _Companyinfo.Columns
                    ' Only the first header row is used. If both header lookups return no rows
                    ' while bill rows exist, Rows(0) throws and the exception is caught below.
                    _Dr(dbCol.ColumnName) = _Companyinfo.Rows(0)(dbCol.ColumnName)
                Next
                For Each dbCol As DataColumn In _primaryData.Columns
                    _Dr(dbCol.ColumnName) = dr(dbCol.ColumnName)
                Next
                xDtTbl.Rows.Add(_Dr)
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The source tables are disposed here because their values have already been copied
            ' into xDtTbl.
            _primaryData.Dispose()
            _Dr = Nothing
            _Companyinfo.Dispose()
        End Try
        Return xDtTbl
    End Function

#End Region

End Class
