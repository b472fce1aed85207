' Presents a modal options dialog for one company and accounting year, in which a tree on the left
' switches between a grid of per-company settings and a messaging (e-mail/SMS) settings page. The
' grid rows are built from the column list of the SASOPT table in the prefixed defaultsas
' database, using each column's comment to get its module, value type, caption and list items. The
' rows are then overlaid with the saved SASOPT row, and the messaging page is filled from the
' MESSAGING table or, when no row exists, from COMPANYMASTER. The constructor opens one shared
' connection, and ShowMeNow must be called next to set the company and year. Methods move that
' connection between databases with ChangeDatabase and set it back to the main database in their
' Finally blocks. Saving rewrites SASOPT for this company or for every company, logs changes to
' the e-invoice lock option, then rewrites the MESSAGING row inside a transaction.
#Region "Imports"

Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
#End Region

Public Class appoptfrm

#Region "Variables"

    ''' <summary>
    ''' Set by ShowMeNow and used by every query. The first three letters of COMPANY_TYPE decide
    ''' which SASOPT columns appear in the grid.
    ''' </summary>
    Dim COMPANYID As Integer = 0
    Dim COMPANY_TYPE As String = ""
    Dim AC_YEAR As String = ""
    ''' <summary>
    ''' Name of the main company database. Each method that switches CONN to defaultsas restores
    ''' this one in its Finally block.
    ''' </summary>
    Dim DATABASE As String

    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor, shared by every query and transaction on the form, and disposed
    ''' in CloseMe.
    ''' </summary>
    Dim CONN As MySqlConnection

    ''' <summary>
    ''' Column indices of flx_trns. They are all zero until InitializeGrd assigns 0 to 5, and the
    ''' edit handlers test value = 0 to detect that state.
    ''' </summary>
    Dim grdcol_trns As grdcols_trns

    ''' <summary>
    ''' Only caption and value are visible. fld, type, fldSize and modules are hidden columns that
    ''' carry the SASOPT column name, the value type code, the size limit and the group heading that
    ''' SaveMainEntries and GetValue rely on.
    ''' </summary>
    Structure grdcols_trns

        Dim caption As Integer
        Dim value As Integer
        Dim fld As Integer
        Dim type As Integer
        Dim fldSize As Integer
        Dim modules As Integer
    End Structure

    Dim HEADER_FORE_COLOR As Color

    Dim user_id As Integer = 0
    ''' <summary>
    ''' Starts from the stored CO_RELSE_EINV_LOCK option, is changed by flx_trns_AfterEdit, and is
    ''' compared with the log in WriteActionLog.
    ''' </summary>
    Dim release_einvoice_lock As Boolean = False

    Private readOptionValue As GetOption

#End Region

#Region "User defined Function"

    ''' <summary>
    ''' Every Catch block in the form routes here, so errors are shown to the user but not rethrown,
    ''' and callers carry on with their default return values.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered.." + ControlChars.NewLine + "Please contact the Software Vendor to inform about this exception." + ControlChars.NewLine + "Sorry for the inconvenience." + ControlChars.NewLine + ControlChars.NewLine + "Exception Description: [ " + ErrGeneratedIN + " ]" + ControlChars.NewLine + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#Region "Initialization"

    'Preparing Objects
    Sub New(ByVal databaseName As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        DATABASE = databaseName

        ' Fore colour of the module group header rows drawn by SetTypeHeaders.
        HEADER_FORE_COLOR = Color.DarkViolet

        Services = New RaldaDor.Services.Fetch(DATABASE)
        CONN = New MySqlConnection(Services.GetConnectionString)

        ' The connection stays open for the life of the form; CloseMe disposes it.
        CONN.Open()

    End Sub

    ''' <summary>
    ''' Order matters here: the ids are stored first because every loader queries with them, and
    ''' LoadSavedValues runs after InitializeGrd because SetValue can only fill rows that already
    ''' exist. If InitializeTV fails, the form is disposed without being shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form, ByVal coid As Integer, ByVal companytype As String, ByVal acyear As String, ByVal userid As Integer)
        Me.Text = My.Application.Info.Title + " Options"

        COMPANYID = coid
        COMPANY_TYPE = companytype
        AC_YEAR = acyear
        ' Defaults the outgoing server type and syncs the email controls with the checkbox before
        ' LoadMessaging overwrites them from the saved row.
        cmb_em_oms.SelectedIndex = 0
        tc_email.Enabled = chk_enbl_email.Checked
        chk_emailbill.Enabled = chk_enbl_email.Checked
        chk_emailbill.Checked = False

        user_id = userid

        readOptionValue = New GetOption(coid, acyear, CONN, "defaultsas")
        ' True only when the stored option reads as the number 1. For example "1" gives True,
        ' while "0" or an empty string give False.
        release_einvoice_lock = Val(readOptionValue.CO_RELSE_EINV_LOCK) = 1

        If InitializeTV() = True Then
            InitializeGrd()
            LoadMessaging()
            LoadSavedValues()
            Me.ShowDialog(parant)
        Else
            CloseMe()
        End If

    End Sub
    ''' <summary>
    ''' Fills the messaging page from the first MESSAGING row of the company. Failing that, it
    ''' prefills sender details from the company master so a first-time setup starts with the
    ''' company's own name, email and phone.
    ''' </summary>
    Private Sub LoadMessaging()
        Dim SQLQuery As String = ""
        Dim dt As New DataTable
        Try
            CONN.ChangeDatabase(DATABASE)
            SQLQuery = "SELECT * FROM MESSAGING WHERE COID=" & COMPANYID & ";"
            dt = Services.ExecuteQuery(SQLQuery, CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                txt_em_name.Text = dt.Rows(0)("yrname")
                txt_em_email.Text = dt.Rows(0)("email")
                txt_em_co.Text = dt.Rows(0)("coname")
                txt_em_ph.Text = dt.Rows(0)("cophone")
                ' FindStringExact returns -1 when the saved type is not in the list, which leaves
                ' the combo with no selection.
                cmb_em_oms.SelectedIndex = cmb_em_oms.FindStringExact(dt.Rows(0)("outmstype"))
                txt_em_oms.Text = dt.Rows(0)("outmailserver")
                txt_em_omp.Value = dt.Rows(0)("outmsport")
                txt_em_ims.Text = dt.Rows(0)("inmailserver")
                txt_em_imp.Value = dt.Rows(0)("inmsport")
                txt_em_uname.Text = dt.Rows(0)("username")
                txt_em_pass.Text = dt.Rows(0)("passw")
                txt_em_pass_re.Text = dt.Rows(0)("passw")

                ' Any non-zero number counts as checked here, so a stored "2" also ticks the box.
                chk_enbl_email.Checked = If(Val(dt.Rows(0)("emailenbl")) = 0, False, True)

                chk_em_dcredtls.Checked = If(Val(dt.Rows(0)("defcredntial")) = 0, False, True)
                chk_em_smpt_repo.Checked = If(Val(dt.Rows(0)("SMTPRescheck")) = 0, False, True)
                chk_em_ssl.Checked = If(Val(dt.Rows(0)("elssl")) = 0, False, True)

                chk_enbl_sms.Checked = If(Val(dt.Rows(0)("smsenbl")) = 0, False, True)
                ' Must come after chk_enbl_email is set, because its CheckedChanged handler clears
                ' chk_emailbill. Unlike the flags above, only an exact 1 ticks this box.
                chk_emailbill.Checked = IIf(Val(dt.Rows(0)("billmailing")) = 1, True, False)
            Else
                dt.Reset()
                SQLQuery = "SELECT * FROM COMPANYMASTER WHERE TrnasID=" & COMPANYID & ";"
                dt = Services.ExecuteQuery(SQLQuery, CONN).Tables(0)
                For Each r As DataRow In dt.Rows
                    ' NULL columns become empty strings. The person name is upper-cased, while
                    ' email and company name are lower-cased.
                    txt_em_name.Text = IIf(IsDBNull(r("CoPerson")), "", r("CoPerson")).ToString.ToUpper()
                    txt_em_email.Text = IIf(IsDBNull(r("CoEmail")), "", r("CoEmail")).ToString.ToLower()
                    txt_em_co.Text = IIf(IsDBNull(r("CoName")), "", r("CoName")).ToString.ToLower()
                    Dim CoPhone = IIf(IsDBNull(r("CoPhone")), "", r("CoPhone")).ToString
                    Dim CoMobile = IIf(IsDBNull(r("CoMobile")), "", r("CoMobile")).ToString
                    ' Phone and mobile are joined with a comma, for example "2345" and "98765"
                    ' give "2345,98765". A blank mobile leaves the phone alone.
                    txt_em_ph.Text = CoPhone + IIf(CoMobile.Trim.Length = 0, "", "," + CoMobile)
                Next
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "LoadMessaging")
        Finally
            CONN.ChangeDatabase(DATABASE)
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Overlays the stored SASOPT row for this company and year onto the grid defaults, one column
    ''' at a time. Columns with no grid row, such as ID, CO_ID, AC_YEAR or options for other company
    ''' types, are ignored by SetValue.
    ''' </summary>
    Private Sub LoadSavedValues()
        Dim SQLQuery As String = ""
        Dim dt As New DataTable
        Try
            CONN.ChangeDatabase(Services.GetDBPrefix + "defaultsas")
            ' The company id is an integer concatenated into the text, while the year goes in as a
            ' parameter.
            SQLQuery = "SELECT * FROM SASOPT WHERE (CO_ID=" & COMPANYID.ToString() & ") AND (AC_YEAR=@acyear);"
            Using da As New MySqlDataAdapter(SQLQuery, CONN)
                da.SelectCommand.Parameters.AddWithValue("@acyear", AC_YEAR)
                da.Fill(dt)
            End Using

            ' With no saved row, the grid keeps the column defaults placed by InitializeGrd.
            If dt.Rows.Count > 0 Then
                For Each c As DataColumn In dt.Columns
                    SetValue(c.ColumnName, dt.Rows(0)(c).ToString())
                Next
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "LoadSavedValues")
        Finally
            dt.Dispose()
            CONN.ChangeDatabase(DATABASE)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the grid row whose hidden fld cell matches the column name. The search starts at
    ''' row 0, compares case-insensitively on the whole value and does not wrap.
    ''' </summary>
    Private Sub SetValue(pFldName As String, pValue As String)
        Dim mRow As Integer = 0
        Try
            With flx_trns
                mRow = .FindRow(pFldName, 0, grdcol_trns.fld, False, True, False)
                ' FindRow gives -1 when no row matches, so unknown names are skipped silently.
                If mRow >= 0 Then
                    .Item(mRow, grdcol_trns.value) = pValue
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetValue")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the option grid from SASOPT's column metadata: one row per column whose comment
    ''' carries the expected layout, typed and defaulted from the column definition, then grouped
    ''' under module headers.
    ''' </summary>
    Private Sub InitializeGrd()
        Dim dt As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor
            ' These indices must be set before any other grid access, since every method addresses
            ' columns through them.
            With grdcol_trns
                .caption = 0
                .value = 1
                .fld = 2
                .type = 3
                .fldSize = 4
                .modules = 5
            End With

            With flx_trns
                .Width = tp_trans.Width - 5

                ' No fixed rows, so row 0 is the first data row. After SetTypeHeaders, that row is
                ' the first group header.
                .Rows.Count = 0 : .Rows.Fixed = 0
                .Cols.Count = 6 : .Cols.Fixed = 0

                .Cols(grdcol_trns.caption).Width = 468
                .Cols(grdcol_trns.value).Width = 170
                .Cols(grdcol_trns.fld).Visible = False
                .Cols(grdcol_trns.type).Visible = False
                .Cols(grdcol_trns.fldSize).Visible = False
                .Cols(grdcol_trns.modules).Visible = False

            End With

            ' SASOPT lives in the defaultsas database, not the company database.
            CONN.ChangeDatabase(Services.GetDBPrefix + "defaultsas")

            Dim SQLQuery As String = ""

            ' Upper-cases the first three letters of the company type, so "Trading" gives "TRA"
            ' and selects the CO and TR columns. CO columns are shared by every type, "COM" gets
            ' only those, and an unmatched prefix leaves SQLQuery empty.
            Select Case Mid(COMPANY_TYPE, 1, 3).ToUpper
                Case "TRA", "EMB"
                    SQLQuery = "SHOW FULL COLUMNS FROM SASOPT WHERE (SUBSTRING(FIELD,1,2)='CO' OR SUBSTRING(FIELD,1,2)='TR');"
                Case "AGE"
                    SQLQuery = "SHOW FULL COLUMNS FROM SASOPT WHERE (SUBSTRING(FIELD,1,2)='CO' OR SUBSTRING(FIELD,1,2)='AG');"
                Case "AAD"
                    SQLQuery = "SHOW FULL COLUMNS FROM SASOPT WHERE (SUBSTRING(FIELD,1,2)='CO' OR SUBSTRING(FIELD,1,2)='AD');"
                Case "ENG"
                    SQLQuery = "SHOW FULL COLUMNS FROM SASOPT WHERE (SUBSTRING(FIELD,1,2)='CO' OR SUBSTRING(FIELD,1,2)='EG');"
                Case "COM"
                    SQLQuery = "SHOW FULL COLUMNS FROM SASOPT WHERE FIELD LIKE 'CO%';"
                Case "RET"
                    SQLQuery = "SHOW FULL COLUMNS FROM SASOPT WHERE (SUBSTRING(FIELD,1,2)='CO' OR SUBSTRING(FIELD,1,2)='RT');"
            End Select

            ' SHOW FULL COLUMNS returns one row per column with its field name, type, default and
            ' comment, which drive each grid row.
            dt = Services.ExecuteQuery(SQLQuery, CONN).Tables(0)

            For Each r As DataRow In dt.Rows
                If r("comment").ToString.Trim.Length > 0 Then
                    ' The comment must read module;type;caption;list, for example
                    ' "TSAL;BOO;Caption;" gives module TSAL and type BOO. A comment with fewer
                    ' than three semicolons throws here, and the single Try then stops loading the
                    ' remaining columns and skips SetTypeHeaders.
                    If r("comment").ToString.Contains(";") Then
                        Dim RowText() = r("comment").ToString.Split(";")
                        AddNewParameters(RowText(1), RowText(2), r("field").ToString, r("default").ToString, r("type").ToString, RowText(3), RowText(0))
                    End If
                End If
            Next

            Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
            ' Runs only after all rows are added, because it sorts the rows and inserts group
            ' header rows between them.
            SetTypeHeaders()

        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrd")
        Finally
            dt.Dispose()
            CONN.ChangeDatabase(DATABASE)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Appends one option row. It stores the caption, the hidden metadata and a cell style matched
    ''' to the type code, then seeds the value from the column default.
    ''' </summary>
    Private Sub AddNewParameters(pType As String, pcaption As String, pfldName As String, pdefaultvalue As String, pDBFieldType As String, pListItems As String, pModule As String)
        Dim mRow As Integer
        Dim tempfixedest As String() = Nothing

        Try
            ' List items only become a dropdown when they contain "|", so a single item with no
            ' separator adds no list.
            If pListItems.Contains("|") Then
                tempfixedest = pListItems.Split("|")
            End If

            With flx_trns
                mRow = .Rows.Add().Index
                .Item(mRow, grdcol_trns.caption) = pcaption
                .Item(mRow, grdcol_trns.fld) = pfldName
                .Item(mRow, grdcol_trns.type) = pType
                ' Takes the size inside the brackets of the database type. "varchar(50)" gives
                ' "50", "text" gives "", and "decimal(10,2)" gives "10,2", which Val later reads
                ' as 10.
                .Item(mRow, grdcol_trns.fldSize) = If(pDBFieldType.Contains("("), pDBFieldType.Split("(")(1).Split(")")(0), "")
                .Item(mRow, grdcol_trns.modules) = GetModuleName(pModule)

                Select Case pType.ToUpper()
                    ' Booleans become checkboxes, ticked only when the column default is exactly
                    ' "1".
                    Case "BOO"

                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.DataType = GetType(System.Boolean)
                        If pdefaultvalue = "1" Then
                            .SetCellCheck(mRow, grdcol_trns.value, CheckEnum.Checked)
                        Else
                            .SetCellCheck(mRow, grdcol_trns.value, CheckEnum.Unchecked)
                        End If

                    Case "DOU"


                        ' Doubles show six decimals, so a default of 2.5 displays, and is later
                        ' saved, as "2.500000". Val of an empty default gives 0.
                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.DataType = GetType(System.Double)
                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.Format = "0.000000"
                        .Item(mRow, grdcol_trns.value) = Val(pdefaultvalue)

                    Case "INT"

                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.DataType = GetType(System.Int32)
                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.Format = "0"
                        .Item(mRow, grdcol_trns.value) = Val(pdefaultvalue)

                    Case "STR"

                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.DataType = GetType(System.String)
                        Dim fltmp = ""
                        If Not IsNothing(tempfixedest) Then
                            ' Rebuilds the list with a trailing separator, for example items A and
                            ' B give "A|B|".
                            For K = 0 To tempfixedest.Length - 1
                                fltmp = fltmp + tempfixedest(K) + "|"
                            Next
                            .GetCellRange(mRow, grdcol_trns.value).StyleNew.ComboList = fltmp
                        End If
                        .Item(mRow, grdcol_trns.value) = pdefaultvalue

                    Case "BUT"

                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.DataType = GetType(System.String)
                        .Item(mRow, grdcol_trns.value) = pdefaultvalue
                        ' Setting ComboList to "..." makes the cell show an ellipsis button
                        ' instead of a dropdown list.
                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.ComboList = "..."

                    Case "ALL"

                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.DataType = GetType(System.String)
                        ' This type gets no default value, so the cell starts blank unless
                        ' LoadSavedValues fills it.
                        .GetCellRange(mRow, grdcol_trns.value).StyleNew.ComboList = GetAddLessItems()
                End Select

                .GetCellRange(mRow, grdcol_trns.value).StyleNew.TextAlign = TextAlignEnum.RightCenter

            End With

        Catch ex As Exception
            Exceptions(ex.Message, "AddNewParameters")
        Finally
            tempfixedest = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds a dropdown list of addless_master descriptions in alphabetical order. The list starts
    ''' with " |" so a blank choice comes first, for example rows A and B give " |A|B|". On error,
    ''' it returns "" and the cell gets no list.
    ''' </summary>
    Private Function GetAddLessItems() As String
        Dim strFinalList As String = " |"
        Dim SQLQuery As String = ""
        Dim dt As New DataTable
        Try
            ' Moves CONN back to the main database while InitializeGrd is on defaultsas. This
            ' works because InitializeGrd has already read its column list before adding rows.
            CONN.ChangeDatabase(DATABASE)
            SQLQuery = "SELECT ALDescptn FROM addless_master ORDER BY ALDescptn;"
            Using da As New MySqlDataAdapter(SQLQuery, CONN)
                da.Fill(dt)
            End Using
            For Each r As DataRow In dt.Rows
                strFinalList = strFinalList + r("ALDescptn").ToString() + "|"
            Next
        Catch ex As Exception
            strFinalList = ""
            Exceptions(ex.Message, "GetAddLessItems")
        Finally
            dt.Dispose()
        End Try

        Return strFinalList
    End Function

    ''' <summary>
    ''' Maps the module code from a column comment to a group heading, ignoring case. Unknown or
    ''' empty codes fall into "GENERAL". The heading text is also the sort key, so "AADAT [Common]"
    ''' sorts before "AGENCY [Common]".
    ''' </summary>
    Private Function GetModuleName(pModuleType As String) As String
        Dim strModuleName As String = ""

        Try
            Select Case pModuleType.ToUpper()
                Case "TPUR"
                    strModuleName = "PURCHASES [Transaction]"
                Case "TSAL"
                    strModuleName = "SALES [Transaction]"
                Case "TSCH"
                    strModuleName = "SALES CHALLANS [Inventories]"
                Case "TPAY"
                    strModuleName = "PAYMENTS [Transaction]"
                Case "TREC"
                    strModuleName = "RECEIPTS [Transaction]"
                Case "TPRE"
                    strModuleName = "PURCHASE RETURNS [Transaction]"
                Case "TSRE"
                    strModuleName = "SALES RETURNS [Transaction]"
                Case "IPUR"
                    strModuleName = "PURCHASES [Inventories]"
                Case "MOUT"
                    strModuleName = "MILL OUTWARDS [Inventories]"
                Case "MINW"
                    strModuleName = "MILL INWARDS [Inventories]"
                Case "IPRO"
                    strModuleName = "PRODUCTION [Inventories]"
                Case "IHIN"
                    strModuleName = "HANDWORK INWARD [Inventories]"
                Case "IHOU"
                    strModuleName = "HANDWORK OUTWARD [Inventories]"
                Case "AGNC"
                    strModuleName = "AGENCY [Common]"
                Case "ADAT"
                    strModuleName = "AADAT [Common]"
                Case "PRNT"
                    strModuleName = "PRINTING [Common]"
                Case "HAND"
                    strModuleName = "HAND/JOBWORK [Inventories]"
                Case "RETL"
                    strModuleName = "RETAILERS"
                Case Else
                    strModuleName = "GENERAL"
            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "GetModuleName")
        Finally
        End Try

        Return strModuleName
    End Function

    ''' <summary>
    ''' Turns the flat option rows into a one-level outline, with a header row per module heading
    ''' and the options under it.
    ''' </summary>
    Private Sub SetTypeHeaders()
        Try
            With flx_trns
                ' Switch off updating to position all controls at once
                .Redraw = False

                ' Sort by module name
                .Sort(SortFlags.Ascending, grdcol_trns.modules)

                .Tree.Column = grdcol_trns.caption
                .Tree.Style = TreeStyleFlags.Complete

                ' Use highlight color for subtotal rows
                With .Styles(CellStyleEnum.Subtotal0)
                    .BackColor = flx_trns.BackColor
                    .ForeColor = HEADER_FORE_COLOR
                End With

                ' Insert a subtotal row at top of outline level 0
                .SubtotalPosition = SubtotalPositionEnum.AboveData

                ' Subtotal adds a header row wherever the modules value changes between
                ' neighbouring rows, which is why the sort above must come first. The "{0}" format
                ' puts the group value, such as "SALES [Transaction]", in the caption column. The
                ' inserted rows have an empty fld cell, so SaveMainEntries skips them.
                .Subtotal(AggregateEnum.Count, 0, grdcol_trns.modules, grdcol_trns.modules, grdcol_trns.caption, "{0}")

                .Redraw = True

                ' Expand tree to show all child nodes
                .Tree.Show(0)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetTypeHeaders")
        End Try
    End Sub

    ''' <summary>
    ''' Options are recognised by their caption text, which comes from the SASOPT column comment, so
    ''' changing a comment's caption breaks the link to these checks. The e-invoice option keeps
    ''' release_einvoice_lock in step for WriteActionLog.
    ''' </summary>
    Private Sub flx_trns_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_trns.AfterEdit
        ' value is 0 only before InitializeGrd has assigned the column indices.
        If grdcol_trns.value = 0 Then Exit Sub

        If flx_trns.GetDataDisplay(e.Row, grdcol_trns.caption).ToUpper = "GST AMOUNT EDITABLE IN PURCHASES" Then
            If flx_trns.GetCellCheck(e.Row, grdcol_trns.value) = CheckEnum.Checked Then
                MessageBox.Show("We don't have any responsibility if there is any GST amount mismatch.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        ElseIf flx_trns.GetDataDisplay(e.Row, grdcol_trns.caption).ToUpper = "ALLOW EDITING OR DELETING EINVOICE OR EWB-GENERATED DOCUMENTS" Then
            If flx_trns.GetCellCheck(e.Row, grdcol_trns.value) = CheckEnum.Checked Then
                release_einvoice_lock = True
            Else
                release_einvoice_lock = False
            End If
        End If
    End Sub

    Private Sub flx_trns_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_trns.BeforeEdit
        ' The caption column is never editable. A click on an option's caption moves the cursor to
        ' its value cell instead.
        If e.Col = grdcol_trns.caption Then
            e.Cancel = True
            If flx_trns.GetDataDisplay(e.Row, grdcol_trns.modules).Trim.Length > 0 Then
                flx_trns.Col = grdcol_trns.value
            End If
            Exit Sub
        End If

        If grdcol_trns.value = 0 Then Exit Sub

        ' Rows with an empty module cell are not editable.
        If flx_trns.GetDataDisplay(e.Row, grdcol_trns.modules).Trim.Length = 0 Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the navigation tree. Both child nodes share one key, and tr_view_AfterSelect picks
    ''' pages by node text rather than by key. Returns False only when an exception was caught.
    ''' </summary>
    Private Function InitializeTV() As Boolean
        Dim RET_VAL As Boolean = False

        Try

            With tr_view
                .BeginUpdate()
                Dim ND As New TreeNode

                ND = .Nodes.Add("Environment")
                ND.Nodes.Add("KEY_TR", "Entries")
                ND.Nodes.Add("KEY_TR", "Messaging")

                .EndUpdate()
                .ExpandAll()
            End With

            RET_VAL = True
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeTV")
        Finally
        End Try

        Return RET_VAL
    End Function

    Private Sub AlignCtrls()
        Try

            ' Places the tab control's top edge 23 pixels above its container on every resize, so
            ' its upper part is clipped. Pages are switched through tr_view instead.
            tc.Top = -23

        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs on FormClosing, and also from ShowMeNow when the tree fails to build. Errors while
    ''' disposing the form are swallowed, and the connection is disposed in Finally whatever
    ''' happens.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services = Nothing
            readOptionValue = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(CONN) Then
                CONN.Dispose()
            End If
        End Try
    End Sub
#End Region

#End Region

#Region "Form Controls"

#Region "Form Events"
    Private Sub appoptfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub appoptfrm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' F9 acts as Cancel and F8 as OK.
        If e.KeyCode = Keys.F9 Then
            btn_cancel.PerformClick()
        End If
        If e.KeyCode = Keys.F8 Then
            btn_ok.PerformClick()
        End If
    End Sub

    Private Sub appoptfrm_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub btn_ok_Enter(sender As Object, e As EventArgs) Handles btn_cancel.Enter, btn_ok.Enter, btn_em_test.Enter
        ' Marks the focused button in red until it loses focus.
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_ok_Leave(sender As Object, e As EventArgs) Handles btn_cancel.Leave, btn_ok.Leave, btn_em_test.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub appoptfrm_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Draws a separator line above the OK and Cancel buttons, to the right of the tree.
        e.Graphics.DrawLine(Pens.Silver, tr_view.Left + tr_view.Width + 4, btn_ok.Top - 5, btn_cancel.Left + btn_cancel.Width, btn_ok.Top - 5)
    End Sub

    Private Sub appoptfrm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub

#End Region

#Region "Button Events"
    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub tr_view_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tr_view.AfterSelect
        ' The comparison ignores case. The root "Environment" and "Entries" both open the options
        ' grid.
        Select Case e.Node.Text.ToUpper

            Case "Environment".ToUpper, "Entries".ToUpper
                tc.SelectTab(tp_trans)

            Case "Messaging".ToUpper
                tc.SelectTab(tp_msg)
        End Select

        ' Returns focus to the tree so arrow keys keep moving between pages.
        tr_view.Focus()

    End Sub

    Private Sub tp_trans_Enter(sender As Object, e As EventArgs) Handles tp_trans.Enter
        ' Row 1 is the first option, because row 0 holds the first module header.
        flx_trns.Row = 1 : flx_trns.Col = grdcol_trns.value
        flx_trns.Select()
    End Sub
    Private Sub tb_trans_Paint(sender As Object, e As PaintEventArgs) Handles tp_trans.Paint
        e.Graphics.DrawLine(Pens.Silver, lbl_1.Left + lbl_1.Width + 2, lbl_1.Top + 8, sender.Width, lbl_1.Top + 8)
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' The form closes only when both saves succeed. Otherwise it stays open with the entered
        ' values.
        If SaveOptions() = True Then
            MessageBox.Show("Options have been saved.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' SASOPT is written first, and MESSAGING only when that returned a non-zero ID. The two writes
    ''' are separate, so SASOPT changes stay written even when SaveMessaging then fails validation
    ''' or errors.
    ''' </summary>
    Private Function SaveOptions() As Boolean
        Dim SAVED As Boolean = False

        Dim RetVal As Integer = 0

        Dim SQLQuery As String = ""

        RetVal = SaveMainEntries()

        If RetVal > 0 Then
            ' MESSAGING lives in the main company database.
            CONN.ChangeDatabase(DATABASE)
            If SaveMessaging() = True Then
                SAVED = True
            End If
        End If

        Return SAVED
    End Function

    ''' <summary>
    ''' Returns the ID of the last SASOPT row inserted, or 0 on failure. Each target company's row
    ''' for the year is deleted and inserted again from the grid values.
    ''' </summary>
    Private Function SaveMainEntries() As Integer
        Dim RetVal As Integer = 0

        Dim SQLField As String = ""
        Dim SQLValue As String = ""

        Dim SQLQuery As String = ""

        ' Captured once and written to every company's row by the UPDATE statements below.
        Dim emailenbl = IIf(chk_enbl_email.Checked, "1", "0")
        Dim smsenbl = IIf(chk_enbl_sms.Checked, "1", "0")

        Try
            CONN.ChangeDatabase(Services.GetDBPrefix + "defaultsas")

            If chkbx_app_all_cos.Checked = False Then
                SQLQuery = "DELETE FROM sasopt WHERE CO_ID=" & COMPANYID.ToString & " And AC_YEAR='" & MySqlHelper.EscapeString(AC_YEAR) & "';"
                If Services.ExecuteQuery(SQLQuery, True, CONN) = False Then Return RetVal

                ' RetVal becomes the new row's ID and is also what this function returns.
                RetVal = Services.GetMaxNo("sasopt", "ID", "", CONN)
                SQLField = "ID,CO_ID,AC_YEAR,"
                SQLValue = RetVal.ToString + "," + COMPANYID.ToString + ",'" + MySqlHelper.EscapeString(AC_YEAR) + "',"

                With flx_trns
                    ' Field names and values are appended in the same order, skipping rows with no
                    ' field name. For ID 7 and company 3 this gives "ID,CO_ID,AC_YEAR,CO_A," and
                    ' "7,3,'Y','1',".
                    For I = 0 To .Rows.Count - 1
                        If .GetDataDisplay(I, grdcol_trns.fld).Trim.Length > 0 Then
                            SQLField = SQLField + .GetDataDisplay(I, grdcol_trns.fld) + ","
                            SQLValue = SQLValue + GetValue(I) + ","
                        End If
                    Next
                End With

                ' Strips the trailing comma. Both lists always hold at least the three fixed
                ' entries.
                SQLField = Mid(SQLField, 1, SQLField.Length - 1)
                SQLValue = Mid(SQLValue, 1, SQLValue.Length - 1)

                SQLQuery = "INSERT INTO sasopt (" + SQLField + ") VALUES (" + SQLValue + ");"

                If Services.ExecuteQuery(SQLQuery, True, CONN) = False Then RetVal = 0

                ' The messaging enable flags come from the messaging page checkboxes, not from
                ' grid rows.
                SQLQuery = "UPDATE SASOPT SET MSG_ENBL_EMAIL='" + emailenbl + "',MSG_ENBL_SMS='" + smsenbl + "' WHERE ID=" + RetVal.ToString + ";"
                Services.ExecuteQuery(SQLQuery, True, CONN)
            Else
                SQLQuery = "SELECT * FROM COMPANYMASTER ORDER BY TrnasID;"
                ' Every company in the master gets the same grid values. RetVal ends as the last
                ' company's ID.
                For Each r As DataRow In Services.ExecuteQuery(SQLQuery, CType(Nothing, MySqlConnection)).Tables(0).Rows()

                    SQLQuery = "DELETE FROM sasopt WHERE CO_ID=" + r("TrnasID").ToString + " AND AC_YEAR='" & MySqlHelper.EscapeString(AC_YEAR) & "';"
                    ' A failed delete returns what RetVal holds at that point: 0 for the first
                    ' company, otherwise the previous company's ID.
                    If Services.ExecuteQuery(SQLQuery, True, CONN) = False Then Return RetVal

                    RetVal = Services.GetMaxNo("sasopt", "ID", "", CONN)
                    SQLField = "ID,CO_ID,AC_YEAR,"
                    SQLValue = RetVal.ToString + "," + r("TrnasID").ToString + ",'" + MySqlHelper.EscapeString(AC_YEAR) + "',"

                    With flx_trns
                        For I = 0 To .Rows.Count - 1
                            If .GetDataDisplay(I, grdcol_trns.fld).Trim.Length > 0 Then
                                SQLField = SQLField + .GetDataDisplay(I, grdcol_trns.fld) + ","
                                SQLValue = SQLValue + GetValue(I) + ","
                            End If
                        Next
                    End With

                    SQLField = Mid(SQLField, 1, SQLField.Length - 1)
                    SQLValue = Mid(SQLValue, 1, SQLValue.Length - 1)

                    SQLQuery = "INSERT INTO sasopt (" + SQLField + ") VALUES (" + SQLValue + ");"

                    If Services.ExecuteQuery(SQLQuery, True, CONN) = False Then RetVal = 0

                    SQLQuery = "UPDATE SASOPT SET MSG_ENBL_EMAIL='" + emailenbl + "',MSG_ENBL_SMS='" + smsenbl + "' WHERE ID=" + RetVal.ToString + ";"
                    Services.ExecuteQuery(SQLQuery, True, CONN)
                Next
            End If

            ' Runs while CONN is still on defaultsas. WriteActionLog qualifies its tables with
            ' DATABASE, so the current database does not matter there.
            WriteActionLog()

        Catch ex As Exception
            RetVal = 0
            Exceptions(ex.Message, "SaveMainEntries")
        Finally
            CONN.ChangeDatabase(DATABASE)
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Logs a change to the e-invoice lock only when it differs from the latest logged state for
    ''' the company. With the lock on and the latest entry DISABLED, or no entry at all, an ENABLED
    ''' row is written. With the lock off, a DISABLED row is written only when the latest entry is
    ''' ENABLED. Otherwise nothing is written.
    ''' </summary>
    Private Sub WriteActionLog()
        Dim dt As New DataTable
        Dim SQLQuery As String = ""
        Dim actiontype As String = ""
        Dim reason As String = ""
        Dim trnasid As Integer = 0
        Dim username As String = ""
        Dim actiondt As String = ""
        Dim actdttime As String = ""
        Dim taxyn As String = ""
        Dim coname As String = ""
        Try
            coname = Services.GetCompanyName(COMPANYID, CONN, DATABASE)

            If release_einvoice_lock = True Then
                actiontype = "ENABLED EINV EWB"
                reason = "Allow editing or deleting einvoice or EWB-generated documents forcefully enabled"
                If LogEntryFound("DISABLED EINV EWB") = True Then
                    SQLQuery = "insert into " + DATABASE + ".logs (trnasid,userid,username,actiondt,actdttime,actiontype,reason,docdt,pcname,coid,coname,menuname,parentmenu) values (@trnasid,@userid,@username,@actiondt,@actdttime,@actiontype,@reason,@docdt,@pcname,@coid,@coname,@menuname,@parentmenu); commit;"
                ElseIf LogEntryFound("ENABLED EINV EWB") = False Then
                    SQLQuery = "insert into " + DATABASE + ".logs (trnasid,userid,username,actiondt,actdttime,actiontype,reason,docdt,pcname,coid,coname,menuname,parentmenu) values (@trnasid,@userid,@username,@actiondt,@actdttime,@actiontype,@reason,@docdt,@pcname,@coid,@coname,@menuname,@parentmenu); commit;"
                End If
            Else
                actiontype = "DISABLED EINV EWB"
                reason = "Allow editing or deleting einvoice or EWB-generated documents disabled"
                If LogEntryFound("ENABLED EINV EWB") = True Then SQLQuery = "insert into " + DATABASE + ".logs (trnasid,userid,username,actiondt,actdttime,actiontype,reason,docdt,pcname,coid,coname,menuname,parentmenu) values (@trnasid,@userid,@username,@actiondt,@actdttime,@actiontype,@reason,@docdt,@pcname,@coid,@coname,@menuname,@parentmenu); commit;"
            End If

            ' An empty query means no state change, so no log row is built.
            If SQLQuery.Trim.Length > 0 Then
                trnasid = Services.GetMaxNo(DATABASE + ".logs", "trnasid", "", CONN)
                username = Services.EntryExist("usermster", "uname", "uid", user_id, CONN)
                ' actiondt uses year-first date format, while actdttime uses day-first format with
                ' a 12-hour clock. actiondt is also sent as docdt.
                actiondt = Now.ToString("yyyy/MM/dd")
                actdttime = Now.ToString("dd/MM/yyyy hh:mm:ss tt")

                Using eCmde As New MySqlCommand(SQLQuery, CONN)
                    ' The command timeout reuses the connection's timeout value.
                    eCmde.CommandTimeout = CONN.ConnectionTimeout
                    eCmde.Parameters.AddWithValue("@trnasid", trnasid)
                    eCmde.Parameters.AddWithValue("@userid", user_id)
                    eCmde.Parameters.AddWithValue("@username", username)
                    eCmde.Parameters.AddWithValue("@actiondt", actiondt)
                    eCmde.Parameters.AddWithValue("@actdttime", actdttime)
                    eCmde.Parameters.AddWithValue("@actiontype", actiontype)
                    eCmde.Parameters.AddWithValue("@reason", reason)
                    eCmde.Parameters.AddWithValue("@docdt", actiondt)
                    eCmde.Parameters.AddWithValue("@pcname", My.Computer.Name.ToUpper.Trim)
                    eCmde.Parameters.AddWithValue("@coid", COMPANYID)
                    eCmde.Parameters.AddWithValue("@coname", coname)
                    eCmde.Parameters.AddWithValue("@menuname", "APP SETTINGS [F7]")
                    eCmde.Parameters.AddWithValue("@parentmenu", "OPTIONS")
                    eCmde.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "WriteActionLog")
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks only at the newest e-invoice lock entry for the company, ordered by trnasid. Returns
    ''' True when its actiontype equals the argument, and False when no entry exists.
    ''' </summary>
    Private Function LogEntryFound(actiontype As String) As Boolean
        Dim RetVal As Boolean = False
        Dim dt As New DataTable
        Dim SQLQuery As String = ""

        Try
            SQLQuery = "select actiontype from " + DATABASE + ".logs where (coid=" & COMPANYID.ToString & ") and (actiontype in ('ENABLED EINV EWB','DISABLED EINV EWB')) order by trnasid desc limit 1;"
            dt = Services.ExecuteQuery(SQLQuery, CONN).Tables(0)
            RetVal = If(dt.Rows.Count > 0 AndAlso dt.Rows(0)("actiontype").ToString = actiontype, True, False)
        Catch ex As Exception
            Exceptions(ex.Message, "LogEntryFound")
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Returns a quoted SQL literal ready to concatenate into the INSERT. Booleans give '1' or '0'.
    ''' Other values take their display text, cut to fldSize characters when that is positive, with
    ''' apostrophes replaced by backticks, then escaped. With fldSize 5, "O'Brien" becomes 'O`Bri'.
    ''' </summary>
    Private Function GetValue(mRow As Integer) As String
        Dim RetVal As String = ""
        Try
            With flx_trns
                Select Case .GetDataDisplay(mRow, grdcol_trns.type).ToUpper
                    Case "BOO"
                        If .GetCellCheck(mRow, grdcol_trns.value) = CheckEnum.Checked Then
                            RetVal = "'1'"
                        Else
                            RetVal = "'0'"
                        End If
                    Case Else
                        RetVal = "'" + MySqlHelper.EscapeString(If(Val(.GetDataDisplay(mRow, grdcol_trns.fldSize)) > 0, Mid(.GetDataDisplay(mRow, grdcol_trns.value), 1, Val(.GetDataDisplay(mRow, grdcol_trns.fldSize))), .GetDataDisplay(mRow, grdcol_trns.value)).Replace("'", "`")) + "'"
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetValue")
        Finally
        End Try

        Return RetVal
    End Function

    Private Sub tp_msg_Paint(sender As Object, e As PaintEventArgs) Handles tp_msg.Paint
        e.Graphics.DrawLine(Pens.Silver, lbl_2.Left + lbl_2.Width + 2, lbl_2.Top + 8, sender.Width, lbl_2.Top + 8)
    End Sub

    Private Sub txt_em_oms_Enter(sender As Object, e As EventArgs) Handles txt_em_ims.Enter, txt_em_oms.Enter, txt_em_imp.Enter, txt_em_imp.Enter, txt_em_uname.Enter, txt_em_pass.Enter, txt_em_pass_re.Enter
        ' Selects the whole content on entry so typing replaces it.
        sender.selectall()
    End Sub

    Private Sub cmb_em_oms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles chk_enbl_email.KeyPress, chk_em_smpt_repo.KeyPress, txt_em_ims.KeyPress, txt_em_oms.KeyPress, txt_em_imp.KeyPress, txt_em_omp.KeyPress, chk_em_ssl.KeyPress, chk_em_dcredtls.KeyPress, cmb_em_oms.KeyPress
        ' Enter moves to the next control, as Tab does.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_em_name_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_em_uname.KeyPress, txt_em_pass.KeyPress, txt_em_pass_re.KeyPress, txt_em_ph.KeyPress, txt_em_co.KeyPress, txt_em_email.KeyPress, txt_em_name.KeyPress, chk_enbl_sms.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

#Region "Messagings"
    ''' <summary>
    ''' One entry per check in ValidateMsging. INSERVER and INPORT have no checks and always pass.
    ''' </summary>
    Private Enum MSG_FIELDS
        NAME
        EMAIL
        CONAME
        COPHONE
        INSERVER
        INPORT
        OUTSERVER
        OUTPORT
        USERNAME
        PASS
        REPASS
    End Enum

    ''' <summary>
    ''' Checks one messaging field. On failure it shows a warning, selects the email tab that holds
    ''' the field (0 for sender details, 1 for server and account) and focuses it. Exit Function
    ''' then leaves RetVal False.
    ''' </summary>
    Private Function ValidateMsging(ByVal pMsgField As MSG_FIELDS) As Boolean
        Dim RetVal As Boolean = False

        Try
            Select Case pMsgField
                Case MSG_FIELDS.NAME
                    If txt_em_name.Text.Trim.Length = 0 Then
                        MessageBox.Show("Sender Name can't be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(0).Selected = True : txt_em_name.Focus() : Exit Function
                    End If

                Case MSG_FIELDS.EMAIL
                    If txt_em_email.Text.Trim.Length = 0 Then
                        MessageBox.Show("Sender E-Mail address can't be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(0).Selected = True : txt_em_email.Focus() : Exit Function
                    Else
                        Dim ConErr As String = ""
                        ' Any failure detail comes back in ConErr and is added to the warning.
                        If Not GARRETRA.Messaging.Annals.ValidateEmail(txt_em_email.Text, False, ConErr, "", 25) Then
                            MessageBox.Show("Sender E-Mail address couldn't be validated." & vbNewLine & ConErr, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            tc_email.Tabs(0).Selected = True : txt_em_email.Focus() : Exit Function
                        End If
                    End If
                Case MSG_FIELDS.CONAME
                    If txt_em_co.Text.Trim.Length = 0 Then
                        MessageBox.Show("Sender Company Name can't be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(0).Selected = True : txt_em_co.Focus() : Exit Function
                    End If
                Case MSG_FIELDS.COPHONE
                    If txt_em_ph.Text.Trim.Length = 0 Then
                        MessageBox.Show("Sender Company Phone can't be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(0).Selected = True : txt_em_ph.Focus() : Exit Function
                    End If

                Case MSG_FIELDS.INSERVER

                Case MSG_FIELDS.INPORT

                Case MSG_FIELDS.OUTSERVER
                    If txt_em_oms.Text.Trim.Length = 0 Then
                        MessageBox.Show("Outgoing mail server (SMTP) not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(1).Selected = True : txt_em_oms.Focus() : Exit Function
                    End If

                Case MSG_FIELDS.OUTPORT
                    ' Val of an empty or non-numeric port gives 0, which fails.
                    If Val(txt_em_omp.Text) = 0 Then
                        MessageBox.Show("Outgoing mail server (SMTP) port not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(1).Selected = True : txt_em_omp.Focus() : Exit Function
                    End If

                Case MSG_FIELDS.USERNAME
                    If txt_em_uname.Text.Trim.Length = 0 Then
                        MessageBox.Show("User name can't be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(1).Selected = True : txt_em_uname.Focus() : Exit Function
                    End If

                Case MSG_FIELDS.PASS
                    If txt_em_pass.Text.Trim.Length = 0 Then
                        MessageBox.Show("User password can't be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(1).Selected = True : txt_em_pass.Focus() : Exit Function
                    End If

                Case MSG_FIELDS.REPASS
                    ' The comparison is exact and untrimmed, while the save trims the password. A
                    ' mismatch returns focus to the first password box.
                    If txt_em_pass_re.Text <> txt_em_pass.Text Then
                        MessageBox.Show("User password  could't match with re-typed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        tc_email.Tabs(1).Selected = True : txt_em_pass.Focus() : Exit Function
                    End If
            End Select

            RetVal = True
        Catch ex As Exception
            RetVal = False
            Exceptions(ex.Message, "ValidateMsging")
        End Try

        Return RetVal
    End Function

    Private Sub chk_enbl_email_CheckedChanged(sender As Object, e As EventArgs) Handles chk_enbl_email.CheckedChanged
        ' Enables the email settings only while email is on. Every toggle clears the bill mailing
        ' tick, so it must be ticked again after enabling email.
        tc_email.Enabled = chk_enbl_email.Checked
        chk_emailbill.Enabled = chk_enbl_email.Checked
        chk_emailbill.Checked = False
    End Sub

    Private Sub btn_em_test_Click(sender As Object, e As EventArgs) Handles btn_em_test.Click
        Dim Msg As String = ""

        Try
            ' Checks the server and account fields in order, stopping at the first failure, then
            ' tries the account with the entered user, server and port.
            If ValidateMsging(MSG_FIELDS.OUTSERVER) Then
                If ValidateMsging(MSG_FIELDS.OUTPORT) Then
                    If ValidateMsging(MSG_FIELDS.USERNAME) Then
                        If ValidateMsging(MSG_FIELDS.PASS) Then
                            If ValidateMsging(MSG_FIELDS.REPASS) Then
                                If GARRETRA.Messaging.Annals.ValidateEmail(txt_em_uname.Text, True, Msg, txt_em_oms.Text, txt_em_omp.Text) Then
                                    MessageBox.Show("Account has been validated.", My.Application.Info.Title + " - Messaging", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    ' A failure with no message text shows nothing.
                                    If Msg.Trim.Length > 0 Then
                                        MessageBox.Show(Msg, My.Application.Info.Title + " - Messaging", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "Test Account")

        End Try

    End Sub

    ''' <summary>
    ''' With email enabled, all fields are validated first in page order, and the first failure
    ''' stops the save. With email off, the row is saved with whatever the fields hold.
    ''' </summary>
    Private Function SaveMessaging() As Boolean
        Dim RetVal As Boolean = False

        If chk_enbl_email.Checked = True Then
            If ValidateMsging(MSG_FIELDS.NAME) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.EMAIL) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.CONAME) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.COPHONE) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.OUTSERVER) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.OUTPORT) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.INSERVER) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.INPORT) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.USERNAME) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.PASS) = False Then Exit Function
            If ValidateMsging(MSG_FIELDS.REPASS) = False Then Exit Function
        End If

        Dim ECmde As MySqlCommand = Nothing
        Dim ETrans As MySqlTransaction = Nothing

        Dim SQLQuery As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            ECmde = CONN.CreateCommand
            ' The delete and insert share one transaction, so a failed insert rolls back the
            ' delete and the previous row survives.
            ETrans = CONN.BeginTransaction

            SQLQuery = "DELETE FROM MESSAGING WHERE COID=" & COMPANYID & ";"
            ECmde.Transaction = ETrans
            ECmde.CommandTimeout = CONN.ConnectionTimeout
            ECmde.CommandText = SQLQuery
            ECmde.ExecuteNonQuery()

            ECmde.CommandTimeout = CONN.ConnectionTimeout
            ' The same command object is reused for the stored procedure. Its parameter names
            ' follow the procedure's p-prefixed arguments.
            ECmde.CommandType = CommandType.StoredProcedure
            ECmde.CommandText = "Insert_messaging"

            ECmde.Transaction = ETrans

            With ECmde
                .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("MESSAGING", "TrnasID", "", CONN))
                .Parameters.AddWithValue("pyrname", txt_em_name.Text.Trim)
                .Parameters.AddWithValue("pemail", txt_em_email.Text.Trim)
                .Parameters.AddWithValue("pinmailserver", txt_em_ims.Text.Trim)
                .Parameters.AddWithValue("pinmsport", txt_em_imp.Text)
                .Parameters.AddWithValue("poutmailserver", txt_em_oms.Text.Trim)
                .Parameters.AddWithValue("poutmsport", txt_em_omp.Text)
                .Parameters.AddWithValue("pusername", txt_em_uname.Text.Trim)
                ' The password is saved trimmed.
                .Parameters.AddWithValue("ppassw", txt_em_pass.Text.Trim)
                .Parameters.AddWithValue("pelssl", IIf(chk_em_ssl.Checked = True, "1", "0"))
                .Parameters.AddWithValue("pdefcredntial", IIf(chk_em_dcredtls.Checked = True, "1", "0"))
                .Parameters.AddWithValue("pcoid", COMPANYID)
                .Parameters.AddWithValue("pconame", txt_em_co.Text.Trim)
                .Parameters.AddWithValue("pcophone", txt_em_ph.Text.Trim)
                .Parameters.AddWithValue("pemailenbl", IIf(chk_enbl_email.Checked = True, "1", "0"))
                .Parameters.AddWithValue("pSMTPRescheck", IIf(chk_em_smpt_repo.Checked = True, "1", "0"))
                .Parameters.AddWithValue("psmsenbl", IIf(chk_enbl_sms.Checked = True, "1", "0"))
                .Parameters.AddWithValue("poutmstype", cmb_em_oms.Text)
                .Parameters.AddWithValue("pbillmailing", IIf(chk_emailbill.Checked = True, "1", "0"))

                .ExecuteNonQuery()
            End With

            ETrans.Commit()
            RetVal = True

        Catch ex As Exception
            RetVal = False
            ' Undoes the delete when any step after BeginTransaction fails.
            If Not IsNothing(ETrans) Then ETrans.Rollback()
            Exceptions(ex.Message, "SaveMessaging")
        Finally
            ' The cursor is restored and the command released whether or not the save succeeded.
            If Not IsNothing(ECmde) Then ECmde.Dispose()
            Me.Cursor = Cursors.Default
        End Try

        Return RetVal
    End Function

#End Region
#End Region

End Class
