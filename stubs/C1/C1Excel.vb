' Stand-in for ComponentOne C1Excel (C1.C1Excel): an in-memory workbook of sheets, cells and styles
' whose Save and Load really write and read .xls / .xlsx files, the file work done by NPOI.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports NPOI.SS.UserModel

Namespace C1.C1Excel

    Public Enum FileFormat
        [Default] = 0
        Biff8 = 1
        OpenXml = 2
        Csv = 3
    End Enum

    Public Enum XLAlignHorzEnum
        General = 0
        Left = 1
        Center = 2
        Right = 3
        Fill = 4
        Justify = 5
    End Enum

    Public Enum XLAlignVertEnum
        Top = 0
        Center = 1
        Bottom = 2
        Justify = 3
        Undefined = 4
    End Enum

    ''' <summary>A workbook: a list of sheets, saved to and loaded from Excel files.</summary>
    Public Class C1XLBook
        Inherits Component
        Private ReadOnly _sheets As XLSheetCollection
        Public Property DefaultFont As Font = New Font("Arial", 10)
        Public Property Author As String = ""

        Public Sub New()
            _sheets = New XLSheetCollection(Me)
            _sheets.Add("Sheet1")
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Sheets As XLSheetCollection
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>Empties the book, leaving one empty sheet.</summary>
        Public Sub Clear()
            _sheets.ClearAll()
            _sheets.Add("Sheet1")
        End Sub

        Public Sub Load(fileName As String)
            Load(fileName, FileFormat.Default, True)
        End Sub
        Public Sub Load(fileName As String, format As FileFormat)
            Load(fileName, format, True)
        End Sub
        Public Sub Load(fileName As String, fillSheets As Boolean)
            Load(fileName, FileFormat.Default, fillSheets)
        End Sub
        ''' <summary>
        ''' The format argument is ignored. NPOI's WorkbookFactory picks .xls or .xlsx from the
        ''' file's content, so a CSV file fails to open here, while C1Excel loads Csv as
        ''' comma-separated text.
        ''' </summary>
        Public Sub Load(fileName As String, format As FileFormat, fillSheets As Boolean)
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Load(fs, fillSheets)
            End Using
        End Sub
        Public Sub Load(stream As Stream)
            Load(stream, True)
        End Sub

        ''' <summary>
        ''' Only values and column widths are read into the book. Cell styles, fonts, row heights,
        ''' hidden rows and sheets, and hyperlinks in the file are dropped, whereas C1Excel loads
        ''' them into XLStyle, XLRow and XLSheet objects.
        ''' </summary>
        Private Sub Load(stream As Stream, fillSheets As Boolean)
            Dim wb = WorkbookFactory.Create(stream)
            _sheets.ClearAll()
            Dim evaluator = wb.GetCreationHelper().CreateFormulaEvaluator()
            For i = 0 To wb.NumberOfSheets - 1
                Dim ws = wb.GetSheetAt(i)
                Dim sheet = _sheets.Add(ws.SheetName)
                If Not fillSheets Then Continue For
                For r = 0 To ws.LastRowNum
                    Dim row = ws.GetRow(r)
                    If row Is Nothing Then Continue For
                    If row.LastCellNum <= 0 Then Continue For
                    For c = 0 To row.LastCellNum - 1
                        Dim cell = row.GetCell(c)
                        If cell Is Nothing Then Continue For
                        Dim v = ReadCell(cell, cell.CellType, evaluator)
                        If v IsNot Nothing Then sheet(r, c).Value = v
                    Next
                Next
                Dim lastCol = sheet.Columns.Count
                For c = 0 To lastCol - 1
                    sheet.Columns(c).Width = CInt(ws.GetColumnWidth(c) / 256.0 * 7 * 15)
                Next
            Next
            If _sheets.Count = 0 Then _sheets.Add("Sheet1")
        End Sub

        Private Shared Function ReadCell(cell As ICell, type As CellType, evaluator As IFormulaEvaluator) As Object
            Select Case type
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(cell) Then Return cell.DateCellValue
                    Return cell.NumericCellValue
                Case CellType.String
                    Dim s = cell.StringCellValue
                    Return If(String.IsNullOrEmpty(s), Nothing, s)
                Case CellType.Boolean
                    Return cell.BooleanCellValue
                Case CellType.Formula
                    Return ReadCell(cell, cell.CachedFormulaResultType, evaluator)
            End Select
            Return Nothing
        End Function

        Public Sub Save(fileName As String)
            Dim ext = Path.GetExtension(If(fileName, "")).ToLowerInvariant()
            Save(fileName, If(ext = ".xlsx" OrElse ext = ".xlsm", FileFormat.OpenXml, FileFormat.Biff8))
        End Sub

        Public Sub Save(fileName As String, format As FileFormat)
            If format = FileFormat.Default Then
                Save(fileName)
                Return
            End If
            ' FileFormat.Csv falls through to an .xls (BIFF8) workbook in this stub, while C1Excel
            ' writes comma-separated text when asked for Csv.
            Dim wb As IWorkbook = If(format = FileFormat.OpenXml, CType(New NPOI.XSSF.UserModel.XSSFWorkbook(), IWorkbook), New NPOI.HSSF.UserModel.HSSFWorkbook())
            Dim styles As New Dictionary(Of XLStyle, ICellStyle)
            Dim dateStyle As ICellStyle = Nothing
            ' Only cell values, cell styles and column widths reach the file. Row heights, row and
            ' column styles, hidden rows, columns and sheets, and cell hyperlinks set on the book
            ' are not written, although C1Excel saves all of them.
            For Each sheet As XLSheet In _sheets
                Dim ws = wb.CreateSheet(sheet.Name)
                For Each kv In sheet.CellMap
                    Dim r = kv.Key.Y, c = kv.Key.X
                    Dim cell = kv.Value
                    Dim row = If(ws.GetRow(r), ws.CreateRow(r))
                    Dim xc = row.CreateCell(c)
                    Dim v = cell.Value
                    If TypeOf v Is DateTime Then
                        xc.SetCellValue(CDate(v))
                    ElseIf TypeOf v Is Boolean Then
                        xc.SetCellValue(CBool(v))
                    ElseIf v IsNot Nothing AndAlso Global.C1.Win.C1FlexGrid.C1FlexGridBase.IsNumericType(v.GetType()) Then
                        xc.SetCellValue(Convert.ToDouble(v))
                    ElseIf v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then
                        xc.SetCellValue(Convert.ToString(v))
                    End If
                    If cell.Style IsNot Nothing Then
                        Dim cs As ICellStyle = Nothing
                        If Not styles.TryGetValue(cell.Style, cs) Then
                            cs = MakeStyle(wb, cell.Style, TypeOf v Is DateTime)
                            styles(cell.Style) = cs
                        End If
                        xc.CellStyle = cs
                    ElseIf TypeOf v Is DateTime Then
                        If dateStyle Is Nothing Then
                            dateStyle = wb.CreateCellStyle()
                            dateStyle.DataFormat = wb.CreateDataFormat().GetFormat("dd/mm/yyyy")
                        End If
                        xc.CellStyle = dateStyle
                    End If
                Next
                For Each kv In sheet.Columns.Widths
                    If kv.Value > 0 Then ws.SetColumnWidth(kv.Key, Math.Min(255 * 256, CInt(kv.Value / 15.0 / 7.0 * 256)))
                Next
            Next
            If wb.NumberOfSheets = 0 Then wb.CreateSheet("Sheet1")
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
        End Sub

        Private Shared Function MakeStyle(wb As IWorkbook, st As XLStyle, isDate As Boolean) As ICellStyle
            Dim cs = wb.CreateCellStyle()
            If st.Font IsNot Nothing Then
                Dim f = wb.CreateFont()
                f.FontName = st.Font.Name
                f.FontHeightInPoints = st.Font.SizeInPoints
                f.IsBold = st.Font.Bold
                f.IsItalic = st.Font.Italic
                If st.Font.Underline Then f.Underline = FontUnderlineType.Single
                If Not st.ForeColor.IsEmpty Then f.Color = NearestColor(wb, st.ForeColor)
                cs.SetFont(f)
            ElseIf Not st.ForeColor.IsEmpty Then
                Dim f = wb.CreateFont()
                f.Color = NearestColor(wb, st.ForeColor)
                cs.SetFont(f)
            End If
            Dim fmt = st.Format
            If String.IsNullOrEmpty(fmt) AndAlso isDate Then fmt = "dd/mm/yyyy"
            If Not String.IsNullOrEmpty(fmt) Then cs.DataFormat = wb.CreateDataFormat().GetFormat(fmt)
            Select Case st.AlignHorz
                Case XLAlignHorzEnum.Left : cs.Alignment = HorizontalAlignment.Left
                Case XLAlignHorzEnum.Center : cs.Alignment = HorizontalAlignment.Center
                Case XLAlignHorzEnum.Right : cs.Alignment = HorizontalAlignment.Right
                Case XLAlignHorzEnum.Fill : cs.Alignment = HorizontalAlignment.Fill
                Case XLAlignHorzEnum.Justify : cs.Alignment = HorizontalAlignment.Justify
            End Select
            Select Case st.AlignVert
                Case XLAlignVertEnum.Top : cs.VerticalAlignment = VerticalAlignment.Top
                Case XLAlignVertEnum.Center : cs.VerticalAlignment = VerticalAlignment.Center
                Case XLAlignVertEnum.Bottom : cs.VerticalAlignment = VerticalAlignment.Bottom
            End Select
            cs.WrapText = st.WordWrap
            If Not st.BackColor.IsEmpty Then
                cs.FillForegroundColor = NearestColor(wb, st.BackColor)
                cs.FillPattern = FillPattern.SolidForeground
            End If
            Return cs
        End Function

        Private Shared Function NearestColor(wb As IWorkbook, c As Color) As Short
            Dim h = TryCast(wb, NPOI.HSSF.UserModel.HSSFWorkbook)
            If h IsNot Nothing Then
                Dim pc = h.GetCustomPalette().FindSimilarColor(c.R, c.G, c.B)
                If pc IsNot Nothing Then Return pc.Indexed
            End If
            ' the standard palette of the Excel 97 colours, nearest by distance
            Dim best As Short = IndexedColors.Automatic.Index, bestD = Integer.MaxValue
            For Each ic In {IndexedColors.Black, IndexedColors.White, IndexedColors.Red, IndexedColors.BrightGreen, IndexedColors.Blue,
                            IndexedColors.Yellow, IndexedColors.Pink, IndexedColors.Turquoise, IndexedColors.DarkRed, IndexedColors.Green,
                            IndexedColors.DarkBlue, IndexedColors.DarkYellow, IndexedColors.Violet, IndexedColors.Teal, IndexedColors.Grey25Percent,
                            IndexedColors.Grey50Percent, IndexedColors.LightYellow, IndexedColors.LightGreen, IndexedColors.LightBlue, IndexedColors.Orange}
                Dim rgb = ic.RGB
                Dim d = Sq(rgb(0) - CInt(c.R)) + Sq(rgb(1) - CInt(c.G)) + Sq(rgb(2) - CInt(c.B))
                If d < bestD Then bestD = d : best = ic.Index
            Next
            Return best
        End Function
        Private Shared Function Sq(x As Integer) As Integer
            Return x * x
        End Function
    End Class

    Public Class XLSheetCollection
        Implements IEnumerable
        Private ReadOnly _book As C1XLBook
        Private ReadOnly _list As New List(Of XLSheet)
        Friend Sub New(book As C1XLBook)
            _book = book
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As XLSheet
            Get
                Return _list(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(name As String) As XLSheet
            Get
                Return _list.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function Add() As XLSheet
            Return Add("Sheet" & (_list.Count + 1))
        End Function
        Public Function Add(name As String) As XLSheet
            Dim s = New XLSheet(_book) With {.Name = name}
            _list.Add(s)
            Return s
        End Function
        Public Function Insert(index As Integer, name As String) As XLSheet
            Dim s = New XLSheet(_book) With {.Name = name}
            _list.Insert(index, s)
            Return s
        End Function
        Public Sub Remove(name As String)
            Dim s = Item(name)
            If s IsNot Nothing Then _list.Remove(s)
        End Sub
        Public Sub RemoveAt(index As Integer)
            _list.RemoveAt(index)
        End Sub
        Public Function IndexOf(name As String) As Integer
            Return _list.FindIndex(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Function Contains(name As String) As Boolean
            Return IndexOf(name) >= 0
        End Function
        Friend Sub ClearAll()
            _list.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>One sheet: cells made on first use, counted rows and columns, column widths in twips.</summary>
    Public Class XLSheet
        Private ReadOnly _book As C1XLBook
        Friend ReadOnly CellMap As New SortedDictionary(Of Point, XLCell)(New PointOrder())
        Private ReadOnly _rows As XLRowCollection
        Private ReadOnly _cols As XLColumnCollection
        Public Property Name As String = "Sheet1"
        Public Property Visible As Boolean = True

        Friend Sub New(book As C1XLBook)
            _book = book
            _rows = New XLRowCollection(Me)
            _cols = New XLColumnCollection(Me)
        End Sub

        Public ReadOnly Property Book As C1XLBook
            Get
                Return _book
            End Get
        End Property

        Default Public ReadOnly Property Item(row As Integer, col As Integer) As XLCell
            Get
                Return GetCell(row, col, True)
            End Get
        End Property

        Public Function GetCell(row As Integer, col As Integer) As XLCell
            Return GetCell(row, col, False)
        End Function

        Private Function GetCell(row As Integer, col As Integer, create As Boolean) As XLCell
            If row < 0 OrElse col < 0 Then Throw New ArgumentOutOfRangeException()
            Dim key = New Point(col, row)
            Dim c As XLCell = Nothing
            If Not CellMap.TryGetValue(key, c) AndAlso create Then
                c = New XLCell()
                CellMap(key) = c
            End If
            Return c
        End Function

        Public ReadOnly Property Rows As XLRowCollection
            Get
                Return _rows
            End Get
        End Property
        Public ReadOnly Property Columns As XLColumnCollection
            Get
                Return _cols
            End Get
        End Property

        Friend Function RowCount() As Integer
            Dim n = 0
            For Each k In CellMap.Keys
                n = Math.Max(n, k.Y + 1)
            Next
            Return n
        End Function
        Friend Function ColCount() As Integer
            Dim n = 0
            For Each k In CellMap.Keys
                n = Math.Max(n, k.X + 1)
            Next
            Return n
        End Function

        Private Class PointOrder
            Implements IComparer(Of Point)
            Public Function Compare(a As Point, b As Point) As Integer Implements IComparer(Of Point).Compare
                If a.Y <> b.Y Then Return a.Y.CompareTo(b.Y)
                Return a.X.CompareTo(b.X)
            End Function
        End Class
    End Class

    Public Class XLCell
        Public Property Value As Object
        Public Property Style As XLStyle
        Public Property Hyperlink As String

        ''' <summary>The cell's value as text.</summary>
        Public Property Text As String
            Get
                Return If(Value Is Nothing, "", Convert.ToString(Value))
            End Get
            Set(v As String)
                Value = v
            End Set
        End Property

        Public Sub SetValue(value As Object, style As XLStyle)
            Me.Value = value
            Me.Style = style
        End Sub
        Public Sub SetValue(value As Object)
            Me.Value = value
        End Sub
    End Class

    Public Class XLRow
        Public Property Height As Integer = -1
        Public Property Style As XLStyle
        Public Property Visible As Boolean = True
    End Class

    Public Class XLRowCollection
        Private ReadOnly _sheet As XLSheet
        Private ReadOnly _rows As New Dictionary(Of Integer, XLRow)
        Friend Sub New(sheet As XLSheet)
            _sheet = sheet
        End Sub
        ''' <summary>One more than the last row that holds a cell.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Dim n = _sheet.RowCount()
                For Each k In _rows.Keys
                    n = Math.Max(n, k + 1)
                Next
                Return n
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As XLRow
            Get
                Dim r As XLRow = Nothing
                If Not _rows.TryGetValue(index, r) Then
                    r = New XLRow()
                    _rows(index) = r
                End If
                Return r
            End Get
        End Property
    End Class

    Public Class XLColumn
        Public Property Width As Integer = -1
        Public Property Style As XLStyle
        Public Property Visible As Boolean = True
    End Class

    Public Class XLColumnCollection
        Private ReadOnly _sheet As XLSheet
        Private ReadOnly _cols As New Dictionary(Of Integer, XLColumn)
        Friend Sub New(sheet As XLSheet)
            _sheet = sheet
        End Sub
        ''' <summary>One more than the last column that holds a cell.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Dim n = _sheet.ColCount()
                For Each k In _cols.Keys
                    n = Math.Max(n, k + 1)
                Next
                Return n
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As XLColumn
            Get
                Dim c As XLColumn = Nothing
                If Not _cols.TryGetValue(index, c) Then
                    c = New XLColumn()
                    _cols(index) = c
                End If
                Return c
            End Get
        End Property
        Friend ReadOnly Property Widths As IEnumerable(Of KeyValuePair(Of Integer, Integer))
            Get
                Return _cols.Select(Function(kv) New KeyValuePair(Of Integer, Integer)(kv.Key, kv.Value.Width))
            End Get
        End Property
    End Class

    ''' <summary>Formatting of cells: font, number format, alignment and colours.</summary>
    Public Class XLStyle
        Private ReadOnly _book As C1XLBook
        Public Sub New(book As C1XLBook)
            _book = book
        End Sub
        Public Property Font As Font
        Public Property Format As String = ""
        Public Property AlignHorz As XLAlignHorzEnum = XLAlignHorzEnum.General
        Public Property AlignVert As XLAlignVertEnum = XLAlignVertEnum.Undefined
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property WordWrap As Boolean
    End Class
End Namespace
