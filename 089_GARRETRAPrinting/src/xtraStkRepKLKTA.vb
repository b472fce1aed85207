' Builds a month-by-month stock movement report for each product on an MDI child form, shows it in
' a C1FlexGrid with a one-row footer grid, and passes a flat copy to the printing library for
' preview. xShow fills the company, product and date filters. BTN_LOAD runs GenerateReport, which
' calls a stored procedure, then SetData to lay out matching grid and DataTable columns. It then
' calls WriteToGrid to add a header, the monthly detail rows and a total row for each item group,
' and SetReportTotal to fill the footer. SetDetail works out every opening after the first month,
' and every closing, from a running balance, and writes the same values into _PRINTDATA. One MySQL
' connection, opened in the constructor, serves every database call until CloseMe closes it.
Imports GARRETRA.Common
Imports GARRETRA.Validators

Imports MySql.Data.MySqlClient

Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI

Imports C1.Win.C1FlexGrid

Imports GARRETRA.Printer

''' <summary>
''' The form must be created with New and then shown through xShow, which sets the company and user
''' ids that every query and the printer use.
''' </summary>
Public Class xtraStkRepKLKTA

    Private _SERVICES As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in New and kept open for the form's lifetime; InitializeCtrls, GenerateReport
    ''' and GeneratePreview all use it, and CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _CMN As comfunc
    Private _CMNCTRLBND As ControlBindings
    ''' <summary>
    ''' Set only in xShow, so nothing that reads the company or user id may run before it.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _VALIDATOR As verify
    Private _USERID As Integer
    Private _REPORTTBLE As New DataTable
    ''' <summary>
    ''' Running stock balance of the item being written; WriteToGrid zeroes it before each item, so
    ''' balances never carry from one item to the next.
    ''' </summary>
    Private _CL_BAL As Double
    Private _CL_AMT As Double
    ''' <summary>
    ''' Holds one flat row per detail month, with no header or total rows, plus OPENING and CLOSING
    ''' columns; SetData rebuilds its schema on each load and GeneratePreview hands it to the
    ''' printer.
    ''' </summary>
    Private _PRINTDATA As New DataTable("MONTHITEMSTOK")
    Private _Printer As GARRETRA.Printer.Printer

    ''' <summary>
    ''' Takes the database name to build the fetch service, whose connection string is used to open
    ''' _CONN.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        MyBase.New()
        InitializeComponent()

        _SERVICES = New RaldaDor.Services.Fetch(databasename)
        _CMN = New comfunc
        _CMNCTRLBND = New ControlBindings
        _VALIDATOR = New verify

        _CONN = New MySqlConnection(_SERVICES.GetConnectionString)

        Try

            ' On failure the message names the stage, and CloseMe disposes the form at once.
            _CONN.Open()

        Catch ex As Exception

            XtraMessageBox.Show("[Connection Open]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

            CloseMe()

        End Try

    End Sub ' New

    ''' <summary>
    ''' Must run after New; it resets the closing totals and shows the form only when
    ''' InitializeCtrls succeeds, otherwise it disposes it.
    ''' </summary>
    Public Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal COMPANYID As Integer, ByVal USERID As Integer)

        MdiParent = parant
        Text = "Product Stock Report - Monthwise"
        _COMPANYID = COMPANYID
        _USERID = USERID
        _CL_AMT = 0
        _CL_BAL = 0

        If InitializeCtrls() = True Then

            Me.Show()

        Else

            CloseMe()

        End If

    End Sub ' xShow

    ''' <summary>
    ''' Returns True only if every setup step ran; any exception is shown and leaves the result
    ''' False, which makes xShow close the form.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean

        InitializeCtrls = False

        Try

            With TABCTRL

                .TabStop = False
                .SelectedTabPageIndex = 0

            End With

            With FLX_TOTL
                ' Both grids start empty; SetData later builds their columns and the fixed caption
                ' row.
                .Rows.Count = 0
            End With

            With FLX_MONTH
                .Rows.Count = 0
            End With

            ' Index 0 means whole units (format "0") in SetData and SetReportTotal, and any other
            ' index means three decimals; the index itself also goes to the stored procedure as
            ' pSTKONPCS.
            CMB_STKON.SelectedIndex = 0

            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[False]
            ' With the headers hidden, moving between tab 0 (grids) and tab 1 (print preview) is
            ' done only in code: GeneratePreview moves forward and BTN_BACK goes back.
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]

            ' The date range defaults to the company period start and end that _VALIDATOR reads
            ' over _CONN.
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")

            ' Fills the checked company and product lists; their EditValue later feeds GetWhere
            ' and the printer.
            _CMNCTRLBND.SetCompanyCheckedCmbList(CMB_COMPANY, _COMPANYID, _CONN, _USERID, "", False, True, "")
            _CMNCTRLBND.SetItemCheckedCmbList(CMB_PRODUCT, _CONN, "")

            InitializeCtrls = True

        Catch ex As Exception

            InitializeCtrls = False
            XtraMessageBox.Show("[InitializeCtrls]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function ' InitializeCtrls

    ''' <summary>
    ''' Shared clean-up for a failed constructor, a failed xShow and FormClosing. Errors during
    ''' disposal are swallowed, but the Finally block still closes _CONN when it exists and is not
    ''' already closed.
    ''' </summary>
    Private Sub CloseMe()

        Try

            _Printer = Nothing
            _VALIDATOR = Nothing
            _SERVICES = Nothing
            _CMN = Nothing
            _CMNCTRLBND = Nothing
            ' Both tables are created with the form, so they exist even when the connection never
            ' opened.
            _REPORTTBLE.Dispose()
            _PRINTDATA.Dispose()

            Me.Dispose(True)

            GC.SuppressFinalize(Me)

        Catch ex As Exception

            ' do nothing

        Finally

            If Not IsNothing(_CONN) Then

                If _CONN.State <> ConnectionState.Closed Then

                    _CONN.Close()

                End If

            End If

        End Try

    End Sub ' CloseMe

    ''' <summary>
    ''' Closing the form runs the same clean-up as a failed start, including closing the connection.
    ''' </summary>
    Private Sub xtraStkRepKLKTA_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts only on the preview tab: it returns to the filter and grid page and puts the focus on
    ''' the start date.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click

        If TABCTRL.SelectedTabPageIndex = 1 Then

            TABCTRL.SelectedTabPageIndex = 0

            TXT_DT_FROM.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Shows a wait cursor for the whole load; the focus moves to the month grid only when
    ''' GenerateReport reports success.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click

        Cursor = Cursors.WaitCursor

        If GenerateReport() = True Then

            FLX_MONTH.Select()
            FLX_MONTH.Focus()

        End If


        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns True only when the procedure returns rows and both SetData and WriteToGrid succeed;
    ''' SetReportTotal runs only then. Any exception, including one rethrown from SetDetail, is
    ''' shown here and leaves the result False.
    ''' </summary>
    Private Function GenerateReport() As Boolean

        GenerateReport = False

        Dim DA_TBLE As New DataTable
        ' The company period start is read again on each load rather than taken from the date
        ' pickers, so pCOFRMDT stays fixed while pFROMDT and pTODATE follow the user's range.
        Dim CO_FRM_DT As Date = _VALIDATOR.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
        ' Display text for the period in the form "dd/MM/yyyy to dd/MM/yyyy", built from both
        ' pickers and sent as pREP_PERIOD.
        Dim REP_PERIOD As String = Date.Parse(TXT_DT_FROM.Text).ToString("dd/MM/yyyy") & " to " & Date.Parse(TXT_DT_TO.Text).ToString("dd/MM/yyyy")
        ' Built before Try; GetWhere handles its own errors and returns an empty filter on
        ' failure.
        Dim WHERE As String = GetWhere()

        Try

            ' All action buttons are disabled while the query runs, so a second load or a preview
            ' cannot start over a half-built grid; the Finally block enables them again on every
            ' path.
            BTN_LOAD.Enabled = False
            BTN_PREVIEW.Enabled = False
            BTN_BACK.Enabled = False
            BTN_SHW_DTILS.Enabled = False

            FLX_MONTH.Select()
            FLX_MONTH.Focus()

            ' Repaints the disabled buttons before the blocking database call.
            Refresh()

            Using da As New MySqlDataAdapter("REP_STOK_MTHWISE_KOL", _CONN)

                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.CommandType = CommandType.StoredProcedure

                ' Procedure dates go as yyyy/MM/dd strings while REP_PERIOD is day-first;
                ' Date.Parse reads the picker text in the current culture.
                da.SelectCommand.Parameters.AddWithValue("pCOFRMDT", CO_FRM_DT.ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("pFROMDT", Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd"))
                da.SelectCommand.Parameters.AddWithValue("pTODATE", Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd"))
                ' Carries the text fragment from GetWhere, which is empty when no company or
                ' product is chosen.
                da.SelectCommand.Parameters.AddWithValue("pWHERE", WHERE)
                da.SelectCommand.Parameters.AddWithValue("pREP_PERIOD", REP_PERIOD)
                da.SelectCommand.Parameters.AddWithValue("pSTKONPCS", CMB_STKON.SelectedIndex)

                da.Fill(DA_TBLE)

            End Using

            ' An empty result only shows a warning; the grids keep whatever the previous load put
            ' in them.
            If DA_TBLE.Rows.Count > 0 Then

                If SetData(DA_TBLE) = True Then

                    GenerateReport = WriteToGrid(DA_TBLE)
                    If GenerateReport = True Then SetReportTotal()

                End If

            Else

                XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)


            End If

        Catch ex As Exception

            GenerateReport = False
            XtraMessageBox.Show("[GenerateReport]" & Microsoft.VisualBasic.vbNewLine &
                                               ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' The fetched table can be disposed here because WriteToGrid has already copied every
            ' value into the grid and _PRINTDATA.
            DA_TBLE.Dispose()
            BTN_LOAD.Enabled = True
            BTN_PREVIEW.Enabled = True
            BTN_BACK.Enabled = True
            BTN_SHW_DTILS.Enabled = True

            Refresh()

        End Try

    End Function ' GenerateReport

    ''' <summary>
    ''' Rebuilds the layout from the result set's columns: one grid column per returned column, in
    ''' the same order, and a typed column in _REPORTTBLE and _PRINTDATA for each recognised name.
    ''' Quantity columns use COL_FORMAT, amount columns two decimals, and header and helper text
    ''' columns are hidden.
    ''' </summary>
    Private Function SetData(ByVal daTble As DataTable) As Boolean

        SetData = False

        Dim iColIndex As Integer = 0
        Dim iColWidth As Integer = 0
        ' SetDetail and both totals read values back from the display text, so this format also
        ' sets the precision they add up.
        Dim COL_FORMAT As String = CStr(IIf(CMB_STKON.SelectedIndex = 0, "0", "0.000"))

        Try

            ' Reset drops both rows and columns, so the schema left by the previous load cannot
            ' clash with the new one.
            _REPORTTBLE.Reset()
            _PRINTDATA.Reset()

            FLX_TOTL.AllowEditing = False

            With FLX_MONTH

                .Styles.Normal.Border.Color = _CMN.GetVisualGridBoarderColour
                .AllowSorting = AllowSortingEnum.None
                .AllowEditing = False
                ' One fixed row remains for captions; data rows are appended below it from index
                ' 1.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0

                ' Grid column order follows the result set exactly, and SetDetail walks the
                ' columns in this order. OP_VALUE must therefore come before the movement columns,
                ' and CL_VALUE after them, for the running balance to be right.
                For Each COL As DataColumn In daTble.Columns

                    iColIndex = .Cols.Add().Index
                    .Cols(iColIndex).Name = COL.ColumnName

                    ' Names match case-insensitively, but the table columns keep the returned
                    ' spelling; a returned column not listed here still gets a named grid column
                    ' but no _PRINTDATA column.
                    Select Case COL.ColumnName.ToUpper
                        Case "REP_PERIOD"
                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(String))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(String))
                            .Cols(iColIndex).Caption = COL.ColumnName
                            .Cols(iColIndex).Visible = False

                        Case "MONTH_HEADER"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(String))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(String))
                            .Cols(iColIndex).Caption = COL.ColumnName
                            .Cols(iColIndex).Visible = False

                        Case "ITEM_HEADER"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(String))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(String))
                            .Cols(iColIndex).Caption = COL.ColumnName
                            .Cols(iColIndex).Visible = False

                        Case "MTH_VAL"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(String))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(String))
                            .Cols(iColIndex).Caption = COL.ColumnName
                            .Cols(iColIndex).Visible = False

                        Case "MONTHS"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(String))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(String))
                            ' The only visible text column; it later holds item names on header
                            ' rows, indented month labels on detail rows and TOTAL on total rows.
                            .Cols(iColIndex).Caption = COL.ColumnName

                        Case "ITEMNAME"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(String))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(String))
                            .Cols(iColIndex).Caption = COL.ColumnName
                            .Cols(iColIndex).Visible = False

                        Case "OP_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "OPENING"
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "OP_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "OP. AMT"
                            ' Hidden amount columns are still created, so SetDetail can copy their
                            ' values into _PRINTDATA.
                            .Cols(iColIndex).Visible = False
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                        Case "PU_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "PURCHASE"
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "PU_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "PU. AMT"
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                        Case "SA_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "SALES"
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "SA_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "SA. AMT"
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                        Case "PR_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "PU. RETRN"
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "PR_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "PR. AMT"
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                        Case "SR_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "SA.RETRN"
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "SR_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "SR. AMT"
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                        Case "JO_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "JOB ISSUE"
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "JO_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "JOB. AMT"
                            .Cols(iColIndex).Visible = False
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                        Case "JI_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "JOB RECD."
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "JI_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "JOB AMT"
                            .Cols(iColIndex).Visible = False
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                        Case "CL_VALUE"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "CLOSING"
                            .Cols(iColIndex).Width = 80
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = COL_FORMAT

                        Case "CL_AMT"

                            _REPORTTBLE.Columns.Add(COL.ColumnName, GetType(Double))
                            _PRINTDATA.Columns.Add(COL.ColumnName, GetType(Double))
                            .Cols(iColIndex).Caption = "CL. AMT"
                            .Cols(iColIndex).Visible = False
                            .Cols(iColIndex).Width = 90
                            .Cols(iColIndex).DataType = GetType(Double)
                            .Cols(iColIndex).Format = "0.00"

                    End Select

                Next

                ' Print-only columns that default to 0; SetDetail fills OPENING only on an item's
                ' first month and CLOSING only on its last, so each holds one non-zero value per
                ' item.
                _PRINTDATA.Columns.Add("OPENING", GetType(Double)).DefaultValue = 0
                _PRINTDATA.Columns.Add("CLOSING", GetType(Double)).DefaultValue = 0
                ' Last grid column; it tags each row as H for header, D for detail or T for item
                ' total, and SetReportTotal sums only T rows.
                iColIndex = .Cols.Add().Index
                .Cols(iColIndex).Caption = "ETYPE"
                .Cols(iColIndex).Name = "ETYPE"
                .Cols(iColIndex).Visible = False

                ' The footer grid copies the column count, visibility, width, name, type and
                ' format of the main grid, so each total sits under its column.
                FLX_TOTL.Rows.Count = 1
                FLX_TOTL.Rows.Fixed = 0
                FLX_TOTL.Cols.Count = .Cols.Count

                ' iColWidth adds up the widths of the visible columns other than MONTHS.
                For ri As Integer = 0 To .Cols.Count - 1

                    If .Cols(ri).Visible = True Then
                        If .Cols(ri).Name.ToUpper <> "MONTHS" Then
                            iColWidth += .Cols(ri).Width
                        End If
                    End If

                    FLX_TOTL.Cols(ri).Visible = .Cols(ri).Visible
                    FLX_TOTL.Cols(ri).Width = .Cols(ri).Width
                    FLX_TOTL.Cols(ri).Name = .Cols(ri).Name
                    FLX_TOTL.Cols(ri).DataType = .Cols(ri).DataType
                    FLX_TOTL.Cols(ri).Format = .Cols(ri).Format

                Next

                ' MONTHS takes the space that is left, less 20. Example: with all listed columns
                ' returned, the visible ones are eight quantity columns at 80 and four amount
                ' columns at 90, 1000 in all, so a grid 1200 wide gives MONTHS a width of 180.
                .Cols("MONTHS").Width = .Width - iColWidth - 20

                FLX_TOTL.Cols("MONTHS").Width = .Cols("MONTHS").Width

            End With

            SetData = True

        Catch ex As Exception

            SetData = False
            XtraMessageBox.Show("[SetData]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function ' SetData

    ''' <summary>
    ''' Builds the text passed as pWHERE. Each clause starts with "and" and ends with a space, so
    ''' either clause can appear alone or both together, and an empty combo adds nothing. EditValue
    ''' is inserted as the IN list as it stands; if it gives 3, 7 the company clause reads "and
    ''' (btrans.companyid in (3, 7)) ".
    ''' </summary>
    Private Function GetWhere() As String

        GetWhere = ""

        Try

            If CMB_COMPANY.Text.Trim.Length > 0 Then

                GetWhere = GetWhere & "and (btrans.companyid in (" & CMB_COMPANY.EditValue & ")) "

            End If

            If CMB_PRODUCT.Text.Trim.Length > 0 Then

                GetWhere = GetWhere & "and (btrans.itemcode in (" & CMB_PRODUCT.EditValue & ")) "

            End If

        Catch ex As Exception

            ' On error the filter is empty, so the report then runs with no company or product
            ' restriction.
            GetWhere = ""
            XtraMessageBox.Show("[GetWhere]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function ' GetWhere

    ''' <summary>
    ''' Groups the detail rows by item_header: it sorts, takes the distinct values and writes a
    ''' header row for each, then SetDetail adds the months and a total row. Painting is held until
    ''' the whole grid is written, and EndUpdate runs in Finally so the grid repaints even after an
    ''' error.
    ''' </summary>
    Private Function WriteToGrid(ByVal daTble As DataTable) As Boolean

        WriteToGrid = False

        Dim iMainRowIndex As Integer = 0
        Dim iDeltaTb As New DataTable
        Dim MonthItemDta As DataRow()

        Try

            FLX_MONTH.BeginUpdate()

            daTble.DefaultView.Sort = "item_header"
            ' ToTable(True, ...) returns the distinct item_header values in the view's sort order,
            ' which sets the order of the items in the grid.
            iDeltaTb = daTble.DefaultView.ToTable(True, "item_header")

            For Each daRW As DataRow In iDeltaTb.Rows

                ' A header whose part before the first underscore is blank, such as "_5" or a null
                ' value, is skipped together with all its rows.
                If daRW("item_header").ToString.Split("_"c)(0).Trim.Length > 0 Then

                    iMainRowIndex = SetItemHeader(CStr(daRW("item_header")))
                    ' Balances restart at zero for each item; SetDetail then seeds _CL_BAL with
                    ' the item's first opening.
                    _CL_BAL = 0
                    _CL_AMT = 0

                    ' Single quotes are doubled so the value can sit inside the Select filter
                    ' string without ending it.
                    MonthItemDta = daTble.Select("item_header='" & CStr(daRW("item_header")).Replace("'", "''") & "'")

                    If MonthItemDta.Length > 0 Then

                        SetDetail(MonthItemDta, iMainRowIndex)

                    End If

                End If

            Next

            WriteToGrid = True

        Catch ex As Exception

            WriteToGrid = False
            ' Clears the partly built print rows so no partial data goes to the printer; the grid
            ' keeps the rows already written.
            _PRINTDATA.Clear()
            XtraMessageBox.Show("[WriteToGrid]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            iDeltaTb.Dispose()
            MonthItemDta = Nothing
            FLX_MONTH.EndUpdate()

        End Try

    End Function ' WriteToGrid

    ''' <summary>
    ''' Appends a bold grey row showing the part of item_header before the first underscore,
    ''' uppercased, so "Rod_12" gives "ROD", and tags it H. Returns the new row index, which
    ''' SetDetail treats as the row just above the first month; on error it returns 0.
    ''' </summary>
    Private Function SetItemHeader(ByVal ItemName As String) As Integer

        SetItemHeader = 0

        Try

            ItemName = ItemName.Split("_"c)(0).ToUpper

            With FLX_MONTH

                SetItemHeader = .Rows.Add().Index
                .Item(SetItemHeader, "MONTHS") = ItemName
                .Item(SetItemHeader, "ETYPE") = "H"

                .GetCellRange(SetItemHeader, 0, SetItemHeader, .Cols.Count - 1).StyleNew.BackColor = Color.LightGray
                .GetCellRange(SetItemHeader, 0, SetItemHeader, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)

            End With


        Catch ex As Exception

            XtraMessageBox.Show("[SetItemHeader]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function ' SetItemHeader

    ''' <summary>
    ''' Appends a total row for detail rows StartRow to EndRow. OP_VALUE takes the first row's
    ''' opening and CL_VALUE the last row's closing, because stock levels do not add across months.
    ''' Movement quantities and the PU, SA, SR and PR amounts are summed; every other column,
    ''' including the hidden amounts and text columns, gets 0.
    ''' </summary>
    Private Function SetItemTotal(ByVal StartRow As Integer, ByVal EndRow As Integer) As Integer

        SetItemTotal = 0
        Dim SUMVAL As Double = 0

        Try

            With FLX_MONTH

                SetItemTotal = .Rows.Add().Index

                For C As Integer = 0 To .Cols.Count - 1

                    SUMVAL = 0

                    For R As Integer = StartRow To EndRow

                        Select Case .Cols(C).Name.ToUpper

                            Case "OP_VALUE"
                                ' Exit For leaves the row loop after the first pass, so only
                                ' StartRow's opening is used.
                                SUMVAL = Val(.GetDataDisplay(R, C))
                                Exit For

                            Case "CL_VALUE"
                                ' Reads EndRow directly and stops, whatever R is.
                                SUMVAL = Val(.GetDataDisplay(EndRow, C))
                                Exit For

                            Case "PU_VALUE", "SR_VALUE", "JI_VALUE", "SA_VALUE", "PR_VALUE", "JO_VALUE",
                                "PU_AMT", "SA_AMT", "SR_AMT", "PR_AMT"
                                ' Values come from display text through Val, so a blank cell
                                ' counts as 0. Example: purchase rows of 10, 0 and 5 give 15.
                                SUMVAL += Val(.GetDataDisplay(R, C))

                        End Select

                    Next R

                    If .Cols(C).Name.ToUpper = "MONTHS" Then
                        .Item(SetItemTotal, C) = "TOTAL"
                    Else
                        .Item(SetItemTotal, C) = SUMVAL
                    End If

                Next C

                ' Tagged T so SetReportTotal can find it among the grid rows.
                .Item(SetItemTotal, "ETYPE") = "T"
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Horizontal
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.Border.Color = Color.Black
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.BackColor = Color.LightGray
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)

            End With

        Catch ex As Exception

            XtraMessageBox.Show("[SetItemTotal]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function ' SetItemTotal

    ''' <summary>
    ''' Writes one grid row and one _PRINTDATA row for each month of an item, just below the header
    ''' at iRowIndex, then adds the item total. Openings after the first month, and every closing,
    ''' come from _CL_BAL and are not copied from the data. Errors are shown and rethrown, so
    ''' WriteToGrid stops and clears the print data.
    ''' </summary>
    Private Sub SetDetail(ByVal dtaRow() As DataRow, ByVal iRowIndex As Integer)

        Dim iRowIndex1 As Integer = iRowIndex
        Dim iStartIndex As Integer = 0
        Dim iEndIndex As Integer = 0
        Dim TM_DT_ROW As DataRow

        Try

            With FLX_MONTH

                ' Adds one row per month; because the header is the last row, the new rows follow
                ' it, and iRowIndex1 steps through them.
                .Rows.Add(dtaRow.Length)

                For i As Integer = 0 To dtaRow.Length - 1

                    iRowIndex1 += 1

                    ' iStartIndex is 0 only on the first pass, because row 0 is the fixed caption
                    ' row and no detail row can be 0, so it records the first month's row.
                    If iStartIndex = 0 Then
                        iStartIndex = iRowIndex1
                    End If

                    TM_DT_ROW = _PRINTDATA.NewRow

                    For ci As Integer = 0 To .Cols.Count - 1

                        Select Case .Cols(ci).Name.ToUpper

                            Case "MONTHS"
                                ' The grid label is indented two spaces under the item header;
                                ' _PRINTDATA keeps the plain month text.
                                .Item(iRowIndex1, .Cols(ci).Name) = Space(2) & dtaRow(i)(.Cols(ci).Name)
                                TM_DT_ROW(.Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)

                            Case "OP_VALUE"

                                ' Only the first month takes the returned opening, which also
                                ' seeds the balance and OPENING; later months show the carried
                                ' balance, with OPENING 0.
                                If i = 0 Then

                                    .Item(iRowIndex1, .Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)
                                    TM_DT_ROW(.Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)
                                    TM_DT_ROW("OPENING") = dtaRow(i)(.Cols(ci).Name)

                                    ' Adds the displayed value, so with the whole-unit format an
                                    ' opening of 12.6 counts as 13.
                                    _CL_BAL += Val(.GetDataDisplay(iRowIndex1, ci))

                                Else

                                    .Item(iRowIndex1, .Cols(ci).Name) = _CL_BAL
                                    TM_DT_ROW("OPENING") = 0
                                    TM_DT_ROW(.Cols(ci).Name) = _CL_BAL

                                End If

                            ' Purchases, sales returns and job receipts raise the balance; the
                            ' next case lowers it for sales, purchase returns and job issues.
                            Case "PU_VALUE", "SR_VALUE", "JI_VALUE"

                                .Item(iRowIndex1, .Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)
                                TM_DT_ROW(.Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)

                                _CL_BAL += Val(.GetDataDisplay(iRowIndex1, ci))

                            Case "SA_VALUE", "PR_VALUE", "JO_VALUE"

                                .Item(iRowIndex1, .Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)
                                TM_DT_ROW(.Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)

                                _CL_BAL -= Val(.GetDataDisplay(iRowIndex1, ci))

                            ' The closing is the balance after every column to its left. Example:
                            ' opening 100, purchase 20, sales 30, sales return 5 and the rest 0
                            ' give a closing of 95, and the next month opens at 95.
                            Case "CL_VALUE"

                                .Item(iRowIndex1, .Cols(ci).Name) = _CL_BAL
                                TM_DT_ROW(.Cols(ci).Name) = _CL_BAL

                                ' Only the item's last month carries a non-zero CLOSING in
                                ' _PRINTDATA.
                                If i = dtaRow.Length - 1 Then
                                    TM_DT_ROW("CLOSING") = _CL_BAL
                                Else
                                    TM_DT_ROW("CLOSING") = 0
                                End If

                            ' ETYPE is written to the grid only; _PRINTDATA has no such column.
                            Case "ETYPE"

                                .Item(iRowIndex1, .Cols(ci).Name) = "D"

                            ' Hidden text columns and amounts are copied unchanged to both
                            ' targets, so each one needs a matching _PRINTDATA column from
                            ' SetData.
                            Case Else
                                .Item(iRowIndex1, .Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)
                                TM_DT_ROW(.Cols(ci).Name) = dtaRow(i)(.Cols(ci).Name)

                        End Select

                    Next

                    _PRINTDATA.Rows.Add(TM_DT_ROW)

                Next

                ' The total covers exactly the rows written in this call.
                iEndIndex = iRowIndex1

                SetItemTotal(iStartIndex, iEndIndex)

            End With

        Catch ex As Exception

            XtraMessageBox.Show("[SetDetail]" & vbNewLine &
                    ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Rethrows after the message so the caller's Catch also runs.
            Throw

        Finally

            TM_DT_ROW = Nothing

        End Try

    End Sub ' SetDetail

    ''' <summary>
    ''' Fills the single footer row from the item total rows (ETYPE T) only, so detail rows are
    ''' never counted twice. Opening and closing here are sums across items; the movement columns
    ''' and four amount columns are summed too, and every other column gets 0.
    ''' </summary>
    Private Function SetReportTotal() As Integer

        SetReportTotal = 0

        Dim SUMVAL As Double = 0
        Dim XCSVAL As Double = 0
        Dim XJOBAL As Double = 0

        Try

            With FLX_MONTH

                For C As Integer = 0 To .Cols.Count - 1

                    SUMVAL = 0

                    For R As Integer = 0 To .Rows.Count - 1

                        ' The fixed caption row, header rows and detail rows never read as T, so
                        ' they are skipped.
                        If .GetDataDisplay(R, "ETYPE") = "T" Then

                            Select Case .Cols(C).Name.ToUpper

                                Case "OP_VALUE", "CL_VALUE"
                                    SUMVAL += Val(.GetDataDisplay(R, C))

                                Case "PU_VALUE", "SR_VALUE", "SA_VALUE", "PR_VALUE", "PU_AMT", "SA_AMT", "SR_AMT", "PR_AMT"
                                    SUMVAL += Val(.GetDataDisplay(R, C))

                                ' Job issue and job receipt totals are also kept apart; they are
                                ' added to only in their own columns, so they need no reset per
                                ' column.
                                Case "JO_VALUE"
                                    XCSVAL += Val(.GetDataDisplay(R, C))
                                    SUMVAL += Val(.GetDataDisplay(R, C))

                                Case "JI_VALUE"
                                    XJOBAL += Val(.GetDataDisplay(R, C))
                                    SUMVAL += Val(.GetDataDisplay(R, C))

                            End Select

                        End If

                    Next R

                    If .Cols(C).Name.ToUpper = "MONTHS" Then
                        FLX_TOTL.Item(0, C) = "REPORT TOTAL"
                    Else
                        FLX_TOTL.Item(0, C) = SUMVAL
                    End If

                Next C

                If CMB_STKON.SelectedIndex = 0 Then
                    ' Shows job issues minus job receipts in the chosen unit format. Example:
                    ' issues of 50 and 20 across two items, against receipts of 30, give 40.
                    TXT_JOBSTCK.Text = (XCSVAL - XJOBAL).ToString("0")
                Else
                    TXT_JOBSTCK.Text = (XCSVAL - XJOBAL).ToString("0.000")
                End If

                FLX_TOTL.GetCellRange(0, 0, 0, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)

            End With

        Catch ex As Exception

            XtraMessageBox.Show("[SetReportTotal]" & Microsoft.VisualBasic.vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function ' SetReportTotal

    ' print preview
    Private Sub GeneratePreview()

        ' Builds a printer from the current _PRINTDATA and layout choice and shows its preview on
        ' the hidden second tab.
        Try

            ' Runs only from the grid tab; on the preview tab the call does nothing.
            If TABCTRL.SelectedTabPageIndex = 0 Then

                ' A new printer object is built for each preview with the shared connection and
                ' company id, replacing any previous one.
                _Printer = New GARRETRA.Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.stockmonthwise_kolkata, 0, 0, _COMPANYID)

                ' Set Reports parameters
                _Printer.ReportEmailBody = " "
                _Printer.ReportEmailSubject = "Monthwise Item Stock"
                _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
                _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
                _Printer.ReportParamSelectedCompanies = CStr(CMB_COMPANY.EditValue)
                ' Hands over _PRINTDATA itself, so the preview shows whatever the last load wrote,
                ' or an empty table if no load has run or WriteToGrid failed.
                _Printer.ReportParamDataTable = _PRINTDATA

                ' Switches to the preview tab only when ReportPrint returns True.
                If _Printer.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.ToPreview, SASPREVIEW, True, 1) = True Then

                    TABCTRL.SelectedTabPageIndex = 1
                    SASPREVIEW.Focus()

                End If

            End If

        Catch ex As Exception

            XtraMessageBox.Show("[GeneratePrint]" & Microsoft.VisualBasic.vbNewLine &
 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Each shortcut acts only with its exact modifiers: F6 loads, Ctrl+Enter shows details, F5
    ''' previews and F9 closes, each one routed through its button's click.
    ''' </summary>
    Private Sub xtraStkRepKLKTA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then
            ' Load Stock
            BTN_LOAD.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Return Then
            ' Show Detail
            BTN_SHW_DTILS.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            ' Preview
            BTN_PREVIEW.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            ' Close
            BTN_CLOSE.PerformClick()
        End If

    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        GeneratePreview()
    End Sub

End Class
