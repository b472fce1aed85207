' Stand-in for Microsoft.Office.Interop.Excel (the Excel automation library), for the members
' SLReport's export calls: a workbook of sheets whose cells hold values, bold rows, fill colours
' and column widths, saved in the kind its file name asks for, as Excel's SaveAs does: an Excel
' workbook for .xlsx or .xls (written with NPOI), else an XML Spreadsheet (SpreadsheetML) file.
Imports System.Xml

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Application
        Private ReadOnly mBooks As New Workbooks(Me)
        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mBooks
            End Get
        End Property
        Friend Function Sheet() As Worksheet
            If mBooks.Count = 0 Then mBooks.Add(Nothing)
            Return mBooks(mBooks.Count - 1).ActiveSheet
        End Function
        ''' <summary>The cell A1 of the active sheet; its Cells(r, c) count from there.</summary>
        Public ReadOnly Property ActiveCell As Range
            Get
                Return New Range(Sheet(), 1, 1)
            End Get
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return ActiveCell
            End Get
        End Property
        Public Sub Quit()
            mBooks.Clear()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Inherits List(Of Workbook)
        Private ReadOnly oApp As Application
        Friend Sub New(ByVal app As Application)
            oApp = app
        End Sub
        ''' <summary>
        ''' The template argument is ignored and each new workbook gets one empty sheet named
        ''' Sheet1, whereas Excel's Workbooks.Add can base the workbook on a template file or a
        ''' sheet type.
        ''' </summary>
        Public Overloads Function Add(ByVal oTemplate As Object) As Workbook
            Dim oBook As New Workbook
            MyBase.Add(oBook)
            Return oBook
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Sheets As New Dictionary(Of String, Worksheet)(StringComparer.OrdinalIgnoreCase)
        Public Sub New()
            Sheets.Add("Sheet1", New Worksheet("Sheet1"))
        End Sub
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Sheets.Values.First()
            End Get
        End Property
        ''' <summary>
        ''' Close does nothing in this stub: the workbook stays in Workbooks and nothing is saved,
        ''' while Excel's Close closes it and can save it under the given name.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
        End Sub
    End Class

    Public Class Worksheet
        Public ReadOnly Property Name As String
        Friend ReadOnly Values As New Dictionary(Of Point, Object)
        Friend ReadOnly BoldRows As New HashSet(Of Integer)
        Friend ReadOnly Fills As New Dictionary(Of Point, Integer)
        Friend ReadOnly Widths As New Dictionary(Of Integer, Double)

        Public Sub New(ByVal cName As String)
            Name = cName
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1)
            End Get
        End Property

        ''' <summary>Writes the cells as an Excel workbook (.xlsx, .xls) or else as an XML Spreadsheet 2003 workbook.</summary>
        Public Sub SaveAs(ByVal Filename As String, ParamArray aRest As Object())
            ' Every argument after the file name, FileFormat included, is ignored and the
            ' extension alone picks the format, whereas Excel's SaveAs writes the format
            ' FileFormat names.
            Dim cExt = System.IO.Path.GetExtension(Filename).ToLowerInvariant()
            If cExt = ".xlsx" OrElse cExt = ".xls" Then
                SaveWorkbook(Filename, cExt = ".xlsx")
                Return
            End If
            Const ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
            Using w = XmlWriter.Create(Filename, New XmlWriterSettings With {.Indent = True})
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("Workbook", ss)
                w.WriteAttributeString("xmlns", "ss", Nothing, ss)
                w.WriteStartElement("Styles", ss)
                Dim aStyles As New List(Of String)
                For Each nRow In BoldRows
                    For Each oKey In Values.Keys.Where(Function(k) k.Y = nRow)
                        StyleId(oKey, aStyles)
                    Next
                Next
                For Each oKey In Fills.Keys
                    StyleId(oKey, aStyles)
                Next
                For Each cStyle In aStyles
                    Dim a = cStyle.Split("|"c)
                    w.WriteStartElement("Style", ss)
                    w.WriteAttributeString("ID", ss, cStyle)
                    If a(0) = "B" Then
                        w.WriteStartElement("Font", ss) : w.WriteAttributeString("Bold", ss, "1") : w.WriteEndElement()
                    End If
                    If a(1) <> "" Then
                        Dim n = CInt(a(1))
                        w.WriteStartElement("Interior", ss)
                        w.WriteAttributeString("Color", ss, String.Format("#{0:X2}{1:X2}{2:X2}", n And &HFF, (n >> 8) And &HFF, (n >> 16) And &HFF))
                        w.WriteAttributeString("Pattern", ss, "Solid")
                        w.WriteEndElement()
                    End If
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteStartElement("Worksheet", ss)
                w.WriteAttributeString("Name", ss, Name)
                w.WriteStartElement("Table", ss)
                Dim nCols = If(Values.Count = 0, 0, Values.Keys.Max(Function(k) k.X))
                For c As Integer = 1 To nCols
                    w.WriteStartElement("Column", ss)
                    w.WriteAttributeString("Index", ss, c.ToString())
                    If Widths.ContainsKey(c) Then w.WriteAttributeString("Width", ss, (Widths(c) * 5.25).ToString(Globalization.CultureInfo.InvariantCulture))
                    w.WriteEndElement()
                Next
                For Each nRow In Values.Keys.Select(Function(k) k.Y).Distinct().OrderBy(Function(n) n)
                    w.WriteStartElement("Row", ss)
                    w.WriteAttributeString("Index", ss, nRow.ToString())
                    For Each oKey In Values.Keys.Where(Function(k) k.Y = nRow).OrderBy(Function(k) k.X)
                        Dim oVal = Values(oKey)
                        w.WriteStartElement("Cell", ss)
                        w.WriteAttributeString("Index", ss, oKey.X.ToString())
                        Dim cStyle = StyleId(oKey, Nothing)
                        If cStyle <> "" Then w.WriteAttributeString("StyleID", ss, cStyle)
                        w.WriteStartElement("Data", ss)
                        Dim lNum = TypeOf oVal Is Decimal OrElse TypeOf oVal Is Double OrElse TypeOf oVal Is Single OrElse TypeOf oVal Is Integer OrElse TypeOf oVal Is Long OrElse TypeOf oVal Is Short
                        w.WriteAttributeString("Type", ss, If(lNum, "Number", "String"))
                        w.WriteString(If(lNum, Convert.ToString(oVal, Globalization.CultureInfo.InvariantCulture), If(oVal Is Nothing OrElse oVal Is DBNull.Value, "", oVal.ToString())))
                        w.WriteEndElement()
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
        End Sub

        Private Sub SaveWorkbook(ByVal Filename As String, ByVal lOpenXml As Boolean)
            Dim oBook As NPOI.SS.UserModel.IWorkbook = If(lOpenXml, CType(New NPOI.XSSF.UserModel.XSSFWorkbook(), NPOI.SS.UserModel.IWorkbook), New NPOI.HSSF.UserModel.HSSFWorkbook())
            Dim oSheet = oBook.CreateSheet(Name)
            Dim oStyles As New Dictionary(Of String, NPOI.SS.UserModel.ICellStyle)
            ' Only cells that were given a value are written, so a fill or bold row on an empty
            ' cell is lost, unlike Excel, which keeps the formatting of empty cells.
            For Each oKey In Values.Keys
                Dim oRow = If(oSheet.GetRow(oKey.Y - 1), oSheet.CreateRow(oKey.Y - 1))
                Dim oCell = oRow.CreateCell(oKey.X - 1)
                Dim oVal = Values(oKey)
                ' Date and Boolean values are not among these types and go out as text, whereas
                ' Excel stores a Date as a date serial number and True/False as logical values.
                If TypeOf oVal Is Decimal OrElse TypeOf oVal Is Double OrElse TypeOf oVal Is Single OrElse TypeOf oVal Is Integer OrElse TypeOf oVal Is Long OrElse TypeOf oVal Is Short Then
                    oCell.SetCellValue(Convert.ToDouble(oVal))
                ElseIf oVal IsNot Nothing AndAlso oVal IsNot DBNull.Value Then
                    oCell.SetCellValue(oVal.ToString())
                End If
                Dim cStyle = StyleId(oKey, Nothing)
                If cStyle = "" Then Continue For
                If Not oStyles.ContainsKey(cStyle) Then
                    Dim oStyle = oBook.CreateCellStyle()
                    Dim a = cStyle.Split("|"c)
                    If a(0) = "B" Then
                        Dim oFont = oBook.CreateFont()
                        oFont.IsBold = True
                        oStyle.SetFont(oFont)
                    End If
                    If a(1) <> "" Then
                        Dim n = CInt(a(1))
                        Dim aRgb = New Byte() {CByte(n And &HFF), CByte((n >> 8) And &HFF), CByte((n >> 16) And &HFF)}
                        If lOpenXml Then
                            CType(oStyle, NPOI.XSSF.UserModel.XSSFCellStyle).SetFillForegroundColor(New NPOI.XSSF.UserModel.XSSFColor(aRgb))
                        Else
                            oStyle.FillForegroundColor = CType(oBook, NPOI.HSSF.UserModel.HSSFWorkbook).GetCustomPalette().FindSimilarColor(aRgb(0), aRgb(1), aRgb(2)).Indexed
                        End If
                        oStyle.FillPattern = NPOI.SS.UserModel.FillPattern.SolidForeground
                    End If
                    oStyles(cStyle) = oStyle
                End If
                oCell.CellStyle = oStyles(cStyle)
            Next
            For Each nCol In Widths.Keys
                oSheet.SetColumnWidth(nCol - 1, CInt(Math.Min(255, Widths(nCol)) * 256))
            Next
            Using oFile As New System.IO.FileStream(Filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                oBook.Write(oFile)
            End Using
        End Sub

        Private Function StyleId(ByVal oKey As Point, ByVal aStyles As List(Of String)) As String
            Dim lBold = BoldRows.Contains(oKey.Y)
            Dim lFill = Fills.ContainsKey(oKey)
            If Not lBold AndAlso Not lFill Then Return ""
            Dim cId = If(lBold, "B", "") & "|" & If(lFill, Fills(oKey).ToString(), "")
            If aStyles IsNot Nothing AndAlso Not aStyles.Contains(cId) Then aStyles.Add(cId)
            Return cId
        End Function
    End Class

    ''' <summary>A cell of a sheet (row, column from 1); Item(r, c) counts from this cell.</summary>
    Public Class Range
        Private ReadOnly oSheet As Worksheet
        Private ReadOnly nRow As Integer
        Private ReadOnly nCol As Integer
        Private ReadOnly lWholeRow As Boolean

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal col As Integer, Optional ByVal wholeRow As Boolean = False)
            oSheet = sheet
            nRow = row
            nCol = col
            lWholeRow = wholeRow
        End Sub

        ''' <summary>Reading gives the cell; setting stores the value in it.</summary>
        Default Public Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Return New Range(oSheet, nRow + CInt(RowIndex) - 1, nCol + CInt(ColumnIndex) - 1)
            End Get
            Set(ByVal value As Object)
                Dim oCell = New Range(oSheet, nRow + CInt(RowIndex) - 1, nCol + CInt(ColumnIndex) - 1)
                oCell.Value = If(TypeOf value Is Range, CType(value, Range).Value, value)
            End Set
        End Property

        Public Property Value As Object
            Get
                Dim o As Object = Nothing
                oSheet.Values.TryGetValue(New Point(nCol, nRow), o)
                Return o
            End Get
            Set(ByVal v As Object)
                oSheet.Values(New Point(nCol, nRow)) = v
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                ' Setting Value on this range stores it in column 1 of the row only, unlike Excel,
                ' where EntireRow.Value fills every cell of the row.
                Return New Range(oSheet, nRow, 1, True)
            End Get
        End Property

        Public ReadOnly Property Font As RangeFont
            Get
                Return New RangeFont(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As RangeInterior
            Get
                Return New RangeInterior(Me)
            End Get
        End Property

        Public Property ColumnWidth As Object
            Get
                Dim n As Double = 8.43
                oSheet.Widths.TryGetValue(nCol, n)
                Return n
            End Get
            Set(ByVal value As Object)
                oSheet.Widths(nCol) = CDbl(value)
            End Set
        End Property

        ''' <summary>Widths follow the content when the sheet is read; nothing to keep.</summary>
        Public Sub AutoFit()
        End Sub

        Public Class RangeFont
            Private ReadOnly oRange As Range
            Friend Sub New(ByVal r As Range)
                oRange = r
            End Sub
            Public Property Bold As Object
                Get
                    Return oRange.oSheet.BoldRows.Contains(oRange.nRow)
                End Get
                Set(ByVal value As Object)
                    ' Bold is kept per row, so setting it on one cell bolds the whole row and
                    ' clearing it clears the row, whereas Excel's Font.Bold affects only the cells
                    ' of the range.
                    If CBool(value) Then oRange.oSheet.BoldRows.Add(oRange.nRow) Else oRange.oSheet.BoldRows.Remove(oRange.nRow)
                End Set
            End Property
        End Class

        Public Class RangeInterior
            Private ReadOnly oRange As Range
            Friend Sub New(ByVal r As Range)
                oRange = r
            End Sub
            ''' <summary>An RGB() colour (red in the low byte) as Excel takes it.</summary>
            Public Property Color As Object
                Get
                    ' A cell with no fill reads 0 here, whereas Excel reports 16777215 (white) for
                    ' it.
                    Dim n As Integer = 0
                    oRange.oSheet.Fills.TryGetValue(New Point(oRange.nCol, oRange.nRow), n)
                    Return n
                End Get
                Set(ByVal value As Object)
                    oRange.oSheet.Fills(New Point(oRange.nCol, oRange.nRow)) = CInt(value)
                End Set
            End Property
        End Class
    End Class

End Namespace
