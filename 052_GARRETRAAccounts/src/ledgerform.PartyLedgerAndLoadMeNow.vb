' Builds the party ledger rows in the flx_ledger grid from DataRows and totals computed over
' DTBLE_LEDGER, and sets the form up, opens it for a company and closes it. LoadPartyLedgerBody
' writes a group's detail rows and records their row span on the group header. SetColSubTotal then
' adds a total for that column-value group, and SetPartySubTotal adds the closing total for the
' whole party. The constructor opens the MySQL connection CONN, which LoadMeNow's queries use and
' which stays open until CloseMe closes it. LoadMeNow must run after the constructor; it checks
' the user's privilege, loads defaults and can start a ledger load by itself. Keyboard shortcuts
' map onto the form's buttons.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid.Util
Imports System.Data


Imports GARRETRA.Reports
Imports GARRETRA.Common.CommonFunctions
Imports DevExpress.XtraEditors

Partial Public Class ledgerform
    Inherits Form

    ''' <summary>
    ''' Page counters start at page 1 with no pages printed yet.
    ''' </summary>
    Private nPageNo As Integer = 1
    Private nPrintPageCtr As Integer = 0

#Region "FOR REPORT CREATING"
    ''' <summary>
    ''' Writes one grid row per DataRow, starting at pStartRow + 1. No rows are added here, so the
    ''' grid must already hold rows up to pStartRow + pDaterow.Length. Each DataTable column is
    ''' copied into the grid column of the same name. On return pEndRow is the last row written; if
    ''' pDaterow is empty it stays equal to pStartRow.
    ''' </summary>
    Private Sub LoadPartyLedgerBody(ByRef pStartRow As Integer, ByRef pEndRow As Integer, ByVal pDaterow() As DataRow, ByVal pGrpHeaderRow As Integer)
        Dim nLocalRowCtr As Integer = pStartRow
        Try
            With flx_ledger

                For nRowCtr As Integer = 0 To pDaterow.Length - 1
                    nLocalRowCtr = nLocalRowCtr + 1
                    For nCurrentCol As Integer = 0 To pDaterow(nRowCtr).Table.Columns.Count - 1
                        ' Column names are matched in upper case, so the DataTable's column casing
                        ' does not matter here.
                        Select Case pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName.ToUpper
                            Case "TICK"
                                ' The tick cell gets a Boolean data type so the grid draws it as a
                                ' centred check box rather than text.
                                Dim tickRange As CellRange = .GetCellRange(nLocalRowCtr, grdcol.TICK)
                                tickRange.StyleNew.DataType = GetType(Boolean)
                                tickRange.StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                                .Item(nLocalRowCtr, grdcol.TICK) = pDaterow(nRowCtr).Item(pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName)
                            Case "DEBIT", "CREDIT", "BALANCE", "QTY"
                                ' Amounts are passed through Val and formatted with the company's
                                ' decimal format, so a null or non-numeric value shows as zero.
                                ' For example, with format "0.000", 12.5 becomes "12.500".
                                .Item(nLocalRowCtr, pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName) = Val(pDaterow(nRowCtr).Item(pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName)).ToString(COMPANY_DESIMALS_FORMAT)
                            Case "PCS"
                                .Item(nLocalRowCtr, pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName) = Val(pDaterow(nRowCtr).Item(pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName)).ToString(0)
                            ' CLDT is deliberately not copied into the grid.
                            Case "CLDT"

                            Case Else
                                ' Any other column goes in unformatted. The grid must have a
                                ' column with the same name, or the assignment throws and the
                                ' Catch reports it.
                                .Item(nLocalRowCtr, pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName) = pDaterow(nRowCtr).Item(pDaterow(nRowCtr).Table.Columns(nCurrentCol).ColumnName)
                        End Select
                    Next

                    ' Rows whose menu type is 500 show their date-to-balance cells in red; all
                    ' others show them in black.
                    If Val(.GetDataDisplay(nLocalRowCtr, grdcol.MENU_TYPE)) = 500 Then
                        .GetCellRange(nLocalRowCtr, grdcol.VH_DATE, nLocalRowCtr, grdcol.BALANCE).StyleNew.ForeColor = Color.Red
                    Else
                        .GetCellRange(nLocalRowCtr, grdcol.VH_DATE, nLocalRowCtr, grdcol.BALANCE).StyleNew.ForeColor = Color.Black
                    End If

                    ' The BODY tag marks the row as a detail line, as distinct from the CST and
                    ' PST total rows written below.
                    .Item(nLocalRowCtr, grdcol.TYPE) = "BODY"
                    .Rows(nLocalRowCtr).Height = 40
                    ' accheck = 1 paints the whole row from column 1 onward green with white text;
                    ' otherwise white with black text.
                    If Val(pDaterow(nRowCtr)("accheck")) = 1 Then
                        .GetCellRange(nLocalRowCtr, 1, nLocalRowCtr, .Cols.Count - 1).StyleNew.BackColor = Color.Green
                        .GetCellRange(nLocalRowCtr, 1, nLocalRowCtr, .Cols.Count - 1).StyleNew.ForeColor = Color.White

                    Else
                        .GetCellRange(nLocalRowCtr, 1, nLocalRowCtr, .Cols.Count - 1).StyleNew.BackColor = Color.White
                        .GetCellRange(nLocalRowCtr, 1, nLocalRowCtr, .Cols.Count - 1).StyleNew.ForeColor = Color.Black

                    End If
                    ' This runs after the accheck colours, so a fixed row ends with red text
                    ' across the same range.
                    If Val(pDaterow(nRowCtr)("fixed")) = 1 Then
                        .GetCellRange(nLocalRowCtr, 1, nLocalRowCtr, .Cols.Count - 1).StyleNew.ForeColor = Color.Red

                    End If
                    ' In summary mode the detail rows are still filled but hidden, so only the
                    ' total rows are visible.
                    If chk_summery.Checked Then
                        .Rows(nLocalRowCtr).Visible = False
                    End If
                Next

                pEndRow = nLocalRowCtr

                ' Stores the detail span as "first;last" on the group header. For example,
                ' pStartRow 10 with three rows gives "11;13"; with no rows it gives "11;10".
                .Item(pGrpHeaderRow, grdcol.EXPCOLAPS) = (pStartRow + 1).ToString & ";" & pEndRow.ToString
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadPartyLedgerBody")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the totals for one value of the column chosen in cmb_cst_colflr for one party. In
    ''' summary mode it overwrites row pStartRow; otherwise it appends a new row. pEndRow is set to
    ''' the row written.
    ''' </summary>
    Private Sub SetColSubTotal(ByRef pStartRow As Integer, ByRef pEndRow As Integer, ByVal pGroupHead As String, ByVal pPartyid As Integer, ByVal pHeader As String)
        Dim nLocalRowCtr As Integer = 0
        Try
            If chk_summery.Checked Then
                nLocalRowCtr = pStartRow
            Else
                nLocalRowCtr = flx_ledger.Rows.Add().Index
            End If
            With flx_ledger
                ' This specific date string is treated as an empty group value before it is used
                ' in the filter.
                If pGroupHead = "26/05/1979" Then pGroupHead = ""
                ' Single quotes are doubled so the value is valid inside the DataTable filter
                ' literal. For example, A'B gives the filter COLNAME='A''B' AND PARTY_ID='7'.
                pGroupHead = Replace(pGroupHead, "'", "''")
                '-----------------------------col wise group
                .Item(nLocalRowCtr, "DEBIT") = Val(DTBLE_LEDGER.Compute("SUM(DEBIT)", cmb_cst_colflr.Text.ToUpper + "=" + "'" + pGroupHead + "'" + " AND PARTY_ID=" + "'" & pPartyid & "'")).ToString(COMPANY_DESIMALS_FORMAT)

                .Item(nLocalRowCtr, "CREDIT") = Val(DTBLE_LEDGER.Compute("SUM(CREDIT)", cmb_cst_colflr.Text.ToUpper + "=" + "'" + pGroupHead + "'" + " AND PARTY_ID=" + "'" & pPartyid & "'")).ToString(COMPANY_DESIMALS_FORMAT)


                If chk_summery.Checked Then
                    ' The balance is taken from the already formatted debit and credit cells, so
                    ' both are rounded to the company decimals before they are subtracted.
                    .Item(nLocalRowCtr, "BALANCE") = (Val(.GetDataDisplay(nLocalRowCtr, "DEBIT")) - Val(.GetDataDisplay(nLocalRowCtr, "CREDIT"))).ToString(COMPANY_DESIMALS_FORMAT)
                Else
                    .Item(nLocalRowCtr, "BALANCE") = (Val(.GetDataDisplay(nLocalRowCtr, "DEBIT")) - Val(.GetDataDisplay(nLocalRowCtr, "CREDIT"))).ToString(COMPANY_DESIMALS_FORMAT)
                End If


                .Item(nLocalRowCtr, "PCS") = Val(DTBLE_LEDGER.Compute("SUM(PCS)", cmb_cst_colflr.Text.ToUpper + "=" + "'" + pGroupHead + "'" + " AND PARTY_ID=" + "'" & pPartyid & "'")).ToString("0")

                .Item(nLocalRowCtr, "QTY") = Val(DTBLE_LEDGER.Compute("SUM(QTY)", cmb_cst_colflr.Text.ToUpper + "=" + "'" + pGroupHead + "'" + " AND PARTY_ID=" + "'" & pPartyid & "'")).ToString(COMPANY_DESIMALS_FORMAT)

                .Item(nLocalRowCtr, grdcol.TYPE) = "CST"
                ' Every column before DEBIT gets the same label. In summary mode it is the header
                ' as given; otherwise it is proper-cased with " Total" added, so "SALES" becomes
                ' "Sales Total".
                For nCurrentCol As Integer = 0 To grdcol.DEBIT - 1
                    If chk_summery.Checked Then
                        .Item(nLocalRowCtr, nCurrentCol) = pHeader
                    Else
                        .Item(nLocalRowCtr, nCurrentCol) = StrConv(pHeader, vbProperCase) + " Total"
                    End If
                Next
                ' Identical text in the label cells lets them merge into one caption when merging
                ' is on.
                .Rows(nLocalRowCtr).AllowMerging = True
                .Rows(nLocalRowCtr).Height = 25
                Dim range1 As CellRange = .GetCellRange(nLocalRowCtr, 0, nLocalRowCtr, grdcol.DEBIT - 1)
                range1.StyleNew.Font = New Drawing.Font(Me.Font.FontFamily, .Font.Size, FontStyle.Regular)
                range1.StyleNew.TextAlign = TextAlignEnum.LeftCenter
                ' Assumes the grdcol columns from DEBIT to QTY are contiguous; all of them are
                ' right-aligned as figures.
                Dim range2 As CellRange = .GetCellRange(nLocalRowCtr, grdcol.DEBIT, nLocalRowCtr, grdcol.QTY)

                range2.StyleNew.TextAlign = TextAlignEnum.RightCenter
                range1 = Nothing
                range2 = Nothing
                pEndRow = nLocalRowCtr
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetColSubTotal")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Always appends one party total row after the party's groups, summing every DTBLE_LEDGER row
    ''' for pPartyid. pStartRow is not used, and pEndRow receives the new row index.
    ''' </summary>
    Private Sub SetPartySubTotal(ByRef pStartRow As Integer, ByRef pEndRow As Integer, ByVal pPartyid As Integer)
        Dim nLocalRowCtr As Integer = flx_ledger.Rows.Add().Index
        Try
            With flx_ledger


                ' Compute returns DBNull when no row matches the filter, so each sum is checked
                ' first and zero is written instead.
                If IsDBNull(DTBLE_LEDGER.Compute("SUM(DEBIT)", "PARTY_ID=" + "'" & pPartyid & "'")) = False Then
                    .Item(nLocalRowCtr, "DEBIT") = Val(DTBLE_LEDGER.Compute("SUM(DEBIT)", "PARTY_ID=" + "'" & pPartyid & "'")).ToString(COMPANY_DESIMALS_FORMAT)
                Else
                    .Item(nLocalRowCtr, "DEBIT") = Val(0).ToString(COMPANY_DESIMALS_FORMAT)
                End If

                If IsDBNull(DTBLE_LEDGER.Compute("SUM(CREDIT)", "PARTY_ID=" + "'" & pPartyid & "'")) = False Then
                    .Item(nLocalRowCtr, "CREDIT") = Val(DTBLE_LEDGER.Compute("SUM(CREDIT)", "PARTY_ID=" + "'" & pPartyid & "'")).ToString(COMPANY_DESIMALS_FORMAT)
                Else
                    .Item(nLocalRowCtr, "CREDIT") = Val(0).ToString(COMPANY_DESIMALS_FORMAT)
                End If
                If IsDBNull(DTBLE_LEDGER.Compute("SUM(PCS)", "PARTY_ID=" + "'" & pPartyid & "'")) = False Then
                    .Item(nLocalRowCtr, "PCS") = Val(DTBLE_LEDGER.Compute("SUM(PCS)", "PARTY_ID=" + "'" & pPartyid & "'")).ToString("0")
                Else
                    .Item(nLocalRowCtr, "PCS") = Val(0).ToString("0")
                End If
                If IsDBNull(DTBLE_LEDGER.Compute("SUM(QTY)", "PARTY_ID=" + "'" & pPartyid & "'")) = False Then
                    .Item(nLocalRowCtr, "QTY") = Val(DTBLE_LEDGER.Compute("SUM(QTY)", "PARTY_ID=" + "'" & pPartyid & "'")).ToString(COMPANY_DESIMALS_FORMAT)
                Else
                    .Item(nLocalRowCtr, "QTY") = Val(0).ToString(COMPANY_DESIMALS_FORMAT)
                End If
                ' The balance is debit minus credit, computed from the formatted cells as in
                ' SetColSubTotal.
                .Item(nLocalRowCtr, "BALANCE") = (Val(.GetDataDisplay(nLocalRowCtr, "DEBIT")) - Val(.GetDataDisplay(nLocalRowCtr, "CREDIT"))).ToString(COMPANY_DESIMALS_FORMAT)
                ' The PST tag marks the row as a party total.
                .Item(nLocalRowCtr, grdcol.TYPE) = "PST"
                Dim RANGE As CellRange = .GetCellRange(nLocalRowCtr, 0, nLocalRowCtr, .Cols.Count - 1)
                RANGE.StyleNew.Font = New Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, GraphicsUnit.Point)
                RANGE.StyleNew.BackColor = Color.FromArgb(57, 62, 70)
                RANGE.StyleNew.ForeColor = Color.White
                For nCurrentCol As Integer = 0 To grdcol.DEBIT - 1
                    ' The sign of the balance chooses the label. For example, debit 100 and credit
                    ' 250 give -150.00, which is labelled "Total [Credit Balance]"; zero counts as
                    ' a debit balance.
                    If Val(.Item(nLocalRowCtr, grdcol.BALANCE)) < 0 Then
                        .Item(nLocalRowCtr, nCurrentCol) = "Total [Credit Balance]"
                    Else
                        .Item(nLocalRowCtr, nCurrentCol) = "Total [Debit Balance]"
                    End If
                Next
                .Rows(nLocalRowCtr).AllowMerging = True
                .Rows(nLocalRowCtr).Height = 25
                RANGE = Nothing

                pEndRow = nLocalRowCtr
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetPartySubTotal")
        Finally

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sets every form-level default and opens CONN straight away, so the connection is open before
    ''' LoadMeNow runs any query; CloseMe closes it.
    ''' </summary>
    Public Sub New(ByVal databsename As String, ByVal CoNature As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        USER_ID = 0
        COMPANY_ID = 0

        FROM_DATE = Now.Date
        _CoNature = CoNature
        TO_DATE = Now.Date
        ' Two decimals is the fallback until LoadMeNow reads the company's own setting.
        COMPANY_DESIMALS_FORMAT = "0.00"
        DTBLE_LEDGER = New DataTable("LEDG_DATA")
        DTBLE_OPENING = New DataTable
        DTBLE_UNIQUE = New DataTable
        _REP_ID = 100
        _REP_FRM_ID = 0
        _REP_NAME = "ACLEDGER"
        ' MdiParent has not been assigned yet (LoadMeNow sets it), so Settings receives Nothing
        ' for the parent.
        _SETTINGS = New Reports.[interface].Settings(Me.MdiParent, _REP_ID, _REP_FRM_ID, _REP_NAME)
        _CONFUN = New Common.comfunc
        DEFAULT_DATABASE = databsename
        DEFAULT_YEAR = "2010-2011"
        COMPANY_IDS_FOR_LEDGER_LOAD = ""
        FND_RESULT_TEXT = ""
        FND_CURRENT_ROW = 0
        MAIN_AC_IDS = ""
        SHIFT_ENTER_MODE = False
        MULT_AC_SELECT = False
        ENTER_ON_TICK = False
        MENU_CR_SORT_ORDER = False
        _bckColor = Color.Wheat
        probar.Style = ProgressBarStyle.Blocks
        probar.Minimum = 0
        probar.Step = 1
        ShowFind(False)
        validator = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databsename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Opens the ledger for company pcoid and year pacyear. Only users with the account-register
    ''' privilege get past the check; anyone else sees a message and the form is closed. When frmdt
    ''' is given, the account and dates are filled in and btn_show is clicked, so the ledger loads
    ''' without user input.
    ''' </summary>
    Public Sub LoadMeNow(ByVal pparant As Form, ByVal pcoid As Integer,
          ByVal pacyear As String, ByVal puserid As Integer, Optional ByVal acids As String = "", Optional ByVal frmdt As String = "", Optional ByVal todt As String = "", Optional ByVal MultiAcSelect As Boolean = False)
        MdiParent = pparant
        Me.Text = "Ledger"
        USER_ID = puserid
        Using userPrivileges As New GARRETRA.Users.Privileges

            If userPrivileges.GetStandardPrivilege(USER_ID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.SPE_AC_REGISTER_ALLOW, CONN) = True Then
                ' Builds the format from the company's decimal count: Space(n) gives n blanks,
                ' each replaced by "0". For example, 3 gives "0.000".
                COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(pcoid, CONN)), " ", "0")
                MULT_AC_SELECT = MultiAcSelect

                COMPANY_ID = pcoid
                DEFAULT_YEAR = pacyear
                COMPANY_IDS_FOR_LEDGER_LOAD = pcoid.ToString
                mtxt_cldt.Text = "00/00/0000"
                PERM_COID = pcoid
                PERM_ACYEAR = pacyear
                cmb_sf_type.SelectedIndex = 0
                InitializeGrd()
                IntilzlizeDM()
                ShowProcess(False)
                ShowClearingOption(False)
                ShowHideColumnOpt(False)
                EnableCtrl(False)
                CellTotalPane(False)

                ' The date boxes start at the company's accounting period.
                FROM_DATE = validator.GetCompanyPediodStart(COMPANY_ID, CONN)
                TO_DATE = validator.GetCompanyPediodEnd(COMPANY_ID, CONN)
                mtxt_frmdt.Text = FROM_DATE.ToString("dd/MM/yyyy")
                mtxt_todt.Text = TO_DATE.ToString("dd/MM/yyyy")

                GetDatabasesYear()
                ' Written again after GetDatabasesYear so the boxes show whatever FROM_DATE and
                ' TO_DATE hold once it has run.
                mtxt_frmdt.Text = FROM_DATE.ToString("dd/MM/yyyy")
                mtxt_todt.Text = TO_DATE.ToString("dd/MM/yyyy")
                LoadCompanies(DEFAULT_YEAR)
                LoadAcGroup()
                ' The form is shown before any automatic load, so the clicked Show button works on
                ' a visible form.
                Me.Show()
                If frmdt.Trim.Length > 0 Then
                    MAIN_AC_IDS = acids
                    mtxt_frmdt.Text = frmdt
                    If todt.Trim.Length > 0 Then mtxt_todt.Text = todt
                    Dim accdt As New DataTable
                    Try
                        ' A comma in acids means several accounts, so multi-select is forced on
                        ' and no single account name is looked up.
                        If MAIN_AC_IDS.Contains(",") = False Then
                            MULT_AC_SELECT = False
                            accdt = Services.GetAccountMaster(Val(acids), COMPANY_ID, CONN).Tables(0)
                            ' If the account is not found, the Catch reports the error and the
                            ' show does not run.
                            cmb_acc.Text = accdt.Rows(0).Item("AcName")

                            ' Selects the account group whose name matches the account's group,
                            ' ignoring case; if none matches, the selection is left unchanged.
                            For c As Integer = 0 To cmbACGroup.Items.Count - 1
                                If cmbACGroup.Items(c).ToString.ToUpper = accdt.Rows(0).Item("AcGpName").ToString.ToUpper Then
                                    cmbACGroup.SelectedIndex = c
                                    Exit For
                                End If
                            Next
                        Else
                            MULT_AC_SELECT = True
                        End If
                    Catch ex As Exception
                        Exceptions(ex.Message, "LoadMeNow")
                        Exit Sub
                    Finally
                        ' Finally still runs after the Exit Sub in the Catch, so accdt is always
                        ' disposed.
                        accdt.Dispose()
                    End Try
                    btn_show.PerformClick()
                End If
            Else
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title + " UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                CloseMe()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Every close of the form goes through CloseMe.
    ''' </summary>
    Private Sub ledgerform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Releases the helpers and tables, then disposes the form. Exceptions are ignored so that the
    ''' Finally always reaches the connection. If CloseMe runs a second time, _SETTINGS is already
    ''' Nothing; the call on it throws, the empty Catch absorbs it, and the connection check still
    ''' runs.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _CONFUN = Nothing
            _SETTINGS.Close()

            _SETTINGS = Nothing

            DTBLE_UNIQUE.Dispose()
            DTBLE_OPENING.Dispose()
            DTBLE_LEDGER.Dispose()
            validator = Nothing
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' State is read as a Boolean. Closed is 0, so any other state, such as Open, leads to
            ' Close.
            If CONN.State Then
                CONN.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Each check is independent rather than an Else chain. For example, Enter with both panels
    ''' visible clicks both OK buttons.
    ''' </summary>
    Private Sub ledgerform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.KeyCode = Keys.R Then
            btnRecon.PerformClick()

        End If
        If e.Control = False And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        End If
        If e.Control = False And e.KeyCode = Keys.F5 Then
            btn_show.PerformClick()
        End If
        ' Shift+F and Shift+U fix or unfix data only when Control and Alt are up. Ctrl+F is kept
        ' separate for Find.
        If e.Control = False And e.Alt = False And e.Shift = True And e.KeyCode = Keys.F Then
            FixUnFixData(True)
        End If
        If e.Control = False And e.Alt = False And e.Shift = True And e.KeyCode = Keys.U Then
            FixUnFixData(False)
        End If
        If e.Control And e.KeyCode = Keys.E Then
            btn_export.PerformClick()
        End If
        If e.Control And e.KeyCode = Keys.P Then
            btn_print.PerformClick()
        End If
        If e.Control And e.KeyCode = Keys.G Then
            dm.DockAreas("DP_NAVG").Panes("NAVG").Activate()
        End If
        ' The Ctrl+F check does not test Shift, so Ctrl+Shift+F also opens Find.
        If e.Control And e.KeyCode = Keys.F Then
            ShowFind(True)
        End If
        If e.Control And e.KeyCode = Keys.O Then
            dm.DockAreas("DP_MOPT").Panes("MOPT").Activate()
        End If
        If e.Control And e.KeyCode = Keys.PageUp Then
            btn_prev.PerformClick()
        End If
        If e.Control And e.KeyCode = Keys.PageDown Then
            btn_next.PerformClick()
        End If
        ' Escape does something only while the clearing panel is open.
        If e.Control = False And e.KeyCode = Keys.Escape Then
            If gp_clearing.Visible = True Then
                btn_cdt_close.PerformClick()
            End If
        End If
        If e.Control = False And e.KeyCode = Keys.Enter Then
            If gp_clearing.Visible = True Then
                btn_cdt_ok.PerformClick()
            End If
            If gp_columns.Visible = True Then
                btn_col_ok.PerformClick()
            End If
        End If
        If e.Control And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F11 Then
            LoadChangePaymentBank()
        End If
        ' Ctrl+B switches the CHK_BRKER check box between checked and unchecked.
        If e.Control And e.Shift = False And e.Alt = False And e.KeyCode = Keys.B Then
            CHK_BRKER.Checked = Not CHK_BRKER.Checked
        End If

    End Sub

End Class
