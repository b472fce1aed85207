' Lists the Excel import definitions stored in import_excel_master in a grid and opens
' frmImportExcels as a modal dialog to edit the double-clicked one or add a new one, reloading the
' grid once the dialog closes. getFieldsGrid must run before FillGridList, because it assigns the
' column indices that FillGridList writes by. ImportExcelWorksheet reads the first sheet of a
' workbook into a DataTable when constructed, taking lowercased column names from the sheet's
' first row. It then serves the whole table, one-column copies and a table of column names.
Option Compare Text

Imports RaldaDor.Services
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Util
Imports MySql.Data.MySqlClient

Public Class frmImportExcel_lists
    ''' <summary>
    ''' Column indices into flx_Import_Excel_List, set in getFieldsGrid: GARRETRA holds the menu,
    ''' Excel the menu type and MenuTypeId the hidden key.
    ''' </summary>
    Structure grdcols
        Public srno As Integer
        Public GARRETRA As Integer
        Public Excel As Integer
        Public MenuTypeId As Integer
    End Structure

    Private grdcol As grdcols
    Private Services As Fetch
    Private conn As MySqlConnection
    ''' <summary>
    ''' Stays "-1" until the constructor or the property sets it, and is handed on unchanged to each
    ''' frmImportExcels dialog.
    ''' </summary>
    Private mstrCompId As String = "-1"
    Public Property _CompId() As String
        Get
            _CompId = mstrCompId
        End Get
        Set(ByVal value As String)
            mstrCompId = value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Only this constructor creates Services and conn, which FillGridList needs to query the
    ''' database.
    ''' </summary>
    Public Sub New(ByVal DataBaseName As String, ByVal strCompId As String)
        MyBase.New()
        InitializeComponent()
        Services = New Fetch(DataBaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        _CompId = strCompId
    End Sub
    Private Sub frmImportExcel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        getFieldsGrid()
    End Sub

    Private Sub getFieldsGrid()
        Try
            With grdcol

                .srno = 0

                .GARRETRA = 1
                .Excel = 2
                .MenuTypeId = 3

                With flx_Import_Excel_List
                    .SelectionMode = SelectionModeEnum.Row
                    .Cols(grdcol.srno).Caption = "Sr No"

                    .Cols(grdcol.GARRETRA).Caption = "Menu"
                    .Cols(grdcol.Excel).Caption = "Sub Menu"
                    .Cols(grdcol.MenuTypeId).Caption = "MenuTypeId"
                    .Cols(grdcol.GARRETRA).AllowEditing = False
                    .Cols(grdcol.MenuTypeId).Visible = False

                    .Cols(grdcol.srno).Width = 45


                    .Cols(grdcol.GARRETRA).Width = 300
                    .Cols(grdcol.Excel).Width = 300


                End With

            End With
            ' Called last, because it writes cells using the indices assigned above.
            FillGridList()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "GARRETRA Messsage - getFieldsGrid")
        End Try
    End Sub
    Private Sub FillGridList()
        Dim strsql As String = ""
        Try
            ' Cuts the grid back to its single header row, so reloading after a dialog does not
            ' duplicate entries.
            flx_Import_Excel_List.Rows.Count = 1
            ' Grouping gives one grid line per distinct menutypeid, menu and menutype combination,
            ' however many rows each has in the table.
            strsql = "select menutypeid, menu, menutype from import_excel_master group by menutypeid, menu, menutype;"
            Dim ds As DataSet
            ds = Services.ExecuteQuery(strsql, conn)
            Dim dt As DataTable
            dt = ds.Tables(0)
            If dt.Rows.Count > 0 Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    flx_Import_Excel_List.Rows.Add()
                    ' Grid rows are offset by the header row, so table row 0 lands in grid row 1.
                    ' The Sr No column is left empty.
                    flx_Import_Excel_List.Rows(i + 1).Item(grdcol.GARRETRA) = dt.Rows(i).Item("menu")
                    flx_Import_Excel_List.Rows(i + 1).Item(grdcol.Excel) = dt.Rows(i).Item("menutype")
                    flx_Import_Excel_List.Rows(i + 1).Item(grdcol.MenuTypeId) = dt.Rows(i).Item("MenuTypeId")
                Next
            End If
            dt = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GARRETRA Messsage - FillGridList")
        End Try
    End Sub


    Private Sub flx_Import_Excel_List_DoubleClick(sender As Object, e As EventArgs) Handles flx_Import_Excel_List.DoubleClick
        ' A RowSel below Rows.Fixed means the header row or no selection, so there is nothing to
        ' open.
        If flx_Import_Excel_List.RowSel < flx_Import_Excel_List.Rows.Fixed Then Exit Sub
        ' The hidden MenuTypeId cell of the selected row identifies which definition the dialog
        ' loads.
        Me.GetImportExcel(flx_Import_Excel_List.Rows(flx_Import_Excel_List.RowSel).Item(grdcol.MenuTypeId))
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Opens the dialog with no MenuTypeId, as opposed to the double-click path, which passes
        ' the selected row's id.
        Me.GetImportExcel("")
    End Sub
    Private Sub GetImportExcel(ByVal strMenuTypeId As String)
        Try
            ' The database name comes from InitializeApp rather than from this form's own
            ' Services.
            Dim objfrm As New frmImportExcels(InitializeApp.service_fetch.GetConnectedDatabaseName)
            objfrm._MenuTypeId = strMenuTypeId
            objfrm._CompId = _CompId
            ' ShowDialog blocks until the dialog closes, so the dispose and the grid reload run
            ' only afterwards.
            objfrm.ShowDialog()
            objfrm.Dispose()
            FillGridList()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GARRETRA Messsage - GetImportExcel")
        End Try
    End Sub
