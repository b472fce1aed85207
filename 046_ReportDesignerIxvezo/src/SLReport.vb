' Shows a tabular report in an MDI child form built on an Xceed grid, and keeps a second
' DataTable, oDosPrint, holding a copy of every row for text-mode printing and Excel export.
' Callers first declare columns with AddColumn and, optionally, groups. Then, for each output
' line, they call InsertRow and then Fields once per cell. Fields writes each value into the grid
' and into oDosPrint at the shared index nRowIndex, under an oDosPrint column named from the grid
' column's name, width, value kind and summary option. ShowReport and the oRptSettings button read
' stored widths, visibility, titles and positions from either the repdsg tables or the
' ReportSetting table and apply them to the grid. The search and navigation buttons work over the
' rows gathered in m_foundRows, and the print and export buttons pass the grid or oDosPrint on to
' FrmRptPrint1, the Xceed report dialog, Excel or an iTextSharp PDF.
Imports System.Linq
Imports FarPoint.CalcEngine
Imports System.IO
Imports System.Drawing.Printing

''' <summary>
''' The grid oGrid and the table oDosPrint share the row index nRowIndex. InsertRow adds a row to
''' each, and Fields, AutoLineFill and AutoWord then write at that index, so InsertRow has to run
''' before the Fields calls for the same line.
''' </summary>
Public Class SlReport

    ''' <summary>
    ''' Raised from oGrid_KeyDown on Ctrl+Enter. The event carries no arguments, so a handler reads
    ''' the current row's values through getRowValue.
    ''' </summary>
    Public Event ReportZoom()
    ''' <summary>
    ''' Raised from oGrid_KeyDown on Ctrl+S.
    ''' </summary>
    Public Event ReportSelectedZoom()

    ''' <summary>
    ''' Index of the line being filled. InsertRow sets it and AutoWord moves it on, and Fields and
    ''' AutoLineFill use it for both the grid and oDosPrint.
    ''' </summary>
    Public nRowIndex As Integer
    Public cRptCaption As String
    ''' <summary>
    ''' Also used as the window title in the Load handler, as the Xceed report title, and as the
    ''' second line of the Excel export.
    ''' </summary>
    Public cRptCaption2 As String = ""    '--- Caption as required to DataToPrinter. 
    Public cSqlString As String
    Public nSummaryOption As MIVOTOR.Class1.SummaryOption = 0
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Either the open connection passed to the constructor or one opened there. oRptSettings_Click
    ''' replaces it when it is not open, and FormClosed closes it if it is open.
    ''' </summary>
    Private conn As MySql.Data.MySqlClient.MySqlConnection
    Public cZoomFunction As String = ""
    ''' <summary>
    ''' A single Font object, assigned to every column by AddColumn and to every row by InsertRow.
    ''' </summary>
    Private pfont As Font = New Font("Courier New", 10.0)
    Private ds As New DataSet
    Private cTable As String
    ''' <summary>
    ''' Jagged array of {SQL field, caption} pairs appended by AddGroup. It is handed to
    ''' DirectReport as it stands by LoadReport.
    ''' </summary>
    Private aGroup As String()()
    ''' <summary>
    ''' One entry per AddColumn call, in call order: {column name, summary option, print type,
    ''' running suppress count, data type}, all held as strings. Summary reads element 1 back as an
    ''' Integer.
    ''' </summary>
    Private aColInfo As String()()
    ''' <summary>
    ''' Number of columns added through AddColumn. It is the next free index in aColInfo and the
    ''' bound of the search in Summary.
    ''' </summary>
    Public nTotCol As Integer
    Private nTotGroup As Integer = 0
    ''' <summary>
    ''' Added to the grid's footer rows only when InsertFooterRow is called.
    ''' </summary>
    Public SummaryRow As New Xceed.Grid.SummaryRow
    ''' <summary>
    ''' Shared by every instance, so the last form to run ApplyStyleSheet sets the value all of them
    ''' see here.
    ''' </summary>
    Public Shared GridStyleSheet As Xceed.Grid.StyleSheet
    Public cRptParamFrmName As String = ""
    ''' <summary>
    ''' Heights, GroupChar, PrintLineGrp1 and the two group print types are read in this class only
    ''' by DosRptPrint, which copies them to FrmRptPrint1.
    ''' </summary>
    Public Heights As Integer = 65
    Public GroupChar As Integer = 135
    Public PrintLineGrp1 As Boolean = True
    Public PrintGrp1Type As String = "B"
    Public PrintGrp2Type As String = "B"
    ''' <summary>
    ''' Upper-cased names passed to HideColumn. ShowReport hides these columns again after loading
    ''' settings, because stored settings can switch a column back to visible.
    ''' </summary>
    Private aHideColumn As New ArrayList()
    ''' <summary>
    ''' Recreated by ShowReport and by each oRptSettings click, so any state from an earlier
    ''' settings form is not carried over.
    ''' </summary>
    Public oReportSettings As fmrReportSettings
    Private lCondensePrint As Boolean = False
    ''' <summary>
    ''' Flat copy of the report for text printing and Excel. A data column is named
    ''' NAME_WIDTH_KIND_SUMMARY, for example "QTY_80_N_" followed by the summary option's number for
    ''' a numeric QTY cell 80 pixels wide. Marker columns such as BOLD, SubTot, BOLDVALUE,
    ''' Autolinefill, Autoword and Autoword2 have no underscore part, which is how dGridtoExcel
    ''' tells them apart from data columns.
    ''' </summary>
    Private oDosPrint As New DataTable
    Private aColumn As String()()
    ''' <summary>
    ''' SUPRESS makes SetColInfo raise the running suppress counter stored with each column.
    ''' </summary>
    Enum PRINTTYPE
        NONE = 0
        SUPRESS = 1
    End Enum

    ''' <summary>
    ''' NONE maps to the grid's General alignment in AddColumn.
    ''' </summary>
    Enum TEXTALIGN
        NONE = 0
        LEFT = 1
        RIGHT = 2
        CENTER = 3
    End Enum

    Dim lNo As Boolean = True
    ''' <summary>
    ''' Running count of columns added with PRINTTYPE.SUPRESS. Columns A (NONE), B (SUPRESS), C
    ''' (NONE) record 0, 1 and 1 in aColInfo element 3.
    ''' </summary>
    Dim nSupNo As Integer = 0
    Dim lNextSup As Boolean = True
    Private database As String
    ''' <summary>
    ''' The integer company id stored as a string. It is passed to FrmRptPrint1 together with the
    ''' database name.
    ''' </summary>
    Private nCompId As String
    ''' <summary>
    ''' Set once any column asks for a Sum, Count or Average summary, and never cleared.
    ''' </summary>
    Dim lListingTotal As Boolean = False
    ''' <summary>
    ''' Upper-cased field of the last group added by GroupText.
    ''' </summary>
    Dim cGrpField As String = ""
    Public dttable As DataTable
    ''' <summary>
    ''' Replaced in the constructor by a pattern with one zero per company decimal. AddColumn
    ''' compares numeric formats against it.
    ''' </summary>
    Private coDecimalFormat As String = "0.00"
    ''' <summary>
    ''' When it has rows, LoadSettings copies LetterHeader and LetterFooter from its first row into
    ''' the settings grid. DosRptPrint passes it to the printer form.
    ''' </summary>
    Public dtLetter As New DataTable
    Public lLetter As Boolean = False

    ''' <summary>
    ''' Sets up the grid, the fetch services and a database connection, then derives the decimal
    ''' format from the company's decimal count. It must finish before AddColumn, because AddColumn
    ''' depends on coDecimalFormat.
    ''' </summary>
    Public Sub New(ByVal databaseName As String, ByVal CompanyId As Integer, ByVal oConn As MySql.Data.MySqlClient.MySqlConnection)

        database = databaseName

        ' The license key is assigned before InitializeComponent creates the grid control.
        Xceed.Grid.Licenser.LicenseKey = "<XCEED-GRID-LICENSE-KEY>"
        InitializeComponent()
        nTotCol = 0
        cTable = "_XXX_"
        aHideColumn.Clear()
        Services = New RaldaDor.Services.Fetch(databaseName)
        ' A missing or closed connection is replaced by a new one opened from the service's
        ' connection string; an open one is reused.
        If oConn Is Nothing OrElse oConn.State = ConnectionState.Closed Then
            conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
            conn.Open()
        Else
            conn = oConn
        End If

        ' Space(n) gives n blanks, and each blank becomes a zero. With 3 company decimals this
        ' yields "0.000"; with 2 it yields "0.00".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(CompanyId, conn)), " ", "0")

        nCompId = CompanyId
    End Sub

    ''' <summary>
    ''' Binds the grid directly to a query result, bypassing AddColumn and Fields. Rows shown this
    ''' way are not copied into oDosPrint, so the text print and the Excel export do not include
    ''' them. OriginalRows keeps rows added after loading out of the view, and the grid is made
    ''' read-only.
    ''' </summary>
    Public Sub SetDataSource(ByVal oConnection As MIVOTOR.SLSqlConnection, ByVal strQuery As String)
        Dim obSource As New BindingSource()
        Dim cursor1 As MIVOTOR.sqlCursor
        cursor1 = oConnection.SqlCursor(strQuery)
        Dim xview As New DataView(cursor1.DataTable(), "", "", DataViewRowState.OriginalRows)
        obSource.DataSource = xview
        Me.oGrid.DataSource = obSource
        Me.oGrid.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Pair with EndInit around bulk column or row changes so the grid defers layout until all
    ''' changes are made; each BeginInit needs its matching EndInit.
    ''' </summary>
    Public Sub BeginInit()
        oGrid.BeginInit()
    End Sub

    Sub EndInit()
        oGrid.EndInit()
    End Sub

    ''' <summary>
    ''' Creates one grid column and records it in aColInfo under the index nTotCol, then increments
    ''' nTotCol. The column name and caption are upper-cased first, and Fields, HideColumn,
    ''' GroupText and getRowValue upper-case their arguments too, so callers may use any case.
    ''' </summary>
    Public Sub AddColumn(ByVal cColName As String, ByVal cCaption As String, ByVal xDataType As String, _
                         Optional ByVal nWidth As Integer = 0, _
                         Optional ByVal cFormat As String = "", _
                         Optional ByVal IsVisible As Boolean = True, _
                         Optional ByVal nSummOpt As MIVOTOR.Class1.SummaryOption = MIVOTOR.Class1.SummaryOption.None, _
                         Optional ByVal Alignment As TEXTALIGN = TEXTALIGN.NONE, _
                         Optional nPrintType As PRINTTYPE = PRINTTYPE.NONE)
        Dim col1 As Xceed.Grid.Column
        Dim nDeci As Integer = 0
        ' Counts the characters after the first dot of cFormat, so "#,##0.00" gives 2 and a format
        ' without a dot gives 0.
        Dim nPos As Integer = InStr(cFormat, ".")
        If nPos > 0 Then
            Dim cDeciStr As String = Strings.Right(cFormat, Len(cFormat) - nPos)
            nDeci = Len(cDeciStr)
        End If

        cColName = UCase(cColName)
        cCaption = UCase(cCaption)

        '* CREATE COLUMN 
        If xDataType = "N" Then
            ' A numeric column is Decimal only when its format ends with coDecimalFormat. With two
            ' company decimals, "#,##0.00" gives Decimal and "#,##0" gives Integer. A shorter
            ' format, including the empty default, gives Integer.
            If cFormat.EndsWith(coDecimalFormat) Then
                col1 = New Xceed.Grid.Column(cColName, GetType(Decimal))
            Else
                col1 = New Xceed.Grid.Column(cColName, GetType(Integer))
            End If

        ElseIf xDataType = "C" Then
            col1 = New Xceed.Grid.Column(cColName, GetType(String))
        ElseIf xDataType = "D" Then
            col1 = New Xceed.Grid.Column(cColName, GetType(DateTime))
        Else
            col1 = New Xceed.Grid.Column(cColName, GetType(String))
        End If

        '* FORMAT
        If Trim(cFormat) <> "" Then
            col1.FormatSpecifier = cFormat
        End If

        '* Alignment.
        If Alignment = TEXTALIGN.CENTER Then
            col1.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            col1.VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
        ElseIf Alignment = TEXTALIGN.LEFT Then
            col1.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Left
        ElseIf Alignment = TEXTALIGN.RIGHT Then
            col1.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Right
        Else
            col1.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.General
        End If

        '* WIDTH
        col1.Width = nWidth * 10
        col1.Font = pfont
        oGrid.Columns.Add(col1)
        If IsVisible = False Then
            col1.Visible = False
        End If

        '* COLUMN INFO ARRAY.
        SetColInfo(nTotCol, cColName, nSummOpt, nPrintType, xDataType)

        '* CAPTION.
        col1.Title = cCaption
        nTotCol += 1
    End Sub

    ''' <summary>
    ''' The column must already exist through AddColumn. The name is also kept so ShowReport can
    ''' hide the column again after loading settings.
    ''' </summary>
    Public Sub HideColumn(ByVal cColName As String)
        cColName = UCase(cColName)
        oGrid.Columns(cColName).Visible = False
        aHideColumn.Add(cColName)
    End Sub

    ''' <summary>
    ''' Grows aColInfo to nTotCol + 1 entries with ReDim Preserve, keeping earlier entries. The
    ''' parameter nTotCol hides the field of the same name, so the caller decides the slot.
    ''' </summary>
    Private Sub SetColInfo(ByVal nTotCol As Integer, ByVal cColName As String, ByVal nSummOpt As MIVOTOR.Class1.SummaryOption, ByVal nPrintType As PRINTTYPE, ByVal xDataType As String)
        ReDim Preserve aColInfo(nTotCol)
        If nPrintType = PRINTTYPE.SUPRESS Then
            nSupNo += 1
        Else
            nSupNo = nSupNo
        End If

        ' Any of the three summary kinds marks the report as needing a listing total; None leaves
        ' the flag unchanged.
        If nSummOpt = MIVOTOR.Class1.SummaryOption.Sum Then
            lListingTotal = True
        ElseIf nSummOpt = MIVOTOR.Class1.SummaryOption.Count Then
            lListingTotal = True
        ElseIf nSummOpt = MIVOTOR.Class1.SummaryOption.Average Then
            lListingTotal = True

        End If
        ' The enum values are stored as their numeric strings. Summary converts element 1 back to
        ' Integer when Fields builds oDosPrint column names.
        aColInfo(nTotCol) = New String() {cColName, nSummOpt, nPrintType, nSupNo, xDataType}

    End Sub

    ''' <summary>
    ''' Binds the grid to the table named by cTable in ds, which the constructor sets.
    ''' </summary>
    Public Sub LoadDataSet()
        oGrid.SetDataBinding(ds, cTable)
    End Sub
    ''' <summary>
    ''' Disposes the services and the form, and reports any failure in a message box. The Finally
    ''' block closes the connection if it is open, even when disposal threw.
    ''' </summary>
    Private Sub frmSLReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Services.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Closng Time Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub

    Private Sub SlReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F9 goes through oClose's Click handler, the same path as pressing the Close button.
        If e.KeyCode = Keys.F9 Then
            oClose.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Sets the title, applies the style sheet, adds one grid data row and applies stored settings.
    ''' Unlike InsertRow, this AddNew adds no matching row to oDosPrint.
    ''' </summary>
    Private Sub SlReport2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = cRptCaption2
        ApplyStyleSheet()
        Me.oGrid.DataRows.AddNew()
        UpdateReportSettings()
    End Sub

    ''' <summary>
    ''' Builds a fresh style sheet for the Courier-based look, stores it in the shared
    ''' GridStyleSheet and applies it to this grid.
    ''' </summary>
    Public Sub ApplyStyleSheet()

        '--- Start Style sheet
        Dim MyStyleSheet As New Xceed.Grid.StyleSheet()

        ' Set the default Grid style
        MyStyleSheet.Grid.BorderStyle = System.Windows.Forms.BorderStyle.None
        MyStyleSheet.Grid.BackColor = Color.White
        MyStyleSheet.Grid.ForeColor = Color.Black
        MyStyleSheet.Grid.Font = New Font("Courier new", 10.0)
        MyStyleSheet.Grid.SelectionBackColor = Color.LightGoldenrodYellow
        MyStyleSheet.Grid.SelectionForeColor = Color.Red
        MyStyleSheet.Grid.InactiveSelectionBackColor = Color.FromArgb(176, 183, 214)
        MyStyleSheet.Grid.InactiveSelectionForeColor = Color.Black
        MyStyleSheet.Grid.GridLineColor = Color.LightGray

        ' Set the default FixedFooter style
        MyStyleSheet.FixedFooter.ForeColor = Color.FromArgb(23, 40, 111)
        MyStyleSheet.FixedFooter.BackColor = Color.FromArgb(246, 246, 251)
        MyStyleSheet.FixedFooter.Font = New Font(MyStyleSheet.Grid.Font, FontStyle.Bold)

        ' Set the default FixedHeader style
        MyStyleSheet.FixedHeader.ForeColor = MyStyleSheet.FixedFooter.ForeColor
        MyStyleSheet.FixedHeader.BackColor = MyStyleSheet.FixedFooter.BackColor
        MyStyleSheet.FixedHeader.Font = MyStyleSheet.FixedFooter.Font

        ' Set default Grid Footer
        MyStyleSheet.GridFooter.BackColor = Color.FromArgb(246, 246, 251)
        ' Set default Grid Header (for Title)
        MyStyleSheet.GridHeader.BackColor = MyStyleSheet.GridFooter.BackColor

        ' Set the default ColumnManagerRow style
        MyStyleSheet.ColumnManagerRow.BackColor = Color.FromArgb(232, 233, 239)
        MyStyleSheet.ColumnManagerRow.ForeColor = Color.FromArgb(136, 53, 1)
        MyStyleSheet.ColumnManagerRow.Font = New Font(MyStyleSheet.Grid.Font, FontStyle.Bold)

        ' Set the default RowSelectorPane style
        MyStyleSheet.RowSelectorPane.BackColor = MyStyleSheet.ColumnManagerRow.BackColor

        ' Set the default GroupByRow style
        MyStyleSheet.GroupByRow.BackColor = Color.FromArgb(197, 197, 201)
        MyStyleSheet.GroupByRow.CellBackColor = MyStyleSheet.ColumnManagerRow.BackColor
        MyStyleSheet.GroupByRow.CellForeColor = MyStyleSheet.ColumnManagerRow.ForeColor
        MyStyleSheet.GroupByRow.CellFont = MyStyleSheet.ColumnManagerRow.Font

        '////////////////////////////////////////////////////////////////////////////////
        ' Set the default GroupTemplate style
        MyStyleSheet.GroupMargin.BackColor = Color.FromArgb(236, 236, 241)
        MyStyleSheet.GroupManagerRow.BackColor = MyStyleSheet.GroupMargin.BackColor
        MyStyleSheet.GroupManagerRow.ForeColor = Color.DarkBlue
        MyStyleSheet.GroupManagerRow.Font = New Font("Courier new", 10.0, FontStyle.Bold)

        '/////////////////////////////////////////////////////////////////////////////////
        '
        ' Add a list of styles for the Grid.Templates.DataRow template
        ' Here some set of colors added to DataRowTemplates collection
        '
        MyStyleSheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        MyStyleSheet.DataRows(0).ForeColor = Color.FromArgb(23, 40, 111)
        MyStyleSheet.DataRows(0).BackColor = Color.AliceBlue
        MyStyleSheet.DataRows.Add(New Xceed.Grid.VisualGridElementStyle)
        MyStyleSheet.DataRows(1).ForeColor = Color.FromArgb(29, 50, 139)

        '
        ' Keep a public reference to the Settings object that is
        ' built through the StyleSheetGridEditor
        '
        GridStyleSheet = MyStyleSheet
        '
        ' Set the StyleSheet.
        '
        oGrid.ApplyStyleSheet(GridStyleSheet)
        ' End Style Sheet 
        oGrid.SelectionMode = SelectionMode.MultiExtended

    End Sub

    Public Sub HideReport()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Sizes the form, records the print options, builds a settings form without showing it,
    ''' applies stored settings and shows the form non-modally inside parent. nNo, lDate and
    ''' blnIndexPrint are only stored here for DosRptPrint to forward.
    ''' </summary>
    Public Sub ShowReport(ByVal parent As Form, Optional ByVal nNo As Integer = 0, Optional ByVal lDate As Boolean = True, Optional ByVal blnIndexPrint As Boolean = False)
        _blnIndexPrint = blnIndexPrint
        Me.MdiParent = parent
        oGrid.RowSelectorPane.Width = 40
        ' On a 1080-pixel-high screen the form starts at y = 78 and is 947 pixels tall.
        Me.Top = CInt(My.Computer.Screen.Bounds.Top + 78)
        Me.Width = My.Computer.Screen.Bounds.Width - 5
        Me.Height = My.Computer.Screen.Bounds.Height - 133

        ' ToArray of an empty list gives UBound -1, so the loop body is skipped. Hiding here first
        ' makes LoadSettings record these columns as "N".
        For i As Integer = 0 To UBound(aHideColumn.ToArray())
            oGrid.Columns.Item(aHideColumn.Item(i)).Visible = False
        Next
        _nNo = nNo
        oGrid.AllowDrop = False


        _lDate = lDate
        ' LoadSettings(False) fills the settings grid without showing the dialog. The services and
        ' connection are given to the settings form before SaveSettings(True) is called on it.
        oReportSettings = New fmrReportSettings()
        oReportSettings.CreateGrid()
        LoadSettings(False)
        oReportSettings.Services = Services
        oReportSettings.conn = conn
        oReportSettings.SaveSettings(True)

        UpdateReportSettings()

        ' Repeated after UpdateReportSettings, which may have set these columns visible from
        ' stored rows.
        For i As Integer = 0 To UBound(aHideColumn.ToArray())
            oGrid.Columns.Item(aHideColumn.Item(i)).Visible = False
        Next


        Me.Show()
    End Sub

    ''' <summary>
    ''' Gives the grid, SQL text, groups, column info and this form to DirectReport, which generates
    ''' the rows. Columns and groups must be declared before this call, since the arrays are passed
    ''' as they are at that moment.
    ''' </summary>
    Public Sub LoadReport(ByVal strSelect As String)
        Dim mRep As New DirectReport
        mRep.oGrid = Me.oGrid
        mRep.cSqlString = strSelect
        mRep.aGroup = aGroup
        mRep.nTotCol = nTotCol
        mRep.aColInfo = aColInfo
        mRep.ReportObject = Me
        mRep.GenerateReport()
    End Sub


    Public Sub AddGroup(ByVal cSqlField As String, ByVal cCaption As String)
        ' TypeName returns "Nothing" only before the first call, so the first group goes to index
        ' 0 and three calls fill indexes 0, 1 and 2.
        If TypeName(aGroup) = "Nothing" Then
            nTotGroup = 0
        Else
            nTotGroup += 1
        End If

        ReDim Preserve aGroup(nTotGroup)
        aGroup(nTotGroup) = New String() {cSqlField, cCaption}
    End Sub

    ''' <summary>
    ''' Takes a 1-based group number, so 1 returns the caption of the first AddGroup call.
    ''' </summary>
    Private Function GetTitle4Group(ByVal nField As Integer) As String
        Return aGroup(nField - 1)(1)
    End Function
    Public Sub UpdateRow()

    End Sub

    ''' <summary>
    ''' Adds a blank row to the grid and to oDosPrint, gives the grid row the report font, and makes
    ''' it the target of the following Fields calls.
    ''' </summary>
    Public Function InsertRow() As Integer

        nRowIndex = oGrid.DataRows.AddNew().Index
        oGrid.DataRows(nRowIndex).Font = pfont
        oDosPrint.Rows.Add()
        Return nRowIndex
    End Function

    Private Sub Suppress(ByVal cColName As String, ByVal xValue As Object, ByVal nVal As Object)

    End Sub
    ''' <summary>
    ''' Writes one cell of the current line into the grid and into oDosPrint. The oDosPrint column
    ''' name joins the upper-cased name, the grid column's current pixel width, a kind letter (S, D
    ''' or N) and Summary(name). If the width changes between calls, a second oDosPrint column with
    ''' the new width is created. Bold cells also mark the whole oDosPrint row for the printer.
    ''' </summary>
    Public Sub Fields(ByVal cColName As String, ByVal xValue As Object, Optional ByVal lBold As Boolean = False, Optional ByVal nBoldValue As Integer = 0, Optional ByVal sSubTot As String = "Sub.Tot.")
        Try
            cColName = UCase(cColName)

            If lBold = True Then
                oGrid.DataRows(nRowIndex).Cells(cColName).Font = New Font("Courier New", 10, FontStyle.Bold)
                ' BOLD, SubTot and BOLDVALUE are added together on first use, so checking BOLD
                ' alone tells whether all three exist.
                If Not oDosPrint.Columns.Contains("BOLD") Then
                    oDosPrint.Columns.Add("BOLD")
                    oDosPrint.Columns.Add("SubTot")
                    oDosPrint.Columns.Add("BOLDVALUE")
                End If
                oDosPrint.Rows(nRowIndex)("BOLD") = "Y"
                ' An empty sSubTot is stored as eight spaces, and the default stores "Sub.Tot.",
                ' which dGridtoExcel looks for when it bolds rows.
                oDosPrint.Rows(nRowIndex)("SubTot") = IIf(sSubTot = "", Space(8), sSubTot)
                oDosPrint.Rows(nRowIndex)("BOLDVALUE") = nBoldValue
            End If

            If TypeName(xValue) <> "Nothing" AndAlso xValue IsNot DBNull.Value Then

                ' Gives oDosPrint a row when no InsertRow has run yet, so the write at nRowIndex 0
                ' has a target.
                If oDosPrint.Rows.Count = 0 Then
                    oDosPrint.Rows.Add()
                End If
                If TypeName(xValue) = "String" Then
                    oGrid.DataRows(nRowIndex).Cells(cColName).Value = xValue
                    oGrid.DataRows(nRowIndex).Cells(cColName).horizontalAlignment = oGrid.Columns(cColName).horizontalAlignment
                    If oDosPrint.Columns.Contains(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "S" & "_" & Summary(cColName).ToString) = False Then
                        oDosPrint.Columns.Add(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "S" & "_" & Summary(cColName).ToString)
                    End If
                    oDosPrint.Rows(nRowIndex)(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "S" & "_" & Summary(cColName).ToString) = xValue

                ElseIf TypeName(xValue) = "Date" Then
                    If IsDate(xValue) Then
                        oGrid.DataRows(nRowIndex).Cells(cColName).Value = xValue
                        If oDosPrint.Columns.Contains(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "D" & "_" & Summary(cColName).ToString) = False Then
                            oDosPrint.Columns.Add(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "D" & "_" & Summary(cColName).ToString)
                        End If
                        oDosPrint.Rows(nRowIndex)(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "D" & "_" & Summary(cColName).ToString) = xValue
                    End If
                ElseIf TypeName(xValue) = "Long" Then
                    oGrid.DataRows(nRowIndex).Cells(cColName).Value = CInt(xValue)
                    If oDosPrint.Columns.Contains(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = False Then
                        oDosPrint.Columns.Add(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString)
                    End If
                    oDosPrint.Rows(nRowIndex)(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = xValue


                ElseIf TypeName(xValue) = "Double" OrElse TypeName(xValue) = "Decimal" Then
                    oGrid.DataRows(nRowIndex).Cells(cColName).Value = CDec(xValue)
                    If oDosPrint.Columns.Contains(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = False Then
                        oDosPrint.Columns.Add(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString, Type.GetType("System.Decimal"))
                    End If
                    oDosPrint.Rows(nRowIndex)(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = CDbl(xValue)

                ElseIf TypeName(xValue) = "Integer" OrElse TypeName(xValue) = "Int32" Then
                    oGrid.DataRows(nRowIndex).Cells(cColName).Value = CInt(xValue)
                    If oDosPrint.Columns.Contains(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = False Then
                        oDosPrint.Columns.Add(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString)
                    End If
                    oDosPrint.Rows(nRowIndex)(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = CInt(xValue)
                Else
                    ' Other value types, for example Boolean or Short, are written only when no
                    ' oDosPrint column has a name starting with this column name. Like treats
                    ' "QTY*" as also matching a "QTYRATE_..." column, and in that case the value
                    ' is skipped. When written, the value goes to the grid and an empty string to
                    ' oDosPrint.
                    Dim flg As Boolean = True
                    For i As Integer = 0 To oDosPrint.Columns.Count - 1
                        If oDosPrint.Columns.Item(i).Caption Like cColName & "*" Then
                            flg = False
                            Exit For
                        End If
                    Next
                    If flg Then
                        oGrid.DataRows(nRowIndex).Cells(cColName).Value = IIf(xValue Is DBNull.Value, "", xValue)
                        If oDosPrint.Columns.Contains(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = False Then
                            oDosPrint.Columns.Add(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString)
                        End If
                        oDosPrint.Rows(nRowIndex)(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = ""
                    End If
                End If
            Else
                ' Nothing or DBNull leaves the grid cell unchanged and only makes sure the numeric
                ' oDosPrint column exists, so the printed cell stays empty.
                If oDosPrint.Columns.Contains(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString) = False Then
                    oDosPrint.Columns.Add(cColName & "_" & oGrid.Columns.Item(cColName).Width.ToString & "_" & "N" & "_" & Summary(cColName).ToString)
                End If

            End If
        Catch ex As Exception
            ' Any failure is shown in a message box and the call returns, keeping whatever was
            ' written before the error.
            MessageBox.Show(ex.Message & vbCrLf & " Column Name : " & cColName & vbCrLf & " Value : " & xValue.ToString, "[SLR2 - Fields]")
        End Try
    End Sub


    ''' <summary>
    ''' Searches aColInfo in order for an exact, case-sensitive name match and returns its summary
    ''' option as a number. An unknown name returns 0.
    ''' </summary>
    Public Function Summary(ByVal cColName As Object)
        Dim nX As Integer = 0
        Dim i As Integer = 0
        For nX = 0 To nTotCol - 1
            If aColInfo(nX)(0) = cColName Then
                i = aColInfo(nX)(1)
                Exit For
            End If
        Next
        Return i

    End Function

    ''' <summary>
    ''' Records the fill character in the Autolinefill column of the current oDosPrint row. Nothing
    ''' is recorded while nRowIndex is 0.
    ''' </summary>
    Public Sub AutoLineFill(Optional ByVal cPrintChar As String = "-")
        Dim cAutoLineFill As String = ""
        Dim cColName As String = "Autolinefill"
        If Not oDosPrint.Columns.Contains(cColName) Then
            oDosPrint.Columns.Add(cColName)
        End If
        If nRowIndex > 0 Then
            oDosPrint.Rows(nRowIndex)(cColName) = cPrintChar
        End If
    End Sub
    ''' <summary>
    ''' Adds the shared SummaryRow object to the grid's footer rows.
    ''' </summary>
    Public Sub InsertFooterRow()

        Me.oGrid.FooterRows.Add(SummaryRow)

    End Sub
    ''' <summary>
    ''' Writes a caption line into the Autoword or Autoword2 column of oDosPrint and moves nRowIndex
    ''' forward without adding a grid row. Autoword on an empty table adds row 0 and writes there.
    ''' With 3 rows and nRowIndex 2 it moves to 3, but writes nothing because row 3 does not exist.
    ''' </summary>
    Public Sub AutoWord(ByVal cString As String, Optional ByVal Autoword As String = "Autoword", Optional ByVal nCtr As Integer = 1)
        Dim cColName As String = Autoword
        If oDosPrint.Columns.Contains(cColName) = False Then
            oDosPrint.Columns.Add(cColName)
        End If


        ' For Autoword2 with a single existing row, a second row is added, nRowIndex becomes 1,
        ' and the text goes to row 1 - nCtr, which is row 0 for the default nCtr of 1.
        If Autoword = "Autoword2" Then
            If oDosPrint.Rows.Count < 2 Then
                nRowIndex = 1
                oDosPrint.Rows.Add()
            Else
                nRowIndex += 1
            End If
            If oDosPrint.Rows.Count - 1 >= nRowIndex Then
                oDosPrint.Rows(nRowIndex - nCtr)(cColName) = cString
            End If
        Else
            If oDosPrint.Rows.Count - 1 < 0 Then
                nRowIndex = 0
                oDosPrint.Rows.Add()
            Else
                nRowIndex += 1
            End If
            If oDosPrint.Rows.Count - 1 >= nRowIndex Then
                oDosPrint.Rows(nRowIndex)(cColName) = cString
            End If

        End If
    End Sub


    ''' <summary>
    ''' Adds a group template on the given column, with a bold red header that reads "column title :
    ''' group value", and regroups the rows. Each call adds another template, so repeated calls nest
    ''' the groups in call order. Errors are shown in a message box.
    ''' </summary>
    Public Sub GroupText(ByVal cField As String)
        Try

            oGrid.BeginInit()
            Dim gbrow As New Xceed.Grid.GroupByRow

            Dim mygroup As New Xceed.Grid.Group
            Dim mygroupmanagerrow As New Xceed.Grid.GroupManagerRow
            mygroupmanagerrow.Font = New Font("Courier new", 10.0, FontStyle.Bold)
            mygroupmanagerrow.ForeColor = Color.Red
            mygroupmanagerrow.TitleFormat = "%ColumnTitle% : %GroupTitle%"
            mygroup.Font = New Font("Courier new", 10.0, FontStyle.Bold)
            mygroup.ForeColor = Color.Red
            cField = UCase(cField)
            mygroup.GroupBy = cField



            mygroup.HeaderRows.Add(mygroupmanagerrow)

            cGrpField = UCase(cField)
            Me.oGrid.GroupTemplates.Add(mygroup)
            Me.oGrid.UpdateGrouping()

            oGrid.EndInit()
        Catch ex As Exception

            MIVOTOR.Class1.MsgBox(ex.Message, MessageBoxButtons.OK, My.Application.Info.Title, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub SearchText(ByVal cString As String)
    End Sub
    Private Sub oRptPrint_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oRptPrint.Click
        oGrid.ReportSettings.Title = cRptCaption2
        ' Only a trimmed "NO" under REPORTPRINT/DOS in Settings.ini opens the Xceed report dialog;
        ' every other value goes to the text print form.
        If Trim(MIVOTOR.Class1.GetIniValue("REPORTPRINT", "DOS", "Settings.ini")) = "NO" Then
            oGrid.ReportSettings.Title = cRptCaption2

            Using Report As New Xceed.Grid.Reporting.GenerateReportForm(oGrid)
                Report.ShowDialog(Me)
            End Using
        Else

            DosRptPrint()

        End If
    End Sub

    ''' <summary>
    ''' Opens FrmRptPrint1 for the same database and company, non-modally under this form's MDI
    ''' parent. It receives oDosPrint, the letter table, the grid (as both oXceedGrid and oGrid1),
    ''' the captions and every print option collected by ShowReport.
    ''' </summary>
    Sub DosRptPrint()
        Dim DosPrint As New FrmRptPrint1(database, nCompId)
        DosPrint.MdiParent = MdiParent
        DosPrint.oDosPrint = oDosPrint
        DosPrint.dtPrintLetter = dtLetter
        DosPrint.oXceedGrid = oGrid
        DosPrint.PrintGrp1Type = PrintGrp1Type
        DosPrint.PrintGrp2Type = PrintGrp2Type
        DosPrint.cRptCaption = cRptCaption
        DosPrint.cRptCaption2 = cRptCaption2
        DosPrint.Heights = Heights
        DosPrint.GroupChar = GroupChar
        DosPrint.oGrid1 = oGrid
        DosPrint.PrintLineGrp1 = PrintLineGrp1
        DosPrint.cRptParamFrmName = cRptParamFrmName
        DosPrint.dttable = dttable
        DosPrint.nLetterPrint = lLetter
        DosPrint.nNo = _nNo
        DosPrint.lDate = _lDate
        DosPrint.blncmd12 = blncmd12
        DosPrint.blnPrintIndex = _blnIndexPrint
        DosPrint.Show()
    End Sub

    ''' <summary>
    ''' Builds a new settings form and replaces conn with a newly opened connection when the current
    ''' one is not open. LoadSettings shows the dialog modally, and only after it closes does
    ''' UpdateReportSettings re-apply the stored settings to the grid.
    ''' </summary>
    Private Sub oRptSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oRptSettings.Click
        Try
            oReportSettings = New fmrReportSettings()
            oReportSettings.Services = Services

            If Not (conn.State = ConnectionState.Open) Then
                Dim oCn As New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
                oCn.Open()
                conn = oCn
            End If
            oReportSettings.conn = conn
            LoadSettings()
            UpdateReportSettings()

        Catch ex As Exception
            MIVOTOR.Class1.MsgBox(ex.Message, MessageBoxButtons.OK, My.Application.Info.Title, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the settings form's grid with one row per grid column, taken from stored settings when
    ''' found and from the column itself when not. Settings come from the repdsg tables when
    ''' cRptParamFrmName is set, and from ReportSetting when it is not. In both cases the stored
    ''' heading is matched against the grid column's Title. The dialog is shown only when lShowDlg
    ''' is True, and PrepareForm runs afterwards.
    ''' </summary>
    Public Sub LoadSettings(Optional ByVal lShowDlg As Boolean = True)
        Dim i As Integer
        Dim oTable As New DataTable
        oReportSettings.CreateGrid()
        oReportSettings.obGrid.Rows.Clear()
        oReportSettings.obGrid.AddRow(0) = oGrid.Columns.Count - 1
        Dim cSql As String

        For i = 0 To oGrid.Columns.Count - 1
            If cRptParamFrmName <> "" Then
                ' oTable is reused for every column and cleared first, so row 0 always belongs to
                ' the column being processed.
                oTable.Rows.Clear()
                cSql = " select b.`col_wdth` as Width, b.`Visible`, b.`col_position` SrNo, " & _
                    " b.`Org_wdth` as OrgWidth, b.`col_head` title, b.fld_name as ColName " & _
                    " from " & Services.GetDBPrefix() & "defaultsas.`repdsg_master` a " & _
                    " left join " & Services.GetDBPrefix() & "defaultsas.`repdsg_child` b on a.`TrnasID` = b.`rep_id` " & _
                    " where a.`trnasId` = @RptParamFrmName " & _
                    " and b.`col_head` = @ColHead"

                If cSql.Trim.Length > 0 Then
                    Using adOrder As New MySql.Data.MySqlClient.MySqlDataAdapter(cSql, conn)
                        adOrder.SelectCommand.Parameters.AddWithValue("@RptParamFrmName", cRptParamFrmName)
                        adOrder.SelectCommand.Parameters.AddWithValue("@ColHead", oGrid.Columns(i).Title)
                        adOrder.Fill(oTable)
                    End Using
                End If
                ' With no stored row, the grid's own values are shown, with the width divided by
                ' 10, so 120 pixels appear as 12. Visibility becomes "Y" or "N".
                If oTable.Rows.Count = 0 Then
                    oReportSettings.obGrid.Item("COLUMN", i).Value = oGrid.Columns.Item(i).FieldName
                    oReportSettings.obGrid.Item("Title", i).Value = oGrid.Columns.Item(i).Title
                    oReportSettings.obGrid.Item("WIDTH", i).Value = oGrid.Columns.Item(i).Width / 10
                    oReportSettings.obGrid.Item(2, i).Value = IIf(oGrid.Columns.Item(i).Visible = True, "Y", "N")

                Else
                    oReportSettings.obGrid.Item("Title", i).Value = oGrid.Columns.Item(i).Title
                    oReportSettings.obGrid.Item("COLUMN", i).Value = oTable.Rows(0)("ColName")
                    oReportSettings.obGrid.Item("WIDTH", i).Value = oTable.Rows(0)("Width")
                    ' A stored NULL visibility is shown as "N"; column 3 of the settings grid
                    ' receives the stored position.
                    oReportSettings.obGrid.Item(2, i).Value = IIf(oTable.Rows(0)("Visible") Is DBNull.Value, "N", oTable.Rows(0)("Visible"))
                    oReportSettings.obGrid.Item(3, i).Value = oTable.Rows(0)("SrNo")
                End If
            Else
                oTable.Rows.Clear()
                ' The settings grid's row pointer must be set before the fields(...) assignments
                ' below, which write into that row.
                oReportSettings.obGrid.nRowIndex = i
                cSql = " Select * From ReportSetting " & _
                   " WHere RptCaption = @RptCaption And Colname = @ColName"
                Using adOrder As New MySql.Data.MySqlClient.MySqlDataAdapter(cSql, conn)
                    adOrder.SelectCommand.Parameters.AddWithValue("@RptCaption", cRptCaption)
                    adOrder.SelectCommand.Parameters.AddWithValue("@ColName", oGrid.Columns.Item(i).Title)
                    adOrder.Fill(oTable)
                End Using
                If oTable.Rows.Count > 0 Then
                    oReportSettings.obGrid.fields("Title") = oGrid.Columns.Item(i).Title
                    oReportSettings.obGrid.fields("Column") = oTable.Rows(0)("ColName")
                    oReportSettings.obGrid.fields("Width") = oTable.Rows(0)("Width")
                    oReportSettings.obGrid.fields("Visible") = IIf(oTable.Rows(0)("Visible") Is DBNull.Value, "N", oTable.Rows(0)("Visible"))
                    oReportSettings.obGrid.Item(3, i).Value = oTable.Rows(0)("SrNo")
                    If dtLetter.Rows.Count > 0 Then
                        oReportSettings.obGrid.fields("LetterHeader") = IIf(dtLetter.Rows(0)("LetterHeader") Is DBNull.Value, "", dtLetter.Rows(0)("LetterHeader"))
                        oReportSettings.obGrid.fields("LetterFooter") = IIf(dtLetter.Rows(0)("LetterFooter") Is DBNull.Value, "", dtLetter.Rows(0)("LetterFooter"))
                    End If

                Else
                    oReportSettings.obGrid.fields("Column") = oGrid.Columns.Item(i).FieldName
                    oReportSettings.obGrid.fields("Title") = oGrid.Columns.Item(i).Title
                    oReportSettings.obGrid.fields("Width") = oGrid.Columns.Item(i).Width / 10
                    oReportSettings.obGrid.fields("Visible") = IIf(oGrid.Columns.Item(i).Visible = True, "Y", "N")
                    ' Without a stored position, the column's 1-based place in the grid is used,
                    ' so the first column gets 1.
                    oReportSettings.obGrid.Item(3, i).Value = oGrid.Columns.Item(i).Index + 1
                    If dtLetter.Rows.Count > 0 Then
                        oReportSettings.obGrid.fields("LetterHeader") = IIf(dtLetter.Rows(0)("LetterHeader") Is DBNull.Value, "", dtLetter.Rows(0)("LetterHeader"))
                        oReportSettings.obGrid.fields("LetterFooter") = IIf(dtLetter.Rows(0)("LetterFooter") Is DBNull.Value, "", dtLetter.Rows(0)("LetterFooter"))
                    End If

                End If

            End If


        Next

        oReportSettings.cRptParamFrmName = cRptParamFrmName
        oReportSettings.cRptCaption = cRptCaption
        oReportSettings.Text = "Report Settings For : " & cRptCaption
        oReportSettings.obGrid.Refresh()
        If (lShowDlg) Then oReportSettings.ShowDialog()
        ' Rebuilds the search list after the dialog, so it reflects the grid's current columns.
        PrepareForm()
    End Sub

    ''' <summary>
    ''' Reads every stored row for this report and sets the width, visibility and title of each grid
    ''' column whose key matches. Rows naming a column that is not in the grid are skipped. Errors
    ''' are shown in a message box.
    ''' </summary>
    Public Sub UpdateReportSettings()

        Dim frmA As New FrmAction
        Dim cSql As String
        Dim oTable As New DataTable
        Try

            frmA.SetCaption("Updating Report Settings....")
            Dim nWdth As Integer = 0
            Dim cCol As String
            ' Like LoadSettings, this method picks the repdsg tables when cRptParamFrmName is
            ' set.
            If cRptParamFrmName <> "" Then
                cSql = " select b.`col_wdth` as Width, b.`Visible`, b.`col_position` SrNo, " & _
                           " b.`Org_wdth` as OrgWidth, b.`col_head` title, b.fld_name as ColName " & _
                           " from " & Services.GetDBPrefix() & "defaultsas.`repdsg_master` a " & _
                           " left join " & Services.GetDBPrefix() & "defaultsas.`repdsg_child` b on a.`TrnasID` = b.`rep_id` " & _
                           " where b.`rep_id` = @RptParamFrmName"

                If cSql.Trim.Length > 0 Then
                    Using adOrder As New MySql.Data.MySqlClient.MySqlDataAdapter(cSql, conn)
                        adOrder.SelectCommand.Parameters.AddWithValue("@RptParamFrmName", cRptParamFrmName)
                        adOrder.Fill(oTable)
                    End Using
                End If
                oTable.DefaultView.Sort = "SrNo"
                If oTable.DefaultView.Table.Rows.Count > 0 Then
                    For i As Integer = 0 To oTable.DefaultView.Table.Rows.Count - 1
                        cCol = CStr(oTable.DefaultView.Table.Rows(i)("title"))
                        If cCol <> "" Then
                            If oGrid.Columns.Item(cCol) IsNot Nothing Then
                                ' In the repdsg branch the stored width is applied as it is,
                                ' without the times-ten scaling used by the ReportSetting branch.
                                oGrid.Columns.Item(cCol).Width = oTable.DefaultView.Table.Rows(i)("Width")
                                If Trim(oTable.Rows(i)("Visible")) = "Y" Then
                                    oGrid.Columns.Item(cCol).Visible = True
                                    nWdth += oTable.DefaultView.Table.Rows(i)("Width")
                                Else
                                    oGrid.Columns.Item(cCol).Visible = False
                                End If
                                ' Rewriting the Title changes what LoadSettings and the Excel
                                ' export match later, because both look columns up by Title.
                                oGrid.Columns.Item(cCol).Title = Trim(oTable.DefaultView.Table.Rows(i)("Title"))
                            End If
                        End If
                    Next
                End If
            Else
                cSql = " Select * From ReportSetting " & _
                   " WHere RptCaption = @RptCaption"
                Using adOrder As New MySql.Data.MySqlClient.MySqlDataAdapter(cSql, conn)
                    adOrder.SelectCommand.Parameters.AddWithValue("@RptCaption", cRptCaption)
                    adOrder.Fill(oTable)
                End Using
                oTable.DefaultView.Sort = "SrNo"
                ' DefaultView.ToTable returns a copy sorted by SrNo, so columns are visited in
                ' stored position order.
                If oTable.DefaultView.ToTable.Rows.Count > 0 Then
                    For i As Integer = 0 To oTable.DefaultView.ToTable.Rows.Count - 1
                        cCol = CStr(oTable.DefaultView.ToTable.Rows(i)("ColName"))
                        If Trim(cCol) <> "" Then
                            If oGrid.Columns.Item(cCol) IsNot Nothing Then
                                ' Stored widths here are in character units, so 12 becomes 120
                                ' pixels, matching AddColumn.
                                oGrid.Columns.Item(cCol).Width = oTable.DefaultView.ToTable.Rows(i)("Width") * 10
                                If Trim(oTable.DefaultView.ToTable.Rows(i)("Visible")) = "Y" Then
                                    oGrid.Columns.Item(cCol).Visible = True
                                    nWdth += oTable.DefaultView.ToTable.Rows(i)("Width")
                                Else
                                    oGrid.Columns.Item(cCol).Visible = False
                                End If
                                oGrid.Columns.Item(cCol).Title = Trim(oTable.DefaultView.ToTable.Rows(i)("Title"))
                            End If
                        End If
                    Next
                End If
            End If
            frmA.Dispose()
            frmA = Nothing

        Catch ex As Exception
            MIVOTOR.Class1.MsgBox(ex.Message, MessageBoxButtons.OK, My.Application.Info.Title, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub oGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oGrid.KeyDown
        If e.Control = True AndAlso e.KeyCode = Keys.Enter Then
            RaiseEvent ReportZoom()
        ElseIf e.Control = True AndAlso e.KeyCode = Keys.S Then
            RaiseEvent ReportSelectedZoom()
        End If
    End Sub


    ''' <summary>
    ''' Returns the value of the named column in the grid's current row. The current row must be a
    ''' data row, because the cast fails for group headers and other row types.
    ''' </summary>
    Public Function getRowValue(ByVal cColumn As String)

        cColumn = UCase(cColumn)
        Dim oNewR As Xceed.Grid.DataRow
        oNewR = CType(oGrid.CurrentRow, Xceed.Grid.DataRow)
        Return CType(oNewR, Xceed.Grid.CellRow).Cells(cColumn).Value
    End Function
    Private Sub oExport_Click(sender As Object, e As EventArgs) Handles oExport.Click
        ' "No" runs the Excel export, which reads oDosPrint. "Yes" writes a PDF straight from the
        ' grid's data rows.
        If MessageBox.Show("Export through Quick or Normal Export" & vbCrLf & vbCrLf & "Note : Group will be displayed in Normal only" & vbCrLf & vbCrLf & "         Yes : Quicker, No : Normal ", "GARRETRA Message", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
            dGridtoExcel()
        Else

            Dim o As New SaveFileDialog
            o.Filter = "PDF files (*.pdf)|*.pdf"

            o.FilterIndex = 1
            o.RestoreDirectory = True
            ' CreateDirectory does nothing when the folder already exists, so the save dialog can
            ' always start there.
            System.IO.Directory.CreateDirectory(MIVOTOR.Class1.AppPath() & "\GARRETRA DOCUMENT")
            o.InitialDirectory = MIVOTOR.Class1.AppPath() & "\GARRETRA DOCUMENT"
            If (o.ShowDialog() <> DialogResult.OK) Then
                Exit Sub
            End If
            ExportXceedGridToPdf(oGrid, o.FileName)

            If (System.Windows.Forms.DialogResult.Yes = System.Windows.Forms.MessageBox.Show("Export successful." + System.Environment.NewLine + System.Environment.NewLine + "Do you wish to open the exported spreadsheet into Excel now?", "Export successful", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1)) Then
                Try
                    ' Process.Start opens the file with the application associated with its
                    ' extension. Any failure is rethrown, wrapped with the file name.
                    System.Diagnostics.Process.Start(o.FileName)
                Catch ex As System.Exception
                    Throw New System.InvalidOperationException("An error occured while trying to open " + o.FileName + ".  Make sure that Microsoft Excel is installed.", ex)
                End Try
            End If
        End If
    End Sub
    Private Sub oClose_Click(sender As Object, e As EventArgs) Handles oClose.Click
        Me.Close()
    End Sub

    Private Sub oGrid_AddingDataRow(sender As Object, e As Xceed.Grid.AddingDataRowEventArgs) Handles oGrid.AddingDataRow

    End Sub

    Private Sub oGrid_Paint(sender As Object, e As PaintEventArgs) Handles oGrid.Paint
    End Sub
    ''' <summary>
    ''' Fills the search drop-down with every column's field name, formats date columns as
    ''' dd/MM/yyyy, and selects the first entry. Items(0) requires the grid to have at least one
    ''' column.
    ''' </summary>
    Private Sub PrepareForm()

        cbSearch.Items.Clear()
        For Each col As Xceed.Grid.Column In Me.oGrid.Columns
            cbSearch.Items.Add(col.FieldName)

            If col.DataType Is GetType(DateTime) Then
                col.FormatSpecifier = "dd/MM/yyyy"
            End If

        Next
        cbSearch.Text = cbSearch.Items(0)

        mtxtbSearch.BorderStyle = BorderStyle.Fixed3D

    End Sub
    ''' <summary>
    ''' Clears the previous highlights and collapses their groups, then marks every data row whose
    ''' displayed text in the chosen column starts with the search text, ignoring case. "ab" matches
    ''' "ABC" and "Abacus" but not "CAB". Groups above a match are expanded, and a footer shows the
    ''' count, for example "1 item found." or "3 items found.". The button stays disabled until
    ''' btnReset re-enables it.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        For Each prevmatch As Xceed.Grid.DataRow In m_foundRows
            prevmatch.ResetBackColor()
            Dim parentgrpA As Xceed.Grid.Group = CType(prevmatch.ParentGroup, Xceed.Grid.Group)
            While parentgrpA IsNot Nothing
                parentgrpA.Collapse()
                parentgrpA.HeaderRows(0).ResetBackColor()
                parentgrpA = CType(parentgrpA.ParentGroup, Xceed.Grid.Group)
            End While
        Next

        m_foundRows.Clear()

        If mtxtbSearch.Text.Length > 0 Then

            Dim cSearchText As String = mtxtbSearch.Text.ToUpper()
            Dim cSearchColumn As String = cbSearch.SelectedItem

            Dim datarow As Xceed.Grid.DataRow
            For Each datarow In oGrid.DataRows
                If datarow.Cells(cSearchColumn).GetDisplayText().ToUpper.StartsWith(cSearchText) Then
                    If datarow.ParentGroup IsNot Nothing Then
                        If datarow.ParentGroup.Collapsed Then
                            Dim parentgrp As Xceed.Grid.Group = CType(datarow.ParentGroup, Xceed.Grid.Group)
                            While parentgrp IsNot Nothing
                                parentgrp.Expand()
                                parentgrp = CType(parentgrp.ParentGroup, Xceed.Grid.Group)
                            End While
                        End If
                    End If

                    datarow.BackColor = Color.LightYellow
                    TagGroups(datarow)
                    m_foundRows.Add(datarow)
                End If
            Next

            ' Create a fixed footer row
            Dim footer As New Xceed.Grid.TextRow(m_foundRows.Count.ToString() & " item" & IIf(m_foundRows.Count = 1, "", "s") & " found.")
            footer.Font = New Font("Verdana", 9, FontStyle.Bold Or FontStyle.Italic)
            footer.Height += 10
            footer.ForeColor = Color.AliceBlue
            footer.BackColor = Color.LightSteelBlue

            ' Disallow selection of footer row
            footer.CanBeSelected = False
            footer.CanBeCurrent = False
            footer.VerticalAlignment = Xceed.Grid.VerticalAlignment.Center

            ' Clear previously added footer rows, and add the new footer
            oGrid.FixedFooterRows.Clear()
            oGrid.FixedFooterRows.Add(footer)

            btnSearch.Enabled = False
        Else

            ' Clear previously added footer rows
            oGrid.FixedFooterRows.Clear()

        End If

    End Sub
    ''' <summary>
    ''' Goes to the first matching row in the current sort order, or to the first row when nothing
    ''' was found. The grid must have at least one data row.
    ''' </summary>
    Private Sub btnFirst_Click(sender As Object, e As EventArgs) Handles btnFirst.Click

        ' Get the currently sorted list of datarows
        Dim sorteddatarows As Xceed.Grid.Collections.ReadOnlyDataRowList = oGrid.GetSortedDataRows(True)

        ' Find the first DataRow entirely visible, or partially visible
        ' if you want to take into consideration the information visible
        ' in an ExpandableCell.
        ' If you want to find the first fully visible DataRow, use the
        ' test:
        '      (Not innerdatarow.IsPartNotVisible AndAlso Not innerdatarow.IsPartNotVisibleInExpandableCell())
        Dim firstdatarow As Xceed.Grid.DataRow = sorteddatarows(0)
        If m_foundRows.Count > 0 Then
            For Each innerdatarow As Xceed.Grid.DataRow In sorteddatarows
                If m_foundRows.Contains(innerdatarow) Then
                    firstdatarow = innerdatarow
                    Exit For
                End If
            Next
        End If

        ' Select the first row in the viewport, making sure the whole
        ' row is in view (including the information displayed in an ExpandableCell,
        ' if any)
        SelectDataRow(firstdatarow)
    End Sub

    ''' <summary>
    ''' With matches, moves to the nearest matching row above the current one and stays put if there
    ''' is none. Without matches, moves up one row and stops at index 0. When no data row is
    ''' current, the index starts at 0.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click

        ' Get the currently sorted list of datarows
        Dim sorteddatarows As Xceed.Grid.Collections.ReadOnlyDataRowList = oGrid.GetSortedDataRows(True)

        ' Find the currently selected row
        Dim currentindex As Integer = 0
        If TypeOf (oGrid.CurrentRow) Is Xceed.Grid.DataRow Then
            currentindex = sorteddatarows.IndexOf(CType(oGrid.CurrentRow, Xceed.Grid.DataRow))
        End If

        ' When there is no currently selected row, select the
        ' first row.  Otherwise, find the previous row in the
        ' ordered list of DataRows.
        Dim previousdatarow As Xceed.Grid.DataRow = sorteddatarows(currentindex)
        If m_foundRows.Count > 0 Then
            For i As Integer = (currentindex - 1) To 0 Step -1
                If m_foundRows.Contains(sorteddatarows(i)) Then
                    previousdatarow = sorteddatarows(i)
                    Exit For
                End If
            Next
        Else
            ' Do not select past the first index
            If currentindex > 0 Then
                previousdatarow = sorteddatarows(currentindex - 1)
            End If
        End If


        SelectDataRow(previousdatarow)
    End Sub

    ''' <summary>
    ''' With matches, moves to the nearest matching row below the current one and stays put if there
    ''' is none. Without matches, moves down one row and stops at the last index.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click

        ' Get the currently sorted list of datarows
        Dim sorteddatarows As Xceed.Grid.Collections.ReadOnlyDataRowList = oGrid.GetSortedDataRows(True)

        ' Find the currently selected row
        Dim currentindex As Integer = 0
        If TypeOf (oGrid.CurrentRow) Is Xceed.Grid.DataRow Then
            currentindex = sorteddatarows.IndexOf(CType(oGrid.CurrentRow, Xceed.Grid.DataRow))
        End If

        ' When there is no currently selected row, select the
        ' first row.  Otherwise, find the next row in the
        ' ordered list of DataRows.
        Dim nextdatarow As Xceed.Grid.DataRow = sorteddatarows(currentindex)
        If m_foundRows.Count > 0 Then
            For i As Integer = (currentindex + 1) To sorteddatarows.Count - 1
                If m_foundRows.Contains(sorteddatarows(i)) Then
                    nextdatarow = sorteddatarows(i)
                    Exit For
                End If
            Next
        Else
            ' Do not select past the last index
            If currentindex < (sorteddatarows.Count - 1) Then
                nextdatarow = sorteddatarows(currentindex + 1)
            End If
        End If


        SelectDataRow(nextdatarow)
    End Sub

    ''' <summary>
    ''' Goes to the last matching row in sort order, or to the last row when nothing was found.
    ''' </summary>
    Private Sub btnLast_Click(sender As Object, e As EventArgs) Handles btnLast.Click

        ' Get the currently sorted list of datarows
        Dim sorteddatarows As Xceed.Grid.Collections.ReadOnlyDataRowList = oGrid.GetSortedDataRows(True)

        Dim listCount As Integer = sorteddatarows.Count
        Dim lastdatarow As Xceed.Grid.DataRow = sorteddatarows(listCount - 1)

        If m_foundRows.Count > 0 Then
            For i As Integer = (listCount - 1) To 0 Step -1
                If m_foundRows.Contains(sorteddatarows(i)) Then
                    lastdatarow = sorteddatarows(i)
                    Exit For
                End If
            Next
        End If

        SelectDataRow(lastdatarow)

    End Sub
    ' Expands or selects any parent group of the found item
    Private Sub TagGroups(ByVal foundDataRow As Xceed.Grid.DataRow)

        ' This method starts at the bottom of the GroupBase tree
        Dim parentgroup As Xceed.Grid.GroupBase = CType(foundDataRow, Xceed.Grid.Row).ParentGroup
        Dim foundBCOLOR As Color = Color.LightSteelBlue
        ' The walk stops at the first header that is already highlighted, since an earlier match
        ' coloured it and every group above it. It also stops at a detail grid boundary.
        While parentgroup IsNot Nothing And Not TypeOf (parentgroup) Is Xceed.Grid.DetailGrid
            If parentgroup.HeaderRows.Count > 0 Then

                If Not parentgroup.HeaderRows(0).BackColor.Equals(foundBCOLOR) Then
                    parentgroup.HeaderRows(0).BackColor = foundBCOLOR
                Else
                    Exit While
                End If
            End If
            parentgroup = parentgroup.ParentGroup
        End While


    End Sub


    Private Sub SelectDataRow(ByVal dataRow As Xceed.Grid.DataRow)

        ' The Xceed.Grid.Row.BringIntoView, as well as the
        ' Xceed.Grid.GridControlBase BringXxxxIntoView family of methods
        ' will ensure the row is in view by either scrolling vertically,
        ' showing the part not visible in ExpandableCell, or by scrolling
        ' horizontally. 
        dataRow.BringIntoView()
        ' Makes the row current and replaces the whole selection with just this row.
        Me.oGrid.CurrentRow = dataRow
        '
        ' Select the row (not required -- BringIntoView selects the
        ' row automatically)
        '
        Me.oGrid.SelectedRows.Clear()
        Me.oGrid.SelectedRows.Add(dataRow)

    End Sub

    ''' <summary>
    ''' Removes the row and group-header highlights of the last search, clears the matches and the
    ''' footer, empties the text box and re-enables btnSearch. Groups expanded by the search stay
    ''' expanded.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        For Each prevmatch As Xceed.Grid.DataRow In m_foundRows
            prevmatch.ResetBackColor()
            Dim parentgrp As Xceed.Grid.GroupBase = CType(prevmatch, Xceed.Grid.Row).ParentGroup
            ' TypeOf is False for Nothing and for non-Group parents such as a detail grid, so the
            ' walk ends at the first of these.
            While TypeOf (parentgrp) Is Xceed.Grid.Group
                If parentgrp.HeaderRows.Count > 0 Then
                    parentgrp.HeaderRows(0).ResetBackColor()
                End If
                parentgrp = parentgrp.ParentGroup
            End While
        Next

        m_foundRows.Clear()

        ' Clear previously added footer rows
        oGrid.FixedFooterRows.Clear()

        ' Remove Text from text box
        mtxtbSearch.Text = String.Empty

        ' Re-enable Search button
        btnSearch.Enabled = True

    End Sub


    ''' <summary>
    ''' Writes oDosPrint into a new Excel workbook. Row 1 holds the MDI parent's title, row 2 the
    ''' report caption, and row 3 a header for each oDosPrint column whose name part equals the
    ''' Title of a visible grid column. Data starts on row 4. Each Autoword or Autoword2 text gets
    ''' its own bold line in column A and pushes all later cells down one row. The file is saved to
    ''' the chosen path, and Excel is then quit and its COM objects released.
    ''' </summary>
    Private Sub dGridtoExcel()
        Dim msExcel As Microsoft.Office.Interop.Excel.Application
        Dim myBook As Microsoft.Office.Interop.Excel.Workbook
        Dim myWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim misValue As Object = System.Reflection.Missing.Value
        Dim i, nPrintsrno As Integer
        Dim j As Short = 0
        Dim nStart As Integer = 0
        Dim nColCtr As Integer = 0
        Dim StyleSheet As New Xceed.Grid.StyleSheet()

        Dim o As New SaveFileDialog
        o.Filter = "XML Spreadsheet (*.xlsx)|*.xlsx"

        System.IO.Directory.CreateDirectory(MIVOTOR.Class1.AppPath() & "\GARRETRA DOCUMENT")
        o.InitialDirectory = MIVOTOR.Class1.AppPath() & "\GARRETRA DOCUMENT"

        ' Launch the Excel application.
        If o.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        msExcel = New Microsoft.Office.Interop.Excel.ApplicationClass()

        ' Add Workbook to the Excel application.
        myBook = msExcel.Workbooks.Add(misValue)
        myWorkSheet = myBook.Sheets("sheet1")
        Dim match As Boolean = False

        pBar.Visible = True
        pBar.Minimum = 1
        pBar.Maximum = oDosPrint.Rows.Count
        pBar.Value = pBar.Minimum
        pBar.Step = 1

        myWorkSheet.Cells(1, 1) = MdiParent.Text
        ' Cells on ActiveCell is relative to the active cell, which is A1 in a new workbook, so
        ' this addresses the same cell as the one just written.
        Dim r1 As Microsoft.Office.Interop.Excel.Range = msExcel.ActiveCell.Cells(1, 1)
        r1.EntireRow.Font.Bold = True

        myWorkSheet.Cells(2, 1) = cRptCaption2
        Dim r As Microsoft.Office.Interop.Excel.Range = msExcel.ActiveCell.Cells(2, 1)
        r.EntireRow.Font.Bold = True
        Dim nRowNew As Integer = 2

        Dim nColSrno As Short
        Dim nColMaxW As Short
        ' nPrintsrno here counts header columns written so far, so the headers fill columns 1, 2,
        ' 3 and so on. The grid width is divided by 10 to give the Excel column width.
        For Each dCol As DataColumn In oDosPrint.Columns
            nColMaxW = CType(oGrid.Columns.Count - 1, Short)
            For nColSrno = 0 To nColMaxW
                If oGrid.Columns(nColSrno).Title = dCol.Caption.Split("_")(0) Then
                    If oGrid.Columns(nColSrno).Visible Then
                        match = True
                        Exit For
                    End If
                End If
            Next
            If match Then
                If dCol.Caption.Split("_").Length > 1 Then
                    nPrintsrno += 1
                    myWorkSheet.Cells(1 + nRowNew, nPrintsrno) = dCol.Caption.Split("_")(0)
                End If
                Dim rr As Microsoft.Office.Interop.Excel.Range = msExcel.ActiveCell.Cells(1 + nRowNew, nPrintsrno)

                rr.EntireRow.Font.Bold = True
                rr.Interior.Color = RGB(207, 207, 207)
                rr.Columns.ColumnWidth = oGrid.Columns(nColSrno).Width / 10


                match = False
            End If

        Next

        nPrintsrno = 0
        For nPrintsrno = 0 To oDosPrint.Rows.Count - 1 : pBar.PerformStep()
            ' nColCtr starts at 1 when an Autoword column exists (2 when Autoword2 exists as well)
            ' and grows by 1 for each column not written. With columns [Autoword, A_…, B_…], A
            ' goes to sheet column 2 - 1 = 1 and B to column 2.
            nColCtr = 0
            If oDosPrint.Columns.Contains("Autoword") Then
                nColCtr += 1
                If oDosPrint.Columns.Contains("Autoword2") Then
                    nColCtr += 1
                End If
            End If
            For i = 0 To oDosPrint.Columns.Count - 1
                Dim sIdx As Short
                For sIdx = 0 To CType(oGrid.Columns.Count - 1, Short)
                    If oGrid.Columns(sIdx).Title = oDosPrint.Columns(i).Caption.Split("_")(0) Then
                        If oGrid.Columns(sIdx).Visible Then
                            match = True
                            Exit For
                        End If
                    End If
                Next
                ' Autoword columns are always handled, even though no grid column matches them.
                If match Or oDosPrint.Columns(i).Caption = "Autoword" Or oDosPrint.Columns(i).Caption = "Autoword2" Then
                    If oDosPrint.Columns(i).Caption = "Autoword" Or oDosPrint.Columns(i).Caption = "Autoword2" Then
                        If Not oDosPrint.Rows(nPrintsrno)(i) Is DBNull.Value AndAlso oDosPrint.Rows(nPrintsrno)(i) <> "" Then
                            myWorkSheet.Cells(nPrintsrno + 2 + j + nRowNew, 1) = oDosPrint.Rows(nPrintsrno)(i)
                            Dim rr As Microsoft.Office.Interop.Excel.Range = msExcel.Cells(nPrintsrno + 2 + j + nRowNew, 1)
                            rr.EntireRow.Font.Bold = True
                            j += 1
                        End If
                    Else
                        If oDosPrint.Columns(i).Caption.Split("_").Length > 1 Then
                            myWorkSheet.Cells(nPrintsrno + 2 + j + nRowNew, i - nColCtr + 1) = oDosPrint.Rows(nPrintsrno)(i)
                            Dim rr As Microsoft.Office.Interop.Excel.Range = msExcel.Cells(nPrintsrno + 2 + j + nRowNew, i - nColCtr + 1)
                            ' Rows at even oDosPrint indexes are shaded, so every other exported
                            ' line gets the background colour.
                            If nPrintsrno Mod 2 = 0 Then
                                rr.Interior.Color = RGB(175, 230, 239)
                            End If
                        End If
                    End If
                    match = False
                Else

                    ' A column that is not written, such as BOLD or SubTot, still bolds the sheet
                    ' row when it holds "Sub.Tot." or "Grd.Tot.".
                    nColCtr += 1
                    If Not oDosPrint.Rows(nPrintsrno)(i) Is DBNull.Value Then
                        If (oDosPrint.Rows(nPrintsrno)(i).GetType().Name.ToUpper = "STRING" AndAlso (oDosPrint.Rows(nPrintsrno)(i) = "Sub.Tot." Or oDosPrint.Rows(nPrintsrno)(i) = "Grd.Tot.")) Then
                            Dim rr As Microsoft.Office.Interop.Excel.Range = msExcel.Cells(nPrintsrno + 2 + j + nRowNew, i - nColCtr + 1)
                            rr.EntireRow.Font.Bold = True
                        End If
                    End If
                End If

            Next

        Next
        pBar.ResetText()
        pBar.Visible = False
        myWorkSheet.Rows.AutoFit()

        ' SaveAs runs before the open prompt, so the file already exists when Process.Start opens
        ' it.
        myWorkSheet.SaveAs(o.FileName)
        If System.Windows.Forms.DialogResult.Yes = System.Windows.Forms.MessageBox.Show("Export successful." + System.Environment.NewLine + System.Environment.NewLine + "Do you wish to open the exported spreadsheet into Excel now?", "Export successful", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) Then
            Try
                System.Diagnostics.Process.Start(o.FileName)
            Catch ex As System.Exception
                Throw New System.InvalidOperationException("An error occured while trying to open " + o.FileName + ".  Make sure that Microsoft Excel is installed.", ex)
            End Try
        End If

        ' Excel is quit before its application, workbook and worksheet COM references are
        ' released.
        msExcel.Quit()

        releaseObject(msExcel)

        ' Release all other references.
        releaseObject(myBook)
        releaseObject(myWorkSheet)

    End Sub
    ' Release object references.
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the grid to an A4 PDF with 10-point margins. The table has one column per grid
    ''' column, including hidden ones, with grey header cells holding the titles. The data rows
    ''' follow in DataRows order, with empty text for Nothing values. doc.Close runs inside the
    ''' Using, so the document is finished before the file stream is closed.
    ''' </summary>
    Public Sub ExportXceedGridToPdf(ByVal grid As Xceed.Grid.GridControl, ByVal filePath As String)
        Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 10, 10, 10, 10)

        Using stream As New System.IO.FileStream(filePath, System.IO.FileMode.Create)
            Dim writer = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, stream)
            doc.Open()

            Dim pdfTable As New iTextSharp.text.pdf.PdfPTable(grid.Columns.Count)
            pdfTable.WidthPercentage = 100

            For Each column As Xceed.Grid.Column In grid.Columns
                Dim cell As New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(column.Title))
                cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
                pdfTable.AddCell(cell)
            Next

            For rowIndex As Integer = 0 To grid.DataRows.Count - 1
                For Each column As Xceed.Grid.Column In grid.Columns
                    Dim cellValue = CType(grid.DataRows(rowIndex), Xceed.Grid.CellRow).Cells(column.Index).Value
                    pdfTable.AddCell(New iTextSharp.text.Phrase(If(cellValue IsNot Nothing, cellValue.ToString(), "")))
                Next
            Next

            doc.Add(pdfTable)
            doc.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Set by ShowReport and passed to FrmRptPrint1 as nNo.
    ''' </summary>
    Private _nNo As Integer = 0
    ''' <summary>
    ''' Rows marked by the last search. btnSearch fills it, btnReset empties it, and the navigation
    ''' buttons check it to choose between moving to the next match and moving to the next row.
    ''' </summary>
    Dim m_foundRows As New ArrayList()
    Public _lDate As Boolean = True
    ''' <summary>
    ''' Set by ShowReport and passed to FrmRptPrint1 as blnPrintIndex.
    ''' </summary>
    Public _blnIndexPrint As Boolean = False
    ''' <summary>
    ''' Passed to FrmRptPrint1 unchanged by DosRptPrint.
    ''' </summary>
    Public blncmd12 As Boolean = False
End Class
