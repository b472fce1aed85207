' Stand-in for DevExpress Spreadsheet (DevExpress.Spreadsheet document model and DevExpress.XtraSpreadsheet
' SpreadsheetControl): a workbook of worksheets whose cells are held in an NPOI workbook, so that loading and
' saving really read and write .xlsx / .xlsm / .xls files (template styles and formulas are kept), shown and
' edited in one grid per worksheet.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace DevExpress.Spreadsheet

    Public Enum DocumentFormat
        Undefined = 0
        Xlsx = 1
        Xlsm = 2
        Xls = 3
        Csv = 4
        Text = 5
    End Enum

    ''' <summary>A spreadsheet document: its worksheets.</summary>
    Public Interface IWorkbook
        ReadOnly Property Worksheets As WorksheetCollection
    End Interface

    ''' <summary>The worksheets of a workbook, by position or by name (case-insensitive, as in Excel).</summary>
    Public Class WorksheetCollection
        Implements IEnumerable(Of Worksheet)
        Private ReadOnly _items As New List(Of Worksheet)

        Friend Sub New(book As Workbook)
            For i As Integer = 0 To book.Npoi.NumberOfSheets - 1
                _items.Add(New Worksheet(book, book.Npoi.GetSheetAt(i)))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                Return _items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Worksheet
            Get
                For Each ws In _items
                    If String.Equals(ws.Name, name, StringComparison.OrdinalIgnoreCase) Then Return ws
                Next
                Throw New ArgumentException("No worksheet named '" & name & "'.")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Worksheet) Implements IEnumerable(Of Worksheet).GetEnumerator
            Return _items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ''' <summary>One worksheet; Cells("B7") gives a cell by its A1 reference.</summary>
    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As ISheet
        Private ReadOnly _cells As CellCollection

        Friend Sub New(book As Workbook, sheet As ISheet)
            Me.Book = book
            Me.Sheet = sheet
            _cells = New CellCollection(Me)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Sheet.SheetName
            End Get
        End Property

        Public ReadOnly Property Cells As CellCollection
            Get
                Return _cells
            End Get
        End Property
    End Class

    Public Class CellCollection
        Private ReadOnly _sheet As Worksheet
        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(reference As String) As Cell
            Get
                Dim r As New CellReference(reference)
                Return New Cell(_sheet, r.Row, r.Col)
            End Get
        End Property

        Default Public ReadOnly Property Item(rowIndex As Integer, columnIndex As Integer) As Cell
            Get
                Return New Cell(_sheet, rowIndex, columnIndex)
            End Get
        End Property
    End Class

    ''' <summary>A cell of a worksheet (zero-based row and column).</summary>
    Public Class Cell
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer

        Friend Sub New(sheet As Worksheet, row As Integer, col As Integer)
            _sheet = sheet
            _row = row
            _col = col
        End Sub

        ''' <summary>Sets the cell as if the text were typed: "=..." is a formula, numbers and TRUE/FALSE
        ''' become values, an empty text clears the cell, a leading apostrophe keeps the rest as text.</summary>
        Public Sub SetValueFromText(text As String)
            Dim r = _sheet.Sheet.GetRow(_row)
            If r Is Nothing Then r = _sheet.Sheet.CreateRow(_row)
            Dim c = r.GetCell(_col)
            If c Is Nothing Then c = r.CreateCell(_col)
            Dim d As Double
            Dim b As Boolean
            If String.IsNullOrEmpty(text) Then
                c.SetBlank()
            ElseIf text.StartsWith("'") Then
                c.SetCellValue(text.Substring(1))
            ElseIf text.StartsWith("=") AndAlso text.Length > 1 Then
                c.SetCellFormula(text.Substring(1))
            ElseIf Double.TryParse(text, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then
                c.SetCellValue(d)
            ElseIf Boolean.TryParse(text, b) Then
                c.SetCellValue(b)
            Else
                c.SetCellValue(text)
            End If
            _sheet.Book.OnCellChanged(_sheet)
        End Sub
    End Class

    ''' <summary>The document behind a SpreadsheetControl: an NPOI workbook.</summary>
    Friend Class Workbook
        Implements IWorkbook
        Friend ReadOnly Npoi As NPOI.SS.UserModel.IWorkbook
        Private ReadOnly _sheets As WorksheetCollection
        Friend Event CellChanged(sheet As Worksheet)

        Friend Sub New(npoiBook As NPOI.SS.UserModel.IWorkbook)
            Npoi = npoiBook
            If Npoi.NumberOfSheets = 0 Then Npoi.CreateSheet("Sheet1")
            _sheets = New WorksheetCollection(Me)
        End Sub

        Public ReadOnly Property Worksheets As WorksheetCollection Implements IWorkbook.Worksheets
            Get
                Return _sheets
            End Get
        End Property

        Friend Sub OnCellChanged(sheet As Worksheet)
            RaiseEvent CellChanged(sheet)
        End Sub

        ''' <summary>The text a cell shows: its formatted value, formulas worked out where NPOI can.</summary>
        Friend Function DisplayText(sheet As ISheet, row As Integer, col As Integer) As String
            Dim r = sheet.GetRow(row)
            If r Is Nothing Then Return ""
            Dim c = r.GetCell(col)
            If c Is Nothing Then Return ""
            Dim f As New DataFormatter()
            Try
                Return f.FormatCellValue(c, Npoi.GetCreationHelper().CreateFormulaEvaluator())
            Catch
                Return f.FormatCellValue(c)
            End Try
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraSpreadsheet

    Public Enum DocumentCapability
        [Default] = 0
        Disabled = 1
        Enabled = 2
        Hidden = 3
    End Enum

    Public Class WorksheetBehaviorOptions
        Public Property Delete As DocumentCapability
        Public Property Hide As DocumentCapability
        Public Property Insert As DocumentCapability
        Public Property Rename As DocumentCapability
        Public Property Unhide As DocumentCapability
    End Class

    Public Class SpreadsheetBehaviorOptions
        Public Property ShowPopupMenu As DocumentCapability
        Public Property Zooming As DocumentCapability
        Public ReadOnly Property Worksheet As New WorksheetBehaviorOptions()
    End Class

    Public Class TextImportOptions
        Public Property Encoding As System.Text.Encoding
    End Class

    Public Class SpreadsheetImportOptions
        Public ReadOnly Property Csv As New TextImportOptions()
        Public ReadOnly Property Txt As New TextImportOptions()
    End Class

    Public Class SpreadsheetControlOptions
        Public ReadOnly Property Behavior As New SpreadsheetBehaviorOptions()
        Public ReadOnly Property Import As New SpreadsheetImportOptions()
    End Class

    ''' <summary>Shows a workbook, one tab and grid per worksheet; typed cells go through SetValueFromText.</summary>
    Public Class SpreadsheetControl
        Inherits Control
        Private ReadOnly _tabs As New TabControl() With {.Dock = DockStyle.Fill, .Alignment = TabAlignment.Bottom}
        Private WithEvents _book As Global.DevExpress.Spreadsheet.Workbook
        Private _format As Global.DevExpress.Spreadsheet.DocumentFormat = Global.DevExpress.Spreadsheet.DocumentFormat.Xlsx

        ''' <summary>
        ''' The behavior and import options are only kept here, and nothing in this stub reads them.
        ''' The DevExpress control applies them, for example to turn off the popup menu or zooming,
        ''' to block inserting, deleting or renaming worksheets, and to pick the encoding for CSV
        ''' and text imports.
        ''' </summary>
        Public ReadOnly Property Options As New SpreadsheetControlOptions()

        Public Sub New()
            Controls.Add(_tabs)
            CreateNewDocument()
        End Sub

        Public ReadOnly Property Document As Global.DevExpress.Spreadsheet.IWorkbook
            Get
                Return _book
            End Get
        End Property

        Public Function CreateNewDocument() As Boolean
            SetBook(New NPOI.XSSF.UserModel.XSSFWorkbook(), Global.DevExpress.Spreadsheet.DocumentFormat.Xlsx)
            Return True
        End Function

        ''' <summary>
        ''' The format argument is only stored, for the file filter of SaveDocumentAs. NPOI picks
        ''' the file type from the content, so a CSV or text file, which the DevExpress control can
        ''' load, is not read by this stub.
        ''' </summary>
        Public Function LoadDocument(fileName As String, format As Global.DevExpress.Spreadsheet.DocumentFormat) As Boolean
            Dim bytes = File.ReadAllBytes(fileName)
            Using ms As New MemoryStream(bytes)
                SetBook(WorkbookFactory.Create(ms), format)
            End Using
            Return True
        End Function

        Public Function LoadDocument(fileName As String) As Boolean
            Return LoadDocument(fileName, Global.DevExpress.Spreadsheet.DocumentFormat.Undefined)
        End Function

        ''' <summary>Writes the document to a file (an .xls document stays .xls, the others are Open XML).</summary>
        Public Sub SaveDocument(fileName As String)
            ' The DevExpress control takes the format from the extension of fileName. This stub
            ' always writes the format of its NPOI workbook, so an XSSF workbook saved under a
            ' name ending in .csv or .xls still gets an Open XML file.
            For i As Integer = 0 To _book.Npoi.NumberOfSheets - 1 : _book.Npoi.GetSheetAt(i).ForceFormulaRecalculation = True : Next
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                _book.Npoi.Write(fs, True)
            End Using
        End Sub

        ''' <summary>Asks for a file name and saves the document there.</summary>
        Public Function SaveDocumentAs(owner As IWin32Window) As Boolean
            Using dlg As New SaveFileDialog()
                If TypeOf _book.Npoi Is NPOI.HSSF.UserModel.HSSFWorkbook Then
                    dlg.Filter = "Excel 97-2003 Workbook (*.xls)|*.xls"
                ElseIf _format = Global.DevExpress.Spreadsheet.DocumentFormat.Xlsm Then
                    dlg.Filter = "Excel Macro-Enabled Workbook (*.xlsm)|*.xlsm|Excel Workbook (*.xlsx)|*.xlsx"
                Else
                    dlg.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
                End If
                If dlg.ShowDialog(owner) <> DialogResult.OK Then Return False
                SaveDocument(dlg.FileName)
                Return True
            End Using
        End Function

        Private Sub SetBook(npoiBook As NPOI.SS.UserModel.IWorkbook, format As Global.DevExpress.Spreadsheet.DocumentFormat)
            _book = New Global.DevExpress.Spreadsheet.Workbook(npoiBook)
            _format = format
            _tabs.TabPages.Clear()
            For Each ws In _book.Worksheets
                Dim page As New TabPage(ws.Name)
                page.Controls.Add(MakeGrid(ws))
                _tabs.TabPages.Add(page)
            Next
        End Sub

        Private Function MakeGrid(ws As Global.DevExpress.Spreadsheet.Worksheet) As DataGridView
            Dim g As New DataGridView() With {.Dock = DockStyle.Fill, .VirtualMode = True, .AllowUserToAddRows = False,
                                              .AllowUserToDeleteRows = False, .RowHeadersWidth = 50}
            Dim lastCol As Integer = 0
            For Each r As IRow In ws.Sheet
                If r.LastCellNum > lastCol Then lastCol = r.LastCellNum
            Next
            For i As Integer = 0 To Math.Max(lastCol, 26) - 1
                g.Columns.Add("C" & i, CellReference.ConvertNumToColString(i))
            Next
            g.RowCount = Math.Max(ws.Sheet.LastRowNum + 1, 100)
            For i As Integer = 0 To g.RowCount - 1
                g.Rows(i).HeaderCell.Value = CStr(i + 1)
            Next
            g.Tag = ws
            AddHandler g.CellValueNeeded, Sub(s, e) e.Value = _book.DisplayText(ws.Sheet, e.RowIndex, e.ColumnIndex)
            AddHandler g.CellValuePushed, Sub(s, e) ws.Cells(e.RowIndex, e.ColumnIndex).SetValueFromText(If(e.Value Is Nothing, "", CStr(e.Value)))
            Return g
        End Function

        Private Sub _book_CellChanged(sheet As Global.DevExpress.Spreadsheet.Worksheet) Handles _book.CellChanged
            For Each page As TabPage In _tabs.TabPages
                Dim g = TryCast(If(page.Controls.Count > 0, page.Controls(0), Nothing), DataGridView)
                If g IsNot Nothing AndAlso g.Tag Is sheet Then g.Invalidate()
            Next
        End Sub
    End Class

End Namespace