End Class


Public Class ImportExcelWorksheet

#Region "local declarations"

    Private xl_file As String
    Private xl_dataTable As DataTable
    Private temp_dataTable As DataTable

#End Region

    ''' <summary>
    ''' The file is read immediately, so GetData is ready as soon as construction returns. Load
    ''' errors are shown in a message box rather than thrown.
    ''' </summary>
    Public Sub New(ByVal ExcelWorksheet As String)
        xl_file = ExcelWorksheet
        GetExcelWorksheetData()
    End Sub

    Public Sub Dispose()
        Try
            If Not IsNothing(temp_dataTable) Then temp_dataTable.Dispose()
            If Not IsNothing(xl_dataTable) Then xl_dataTable.Dispose()
        Catch ex As Exception

        End Try
    End Sub

#Region "Properties"

    Public ReadOnly Property GetExcelWorksheet() As String
        Get
            GetExcelWorksheet = xl_file
        End Get
    End Property

    Public ReadOnly Property GetData() As DataTable
        Get
            GetData = xl_dataTable
        End Get
    End Property

    ''' <summary>
    ''' As the default property, worksheet("name") returns a new table copied from xl_dataTable that
    ''' holds only that column, keeping duplicate values.
    ''' </summary>
    Default Public ReadOnly Property GetColumnData(ByVal columnname As String) As DataTable
        Get
            If xl_dataTable.Columns.Contains(columnname) Then
                Dim dv As New DataView(xl_dataTable)
                GetColumnData = dv.ToTable(False, columnname)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Data column '" & columnname & "' not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GetColumnData = Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GetColumnNames() As DataTable
        Get
            ' The same temp_dataTable object is rebuilt on every call. Reset clears its columns
            ' and rows, so a table returned earlier changes with it.
            If IsNothing(temp_dataTable) Then
                temp_dataTable = New DataTable
            Else
                temp_dataTable.Reset()
            End If

            Dim dr As DataRow
            Try
                temp_dataTable.Columns.Add("columnname", GetType(String))
                For Each col As DataColumn In xl_dataTable.Columns
                    dr = temp_dataTable.NewRow
                    dr.Item("columnname") = col.ColumnName
                    temp_dataTable.Rows.Add(dr)
                Next
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("[ManageXLDoc: GetColumnNames]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dr = Nothing
            End Try

            GetColumnNames = temp_dataTable
        End Get
    End Property

#End Region

    ' read a excel worksheet into a data table, by creating a schema containing the attributes of each column then
    ' reading in the data.
    Private Function GetExcelWorksheetData() As Boolean

        Dim ckreturn As Boolean = False
        Dim xlbook As C1.C1Excel.C1XLBook = New C1.C1Excel.C1XLBook
        Dim workSheet As C1.C1Excel.XLSheet
        Dim dr As DataRow = Nothing

        Try
            If IsNothing(xl_dataTable) Then xl_dataTable = New DataTable

            xlbook.Load(xl_file)
            workSheet = xlbook.Sheets(0)

            ' The first sheet row supplies the headers. Blank header cells add no column, and
            ' their data is skipped below.
            For c As Integer = 0 To workSheet.Columns.Count - 1
                If Not IsNothing(workSheet(0, c).Value) Then
                    ' Two headers that lowercase to the same name raise an exception here. The
                    ' catch then reports it, and the table keeps only the columns added so far.
                    xl_dataTable.Columns.Add(workSheet(0, c).Value.ToString.ToLower, GetType(Object))
                End If
            Next

            ' A fresh DataRow is made only after the previous one has been added. A sheet row with
            ' no values under named headers is dropped, and its DataRow is reused for the next
            ' sheet row.
            Dim flgAddRow As Boolean = True
            For r As Integer = 1 To workSheet.Rows.Count - 1
                If flgAddRow Then
                    dr = xl_dataTable.NewRow()
                    flgAddRow = False
                End If
                For c As Integer = 0 To workSheet.Columns.Count - 1
                    If Not IsNothing(workSheet(r, c).Value) AndAlso Not IsNothing(workSheet(0, c).Value) Then
                        If workSheet(0, c).Value = "Item" Then
                        End If
                        ' The column is looked up by the header cell's own value, which was
                        ' lowercased only when the column was created.
                        dr(workSheet(0, c).Value) = workSheet(r, c).Value
                        flgAddRow = True

                    End If
                Next

                If flgAddRow Then
                    xl_dataTable.Rows.Add(dr)
                End If

            Next

            ' The result is True only when at least two data rows were added. For example, a sheet
            ' holding a header and one data row gives False.
            ckreturn = xl_dataTable.Rows.Count > 1

        Catch ex As Exception
            ckreturn = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[ManageXLDoc: GetExcelWorksheetData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            workSheet = Nothing
            dr = Nothing
            ' The workbook is disposed whether or not loading succeeded, while the rows already
            ' read stay in xl_dataTable.
            If Not IsNothing(xlbook) Then xlbook.Dispose()
        End Try

        GetExcelWorksheetData = ckreturn

    End Function

End Class
