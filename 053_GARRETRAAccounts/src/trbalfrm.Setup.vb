' Sets up the trial balance form in two stages. The constructor stores the company, year, user and
' nature, creates empty tables and helpers, opens one MySQL connection that the form keeps until
' it closes, and attaches every event handler. LoadTrialBalance must run afterwards, because it
' reads the company's decimal count over that open connection to build the amount format before
' the grid columns take it. It then sets dates, table schema, grids, view type and groups before
' showing the form. The helpers below treat rows whose hidden type cell shows "D" as account rows.
' They also save edited account names and format amounts for printing.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators

' The trial balance's start: the constructor and LoadTrialBalance the main window calls
' (MDI_frm_Main.ShowTrailBalance), the tables and grids they set up, and the joins of the form's
' event handlers, which the pieces wrote without Handles clauses.
Partial Public Class trbalfrm

    Sub New(ByVal piCompanyID As Int32, ByVal psAcYear As String, ByVal DatabaseName As String, ByVal userid As Integer, ByVal pCoNature As String)
        InitializeComponent()

        iCompanyID = piCompanyID
        sAcYear = psAcYear
        USER_ID = userid
        _CoNature = pCoNature

        DTBLE_TRIAL = New DataTable
        DTBLE_GROUPS = New DataTable
        DTBLE_AC_DISTINT = New DataTable
        DTBLE_AC_BALANCE = New DataTable
        DTBLE_OPENING = New DataTable
        DTBLE_COMPANY = New DataTable

        validator = New verify
        comnFunc = New comfunc
        ' A default until LoadTrialBalance replaces it with the company's own number of decimals.
        COMPANY_DESIMALS_FORMAT = "0.00"
        COMPANY_IDS = ""

        ' SetDate, ChangeAccountName and GetCompanyData all use this single connection, and
        ' FormClosing closes it.
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()

        ' Runs after InitializeComponent so the controls exist. Calling it a second time would
        ' attach each handler twice.
        JoinHandlers()
    End Sub

    ''' <summary>
    ''' Opens the form inside the main window. OpeningOnly starts it on the Opening Balance view.
    ''' </summary>
    Public Sub LoadTrialBalance(ByVal poParant As Form, ByVal OpeningOnly As Boolean)
        Me.MdiParent = poParant

        ' One zero per decimal place the company uses: 3 gives "0.000".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(iCompanyID, conn)), " ", "0")

        ' InitializeGrd copies COMPANY_DESIMALS_FORMAT into the amount columns, so it must come
        ' after the format is built. Changing the variable later does not reformat columns that
        ' are already set.
        SetDate()
        InitializeTable()
        InitializeGrd()

        lbl_message.Text = ""
        ' Setting the index raises SelectedIndexChanged, so cmb_types_SelectedIndexChanged runs
        ' here. If the text is not in the list, FindStringExact returns -1 and nothing is
        ' selected.
        cmb_types.SelectedIndex = cmb_types.FindStringExact(If(OpeningOnly, "Opening Balance", "Standard"))
        pnl_filters.Visible = False
        contentSearchLeave()
        LoadGroups()
        ' The current company is the selection SetCoIDs reads until the user checks others.
        CMB_COMPANY.EditValue = CStr(iCompanyID)

        Me.Show()
    End Sub

    Private Sub SetDate()
        ' sAcYear is two years joined by "-", e.g. "2024-2025".
        Dim sPrs() As String = Split(sAcYear, "-")
        ' A year string without "-" has no second part, and the index on the next line throws.
        iAcFromDateYear = CInt(sPrs(0))
        iAcToDateYear = CInt(sPrs(1))
        txtmak_FromDate.Text = validator.GetCompanyPediodStart(iCompanyID, conn, 0)
        txtmak_toDate.Text = validator.GetCompanyPediodEnd(iCompanyID, conn, 0)
    End Sub

    ''' <summary>The columns GenerateTrialBalance fills; Reset lets it run again.</summary>
    Private Sub InitializeTable()
        ' Reset drops the existing columns, so adding the same names again does not fail as a
        ' duplicate when the table is rebuilt.
        DTBLE_TRIAL.Reset()
        With DTBLE_TRIAL.Columns
            .Add("ACGROUP", GetType(String))
            .Add("ACGROUPID", GetType(Integer))
            .Add("ACCOUNT", GetType(String))
            .Add("PAN", GetType(String))
            .Add("MOBILE", GetType(String))
            .Add("CITY", GetType(String))
            .Add("ACCODE", GetType(String))
            .Add("OPBAL", GetType(Double))
            .Add("BAL", GetType(Double))
            .Add("DRBAL", GetType(Double))
            .Add("CRBAL", GetType(Double))
            .Add("ACID", GetType(Integer))
            .Add("ACTYPE", GetType(Integer))
            .Add("PYBAL", GetType(Double))
            .Add("ACCHECK", GetType(Integer))
            .Add("PERC", GetType(String))
        End With
    End Sub

    ''' <summary>
    ''' Column indexes and captions of the filter grid (6 columns), the trial grid (17) and the
    ''' totals grid, which copies the trial grid's columns.
    ''' </summary>
    Private Sub InitializeGrd()
        probar.Minimum = 0
        probar.Step = 1
        With filtercol
            .srno = 0 : .acgroup = 1 : .show = 2 : .summery = 3 : .acgpid = 4 : .oldShow = 5
        End With
        With flx_filters
            ' One fixed caption row, with column 0 fixed for the serial number.
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 6
            .Cols.Fixed = 1
            .Item(0, filtercol.srno) = "Sr No"
            .Item(0, filtercol.acgroup) = "Account Group"
            .Item(0, filtercol.show) = "Show"
            .Item(0, filtercol.summery) = "Summary"
            .Cols(filtercol.show).ComboList = "YES|NO"
            .Cols(filtercol.summery).ComboList = "DETAIL|SUMMARY"
            .Cols(filtercol.acgpid).Visible = False
            .Cols(filtercol.oldShow).Visible = False
        End With
        With bgrdCols
            .AccGrp = 0 : .sel = 1 : .acode = 2 : .AccName = 3 : .city = 4 : .pan = 5
            .prebalance = 6 : .Opening = 7 : .Debit = 8 : .Credit = 9 : .Balance = 10
            .perc = 11 : .AcYear = 12 : .UsId = 13 : .CompId = 14 : .AcTrnID = 15 : .types = 16
        End With
        With flxtrbal
            .Rows.Count = 0
            .Rows.Fixed = 1
            .Cols.Count = 17
            .Cols.Fixed = 0
            .AllowMerging = AllowMergingEnum.Free
            .SelectionMode = SelectionModeEnum.Row
            .Cols(bgrdCols.sel).Width = 25
            .Cols(bgrdCols.acode).Width = 70
            ' The amount columns are typed Double and share the company format, so with 3 decimals
            ' 12.5 shows as 12.500.
            For Each c As Integer In New Integer() {bgrdCols.prebalance, bgrdCols.Opening, bgrdCols.Debit, bgrdCols.Credit, bgrdCols.Balance}
                .Cols(c).Width = 120
                .Cols(c).DataType = GetType(Double)
                .Cols(c).Format = COMPANY_DESIMALS_FORMAT
            Next
            ' These columns are hidden but still hold data: types is read by IsanyAccountSelected
            ' and ChangeAccountName, and AcTrnID supplies the id for the update.
            For Each c As Integer In New Integer() {bgrdCols.AccGrp, bgrdCols.AcYear, bgrdCols.UsId, bgrdCols.CompId, bgrdCols.AcTrnID, bgrdCols.types}
                .Cols(c).Visible = False
            Next
        End With
        With flxtot
            .Rows.Count = 1
            .Rows.Fixed = 0
            ' Copying the column count lets PrintLedgerDetails read the totals row with the same
            ' bgrdCols indices. Disabled, so the totals cannot be selected or edited.
            .Cols.Count = flxtrbal.Cols.Count
            .Cols.Fixed = 0
            .Enabled = False
        End With
        SetColWidth()
    End Sub

    ''' <summary>True when a ticked account row is in the trial grid.</summary>
    Private Function IsanyAccountSelected() As Boolean
        With flxtrbal
            For iRow As Integer = .Rows.Fixed To .Rows.Count - 1
                ' Stops at the first match. Rows with any other type code, such as ST or H, are
                ' ignored even when ticked.
                If .GetDataDisplay(iRow, bgrdCols.types) = "D" AndAlso .GetCellCheck(iRow, bgrdCols.sel) = CheckEnum.Checked Then Return True
            Next
        End With
        Return False
    End Function

    ''' <summary>
    ''' Saves the name typed into an account row's name cell to accountmaster; True when saved.
    ''' </summary>
    Private Function ChangeAccountName() As Boolean
        Dim iRow As Integer = flxtrbal.Row
        ' Rejects the fixed caption row and every row that is not an account row.
        If iRow < flxtrbal.Rows.Fixed OrElse flxtrbal.GetDataDisplay(iRow, bgrdCols.types) <> "D" Then Return False
        ' Saved trimmed and upper-cased, so " cash a/c " is stored as "CASH A/C". A blank name
        ' writes nothing.
        Dim sName As String = flxtrbal.GetDataDisplay(iRow, bgrdCols.AccName).Trim.ToUpper
        If sName.Length = 0 Then Return False
        Try
            Using cmd As New MySqlCommand("UPDATE accountmaster SET AcName=@name WHERE TrnasID=@id;", conn)
                cmd.Parameters.AddWithValue("@name", sName)
                ' Val reads the leading digits of the hidden id cell. Text with no digits gives 0.
                cmd.Parameters.AddWithValue("@id", CInt(Val(flxtrbal.GetDataDisplay(iRow, bgrdCols.AcTrnID))))
                ' True only when the server reports at least one row affected.
                Return cmd.ExecuteNonQuery() > 0
            End Using
        Catch ex As Exception
            ' The error is reported, and control falls through to return False.
            Exceptions(ex.Message, "ChangeAccountName")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' An amount right-aligned in nLen characters with nDec decimals, as the printed columns take
    ''' it; an empty cell prints as blanks.
    ''' </summary>
    Private Function Str(ByVal oValue As Object, ByVal nLen As Integer, ByVal nDec As Integer) As String
        ' Nothing, DBNull or blank text prints as nLen spaces, which keeps the columns aligned.
        If oValue Is Nothing OrElse IsDBNull(oValue) OrElse oValue.ToString.Trim.Length = 0 Then Return Space(nLen)
        ' Str(1234.5, 12, 2) gives "1234.50" with five leading spaces. PadLeft never truncates, so
        ' a value longer than nLen widens the line.
        Return Val(oValue).ToString("0." & New String("0"c, nDec)).PadLeft(nLen)
    End Function

    Private Sub trbalfrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the connection opened in New and skips the call when it is already closed.
        If conn IsNot Nothing AndAlso conn.State <> ConnectionState.Closed Then conn.Close()
    End Sub

    Private Sub JoinHandlers()
        AddHandler Me.Resize, AddressOf TrbalExF_Resize
        AddHandler btn_Close.Click, AddressOf btn_Close_Click
        AddHandler txtmak_FromDate.Enter, AddressOf txtmak_FromDate_Enter
        ' Both date boxes share one Enter handler but have separate KeyPress handlers.
        AddHandler txtmak_toDate.Enter, AddressOf txtmak_FromDate_Enter
        AddHandler txtmak_FromDate.KeyPress, AddressOf txtmak_FromDate_KeyPress
        AddHandler txtmak_toDate.KeyPress, AddressOf txtmak_toDate_KeyPress
        AddHandler cmb_types.KeyPress, AddressOf cmb_colFilter_KeyPress
        ' The show button runs btn_update_Click.
        AddHandler btn_show.Click, AddressOf btn_update_Click
        AddHandler flxtrbal.AfterEdit, AddressOf flxtrbal_AfterEdit
        AddHandler flxtrbal.DoubleClick, AddressOf flxTrBalance_DoubleClick
        AddHandler cmb_types.SelectedIndexChanged, AddressOf cmb_types_SelectedIndexChanged
        AddHandler btn_cancel.Click, AddressOf btn_cancel_Click
        AddHandler rb_gcontseach.CheckedChanged, AddressOf rb_gcontseach_CheckedChanged
        AddHandler btn_load.Click, AddressOf btn_load_Click
        AddHandler chkbx_selall.CheckedChanged, AddressOf chkbx_selall_CheckedChanged
        AddHandler txt_csearch.Enter, AddressOf txt_csearch_Enter
        AddHandler txt_csearch.Leave, AddressOf txt_csearch_Leave
        AddHandler txt_csearch.TextChanged, AddressOf txt_csearch_TextChanged
        AddHandler rb_all.KeyPress, AddressOf rb_all_KeyPress
        ' Both radio buttons share one KeyPress handler.
        AddHandler rb_gcontseach.KeyPress, AddressOf rb_all_KeyPress
        AddHandler btn_OK.Click, AddressOf btn_OK_Click
        AddHandler btn_export.Enter, AddressOf btn_export_Enter
        AddHandler btn_export.Leave, AddressOf btn_export_Leave
        AddHandler btn_Print.Click, AddressOf btn_Print_Click
        AddHandler btn_export.Click, AddressOf btn_export_Click
        ' These two handlers have no Handles clause, so without these lines Ctrl+Enter and the
        ' column edit guard would never run.
        AddHandler flxtrbal.KeyDown, AddressOf flxtrbal_KeyDown
        AddHandler flxtrbal.BeforeEdit, AddressOf flxtrbal_BeforeEdit
        ' A lambda keeps no reference to the handler, so this one cannot be removed later with
        ' RemoveHandler.
        AddHandler ll_filters.LinkClicked, Sub() ShowHideFilters()
    End Sub

End Class
