' Stand-in for DevExpress (DevExpress.XtraReports): the band layout engine (report header, group headers and
' footers, detail rows, page header/footer and margins, page breaks, running summaries, page numbers) and the
' XML layout file (.repx) written by SaveLayout and read back by LoadLayout.
Imports System.Drawing
Imports System.IO
Imports System.Xml.Linq
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports.UI

    Friend Class ReportLayoutEngine
        Private ReadOnly _r As XtraReport
        Private _doc As Document
        Private _page As Page
        Private _y As Single
        Private _size As SizeF
        Private _row As Object
        Private ReadOnly _reportRows As New List(Of Object)
        Private ReadOnly _pageRows As New List(Of Object)
        Private ReadOnly _groupRows As New Dictionary(Of Integer, List(Of Object))
        Private ReadOnly _pageInfos As New List(Of Tuple(Of Brick, XRPageInfo, Integer))
        Private _groups As List(Of GroupHeaderBand)
        Private _pageFooter As PageFooterBand
        Private _pageHeader As PageHeaderBand
        Private _topMargin As TopMarginBand
        Private _bottomMargin As BottomMarginBand
        Private _detail As DetailBand
        Private _pageHasBody As Boolean
        Private _pageHeaderDone As Boolean

        Public Sub New(report As XtraReport)
            _r = report
        End Sub

        Private Function BandOf(Of T As Band)() As T
            Return _r.Bands.OfType(Of T)().FirstOrDefault()
        End Function
        Private ReadOnly Property BodyBottom As Single
            Get
                Return _size.Height - _r.Margins.Bottom - If(_pageFooter Is Nothing OrElse Not _pageFooter.Visible, 0, _pageFooter.HeightF)
            End Get
        End Property

        Public Sub Build(doc As Document)
            _doc = doc
            _size = _r.PageSizeF()
            _pageFooter = BandOf(Of PageFooterBand)()
            _pageHeader = BandOf(Of PageHeaderBand)()
            _topMargin = BandOf(Of TopMarginBand)()
            _bottomMargin = BandOf(Of BottomMarginBand)()
            _detail = BandOf(Of DetailBand)()
            _groups = _r.Bands.OfType(Of GroupHeaderBand)().OrderByDescending(Function(g) g.Level).ToList()
            Dim footers = _r.Bands.OfType(Of GroupFooterBand)().ToList()

            Dim rows = _r.DataRowsList()
            If _r.DataSource Is Nothing Then rows = New List(Of Object) From {Nothing}
            rows = SortRows(rows)

            ' the first page: the report header, then the page header below it
            NewPage(False)
            _row = If(rows.Count > 0, rows(0), Nothing)
            PrintBand(BandOf(Of ReportHeaderBand)())
            PrintPageHeader()
            Dim prevKeys As List(Of String) = Nothing
            Dim prevRow As Object = Nothing
            For Each row In rows
                Dim keys = _groups.Select(Function(g) GroupKey(g, row)).ToList()
                Dim changed = 0
                If prevKeys IsNot Nothing Then
                    changed = _groups.Count
                    For i = 0 To _groups.Count - 1
                        If keys(i) <> prevKeys(i) Then changed = i : Exit For
                    Next
                    _row = prevRow
                    For i = _groups.Count - 1 To changed Step -1
                        PrintBand(footers.FirstOrDefault(Function(f) f.Level = _groups(i).Level))
                    Next
                End If
                _row = row
                For i = changed To _groups.Count - 1
                    _groupRows(_groups(i).Level) = New List(Of Object)
                    PrintBand(_groups(i))
                Next
                _reportRows.Add(row)
                _pageRows.Add(row)
                For Each l In _groupRows.Values
                    l.Add(row)
                Next
                PrintBand(_detail)
                prevKeys = keys
                prevRow = row
            Next
            _row = prevRow
            For i = _groups.Count - 1 To 0 Step -1
                PrintBand(footers.FirstOrDefault(Function(f) f.Level = _groups(i).Level))
            Next
            ' footers without a header of their level
            For Each f In footers.Where(Function(ft) Not _groups.Any(Function(g) g.Level = ft.Level))
                PrintBand(f)
            Next
            PrintBand(BandOf(Of ReportFooterBand)())
            FinishPage()

            Dim total = _doc.Pages.Count
            For Each t In _pageInfos
                t.Item1.Text = PageInfoText(t.Item2, t.Item3, total)
            Next
        End Sub

        Private Function GroupKey(g As GroupHeaderBand, row As Object) As String
            Return String.Join(ChrW(1), g.GroupFields.Select(Function(f) Convert.ToString(_r.FieldValue(row, f.FieldName))))
        End Function
        Private Function SortRows(rows As List(Of Object)) As List(Of Object)
            Dim fields As New List(Of GroupField)
            For Each g In _r.Bands.OfType(Of GroupHeaderBand)().OrderByDescending(Function(x) x.Level)
                fields.AddRange(g.GroupFields)
            Next
            If _detail IsNot Nothing Then fields.AddRange(_detail.SortFields)
            fields = fields.Where(Function(f) f.SortOrder <> XRColumnSortOrder.None).ToList()
            If fields.Count = 0 Then Return rows
            Dim cmp As Comparison(Of Object) = Function(a, b)
                                                   For Each f In fields
                                                       Dim c = CompareValues(_r.FieldValue(a, f.FieldName), _r.FieldValue(b, f.FieldName))
                                                       If c <> 0 Then Return If(f.SortOrder = XRColumnSortOrder.Descending, -c, c)
                                                   Next
                                                   Return 0
                                               End Function
            ' stable sort keeps the data order within equal keys
            Return rows.Select(Function(r, i) Tuple.Create(r, i)).OrderBy(Function(t) t, Comparer(Of Tuple(Of Object, Integer)).Create(Function(x, y)
                                                                                                                                         Dim c = cmp(x.Item1, y.Item1)
                                                                                                                                         Return If(c <> 0, c, x.Item2.CompareTo(y.Item2))
                                                                                                                                     End Function)).Select(Function(t) t.Item1).ToList()
        End Function
        Private Shared Function CompareValues(a As Object, b As Object) As Integer
            Dim an = a Is Nothing OrElse IsDBNull(a), bn = b Is Nothing OrElse IsDBNull(b)
            If an OrElse bn Then Return If(an AndAlso bn, 0, If(an, -1, 1))
            Dim ca = TryCast(a, IComparable)
            If ca IsNot Nothing AndAlso a.GetType() Is b.GetType() Then Return ca.CompareTo(b)
            Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase)
        End Function

        ' ---- pages ----
        Private Sub NewPage(Optional withPageHeader As Boolean = True)
            _page = New Page() With {.PageSize = _size, .Index = _doc.Pages.Count}
            _doc.Pages.Add(_page)
            _pageRows.Clear()
            _pageHasBody = False
            If _topMargin IsNot Nothing AndAlso _topMargin.Visible Then RenderBand(_topMargin, 0)
            _y = _r.Margins.Top
            _pageHeaderDone = False
            If withPageHeader Then PrintPageHeader()
        End Sub
        Private Sub PrintPageHeader()
            If _pageHeaderDone Then Return
            _pageHeaderDone = True
            If _pageHeader IsNot Nothing AndAlso _pageHeader.Visible Then
                Dim grow = RenderBand(_pageHeader, _y)
                _y += _pageHeader.HeightF + grow
            End If
        End Sub
        Private Sub FinishPage()
            If _pageFooter IsNot Nothing AndAlso _pageFooter.Visible Then RenderBand(_pageFooter, BodyBottom)
            If _bottomMargin IsNot Nothing AndAlso _bottomMargin.Visible Then RenderBand(_bottomMargin, _size.Height - _r.Margins.Bottom)
        End Sub

        Private Sub PrintBand(b As Band)
            If b Is Nothing OrElse Not b.Visible Then Return
            If Not b.RaiseBeforePrint() Then Return
            ' BeforeBandExceptFirstEntry breaks here whenever the page already holds body content,
            ' so its first entry also starts a new page if a report header or group header came
            ' before it. In DevExpress this option never breaks before the first entry of the
            ' band. The extra `_pageHasBody` test also means that BeforeBand adds no break at the
            ' top of an empty page.
            If (b.PageBreak = PageBreak.BeforeBand OrElse (b.PageBreak = PageBreak.BeforeBandExceptFirstEntry AndAlso _pageHasBody)) AndAlso _pageHasBody Then
                FinishPage() : NewPage()
            End If
            If _y + b.HeightF > BodyBottom AndAlso _pageHasBody Then
                FinishPage() : NewPage()
            End If
            Dim grow = RenderBand(b, _y)
            _y += b.HeightF + grow
            _pageHasBody = True
            b.RaiseAfterPrint()
            If b.PageBreak = PageBreak.AfterBand Then
                FinishPage() : NewPage()
            End If
        End Sub

        ''' <summary>Draws the controls of a band at the given top; returns how much taller the band grew (table rows, subreports).</summary>
        Private Function RenderBand(b As Band, top As Single) As Single
            Dim grow = 0.0F
            For Each c In b.Controls
                grow = Math.Max(grow, RenderControl(c, _r.Margins.Left, top))
            Next
            Return grow
        End Function

        Private Function RenderControl(c As XRControl, ox As Single, oy As Single) As Single
            If Not c.Visible Then Return 0
            If Not c.RaiseBeforePrint() Then Return 0
            Dim rect As New RectangleF(ox + c.LocationFloat.X, oy + c.LocationFloat.Y, c.SizeF.Width, c.SizeF.Height)
            Dim grow = 0.0F
            If TypeOf c Is XRTable Then
                Dim t = DirectCast(c, XRTable)
                Dim totalW = t.Rows.Sum(Function(r) r.Weight)
                Dim y = rect.Top
                For Each row In t.Rows
                    Dim h = CSng(If(totalW = 0, rect.Height / Math.Max(1, t.Rows.Count), rect.Height * row.Weight / totalW))
                    Dim totalC = row.Cells.Sum(Function(x) x.Weight)
                    Dim x0 = rect.Left
                    Dim texts As New List(Of Brick)
                    For Each cell In row.Cells
                        Dim w = CSng(If(totalC = 0, rect.Width / Math.Max(1, row.Cells.Count), rect.Width * cell.Weight / totalC))
                        If cell.Visible AndAlso cell.RaiseBeforePrint() Then
                            texts.Add(AddText(cell, New RectangleF(x0, y, w, h)))
                            If cell.CanGrow Then h = Math.Max(h, TextHeight(texts.Last()))
                            For Each ch In cell.Controls
                                RenderControl(ch, x0, y)
                            Next
                            cell.RaiseAfterPrint()
                        End If
                        x0 += w
                    Next
                    ' the row grows to its tallest cell: each cell of it takes that height
                    texts.ForEach(Sub(b) b.Bounds = New RectangleF(b.Bounds.Location, New SizeF(b.Bounds.Width, h)))
                    y += h
                Next
                grow = Math.Max(0, y - rect.Bottom)
            ElseIf TypeOf c Is XRLine Then
                Dim l = DirectCast(c, XRLine)
                _page.Bricks.Add(New Brick() With {.Kind = BrickKind.Line, .Bounds = rect, .ForeColor = l.ForeColor, .BorderWidth = l.LineWidth, .DashStyle = l.LineStyle})
            ElseIf TypeOf c Is XRPictureBox Then
                Dim p = DirectCast(c, XRPictureBox)
                Dim img = p.Image
                Dim bnd = p.DataBindings("Image")
                If bnd IsNot Nothing Then img = ToImage(_r.FieldValue(_row, bnd.DataMember))
                _page.Bricks.Add(New Brick() With {.Kind = BrickKind.Image, .Bounds = rect, .Image = img, .Sizing = p.Sizing, .Borders = p.Borders, .BorderColor = p.BorderColor})
            ElseIf TypeOf c Is XRPageInfo Then
                Dim b = AddText(c, rect)
                _pageInfos.Add(Tuple.Create(b, DirectCast(c, XRPageInfo), _doc.Pages.Count))
            ElseIf TypeOf c Is XRSubreport Then
                Dim src = DirectCast(c, XRSubreport).ReportSource
                If src IsNot Nothing Then grow = Math.Max(0, RenderSubreport(src, rect) - rect.Height)
            ElseIf TypeOf c Is XRCrossBandControl Then
                ' drawn across bands: left out by the stand-in
            Else
                ' Plain labels are drawn at their designed size and return no growth, so CanGrow
                ' on an XRLabel neither enlarges the label nor pushes the rest of the band down in
                ' this stub. In DevExpress a label with CanGrow set grows to fit its text and
                ' moves the controls and bands below it. Only table cells grow here.
                If Not (TypeOf c Is XRPanel) Then AddText(c, rect)
                For Each ch In c.Controls
                    grow = Math.Max(grow, RenderControl(ch, rect.Left, rect.Top))
                Next
            End If
            c.RaiseAfterPrint()
            Return grow
        End Function

        ''' <summary>Draws the rows of a subreport one below the other inside the given box; returns the height used.</summary>
        Private Function RenderSubreport(src As XtraReport, rect As RectangleF) As Single
            Dim sub1 As New ReportLayoutEngine(src)
            Dim y = rect.Top
            Dim rows = src.DataRowsList()
            If src.DataSource Is Nothing Then rows = New List(Of Object) From {Nothing}
            ' Only the report header, one detail band per row and the report footer of the
            ' subreport are drawn, in one box on the parent's current page. Its group bands, page
            ' header and page footer are skipped, and no page break is made. In DevExpress a
            ' subreport prints its group bands as well and can run onto further pages.
            Dim bands As New List(Of Tuple(Of Band, Object))
            Dim rh = src.Bands.OfType(Of ReportHeaderBand)().FirstOrDefault()
            If rh IsNot Nothing Then bands.Add(Tuple.Create(CType(rh, Band), If(rows.Count > 0, rows(0), Nothing)))
            Dim d = src.Bands.OfType(Of DetailBand)().FirstOrDefault()
            If d IsNot Nothing Then
                For Each r In rows
                    bands.Add(Tuple.Create(CType(d, Band), r))
                Next
            End If
            Dim rf = src.Bands.OfType(Of ReportFooterBand)().FirstOrDefault()
            If rf IsNot Nothing Then bands.Add(Tuple.Create(CType(rf, Band), If(rows.Count > 0, rows(rows.Count - 1), Nothing)))
            sub1._page = _page
            sub1._doc = _doc
            For Each t In bands
                If Not t.Item1.Visible Then Continue For
                sub1._row = t.Item2
                If TypeOf t.Item1 Is DetailBand Then sub1._reportRows.Add(t.Item2) : sub1._pageRows.Add(t.Item2)
                Dim grow = 0.0F
                For Each c In t.Item1.Controls
                    grow = Math.Max(grow, sub1.RenderControl(c, rect.Left, y))
                Next
                y += t.Item1.HeightF + grow
            Next
            Return y - rect.Top
        End Function

        Private Shared Function ToImage(v As Object) As Image
            If TypeOf v Is Image Then Return DirectCast(v, Image)
            Dim bytes = TryCast(v, Byte())
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
            Try
                Using ms As New MemoryStream(bytes)
                    Return New Bitmap(Image.FromStream(ms))
                End Using
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Private Function AddText(c As XRControl, rect As RectangleF) As Brick
            Dim b As New Brick() With {.Kind = BrickKind.Text, .Bounds = rect, .Text = TextOf(c), .Font = c.Font, .ForeColor = c.ForeColor,
                .BackColor = If(c.BackColor = Color.Empty, Color.Transparent, c.BackColor), .Borders = c.Borders, .BorderColor = c.BorderColor,
                .BorderWidth = c.BorderWidth, .Alignment = c.TextAlignment, .Padding = c.Padding, .WordWrap = c.WordWrap OrElse c.Multiline}
            _page.Bricks.Add(b)
            Return b
        End Function

        ''' <summary>The height the text of a brick takes in its width, with its padding.</summary>
        Private Shared Function TextHeight(b As Brick) As Single
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp), f = PageRenderer.ToFormat(b.Alignment, b.WordWrap)
                Return g.MeasureString(b.Text, If(b.Font, SystemFonts.DefaultFont), New SizeF(Math.Max(1, b.Bounds.Width - b.Padding.Left - b.Padding.Right), 100000), f).Height + b.Padding.Top + b.Padding.Bottom
            End Using
        End Function

        ''' <summary>The text a control shows for the current row: its summary, its bound value, or its own text.</summary>
        Private Function TextOf(c As XRControl) As String
            Dim bnd = c.DataBindings("Text")
            If c.Summary IsNot Nothing AndAlso c.Summary.Running <> SummaryRunning.None Then
                Dim scope = ScopeOf(c)
                Dim values = scope.Select(Function(r) If(bnd Is Nothing, Nothing, _r.FieldValue(r, bnd.DataMember))).ToList()
                Dim v = c.Summary.Compute(values)
                Dim fmt = FirstNonEmpty(c.Summary.FormatString, c.TextFormatString, If(bnd Is Nothing, "", bnd.FormatString))
                Return FormatValue(v, fmt)
            End If
            If bnd IsNot Nothing Then
                Dim v = _r.FieldValue(_row, bnd.DataMember)
                If v Is Nothing OrElse IsDBNull(v) Then Return c.NullValueText
                Return FormatValue(v, FirstNonEmpty(bnd.FormatString, c.TextFormatString))
            End If
            If TypeOf c Is XRPageInfo Then Return ""
            Return c.Text
        End Function
        Private Function ScopeOf(c As XRControl) As List(Of Object)
            Select Case c.Summary.Running
                Case SummaryRunning.Page : Return _pageRows
                Case SummaryRunning.Report : Return _reportRows
            End Select
            Dim band = c.Band
            Dim level As Integer? = Nothing
            If TypeOf band Is GroupHeaderBand Then level = DirectCast(band, GroupHeaderBand).Level
            If TypeOf band Is GroupFooterBand Then level = DirectCast(band, GroupFooterBand).Level
            If Not level.HasValue AndAlso TypeOf band Is DetailBand AndAlso _groupRows.Count > 0 Then level = _groupRows.Keys.Min()
            Dim list As List(Of Object) = Nothing
            If level.HasValue AndAlso _groupRows.TryGetValue(level.Value, list) Then Return list
            Return _reportRows
        End Function
        Private Shared Function FirstNonEmpty(ParamArray s As String()) As String
            Return s.FirstOrDefault(Function(x) Not String.IsNullOrEmpty(x))
        End Function
        Friend Shared Function FormatValue(v As Object, fmt As String) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If String.IsNullOrEmpty(fmt) Then Return Convert.ToString(v)
            Try
                If fmt.Contains("{") Then Return String.Format(fmt, v)
                Dim f = TryCast(v, IFormattable)
                If f IsNot Nothing Then Return f.ToString(fmt, Nothing)
            Catch ex As FormatException
            End Try
            Return Convert.ToString(v)
        End Function
        Private Shared Function PageInfoText(p As XRPageInfo, page As Integer, total As Integer) As String
            Dim n = page + p.StartPageNumber - 1
            Select Case p.PageInfo
                Case PageInfo.Number
                    Return FormatValue(n, If(p.TextFormatString = "", "{0}", p.TextFormatString))
                Case PageInfo.NumberOfTotal
                    Dim fmt = If(p.TextFormatString = "", "{0} / {1}", p.TextFormatString)
                    Try
                        Return String.Format(fmt, n, total)
                    Catch ex As FormatException
                        Return n & " / " & total
                    End Try
                Case PageInfo.Total : Return total.ToString()
                Case PageInfo.DateTime : Return FormatValue(Date.Now, p.TextFormatString)
                Case PageInfo.UserName : Return Environment.UserName
                Case Else : Return p.Text
            End Select
        End Function
    End Class

    ''' <summary>Writes and reads the stand-in's XML layout: report settings, bands, controls, bindings, summaries.</summary>
    Friend NotInheritable Class ReportLayoutSerializer
        Private Const RootName As String = "XtraReportLayout"
        Private Sub New()
        End Sub

        Public Shared Sub Save(r As XtraReport, path As String)
            Using fs As New FileStream(path, FileMode.Create, FileAccess.Write)
                Save(r, fs)
            End Using
        End Sub
        Public Shared Sub Save(r As XtraReport, stream As Stream)
            Dim root As New XElement(RootName,
                New XAttribute("Name", r.Name), New XAttribute("DisplayName", r.DisplayName), New XAttribute("DataMember", r.DataMember),
                New XAttribute("FilterString", r.FilterString), New XAttribute("PageWidth", r.PageWidth), New XAttribute("PageHeight", r.PageHeight),
                New XAttribute("Landscape", r.Landscape), New XAttribute("PaperKind", r.PaperKind.ToString()), New XAttribute("PrinterName", r.PrinterName),
                New XAttribute("Margins", String.Join(",", r.Margins.Left, r.Margins.Right, r.Margins.Top, r.Margins.Bottom)),
                New XAttribute("Font", FontText(r.Font)))
            For Each cf In r.CalculatedFields
                root.Add(New XElement("CalculatedField", New XAttribute("Name", cf.Name), New XAttribute("DataMember", cf.DataMember), New XAttribute("Expression", cf.Expression)))
            Next
            For Each p In r.Parameters
                root.Add(New XElement("Parameter", New XAttribute("Name", p.Name), New XAttribute("Description", p.Description), New XAttribute("Value", Convert.ToString(p.Value))))
            Next
            For Each b In r.Bands
                root.Add(ControlElement(b))
            Next
            Dim doc As New XDocument(root)
            doc.Save(stream)
        End Sub

        Private Shared Function FontText(f As Font) As String
            Return If(f Is Nothing, "", String.Join(";", f.Name, f.SizeInPoints.ToString(Globalization.CultureInfo.InvariantCulture), CInt(f.Style)))
        End Function
        Private Shared Function ParseFont(s As String) As Font
            Dim p = If(s, "").Split(";"c)
            If p.Length < 3 Then Return Nothing
            Return New Font(p(0), Single.Parse(p(1), Globalization.CultureInfo.InvariantCulture), CType(CInt(p(2)), FontStyle))
        End Function

        Private Shared Function ControlElement(c As XRControl) As XElement
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Dim e As New XElement("Control", New XAttribute("Type", c.GetType().Name), New XAttribute("Name", c.Name),
                New XAttribute("X", c.LocationFloat.X.ToString(inv)), New XAttribute("Y", c.LocationFloat.Y.ToString(inv)),
                New XAttribute("W", c.SizeF.Width.ToString(inv)), New XAttribute("H", c.SizeF.Height.ToString(inv)),
                New XAttribute("Text", c.Text), New XAttribute("Visible", c.Visible), New XAttribute("Multiline", c.Multiline),
                New XAttribute("TextAlignment", c.TextAlignment.ToString()), New XAttribute("Borders", CInt(c.Borders)),
                New XAttribute("Font", FontText(c.Font)), New XAttribute("ForeColor", ColorTranslator.ToHtml(c.ForeColor)),
                New XAttribute("BackColor", ColorTranslator.ToHtml(c.BackColor)), New XAttribute("TextFormatString", c.TextFormatString),
                New XAttribute("Padding", String.Join(",", c.Padding.Left, c.Padding.Right, c.Padding.Top, c.Padding.Bottom)))
            If TypeOf c Is XRTableCell Then e.Add(New XAttribute("Weight", DirectCast(c, XRTableCell).Weight.ToString(inv)))
            If TypeOf c Is XRTableRow Then e.Add(New XAttribute("Weight", DirectCast(c, XRTableRow).Weight.ToString(inv)))
            If TypeOf c Is GroupHeaderBand Then
                Dim g = DirectCast(c, GroupHeaderBand)
                e.Add(New XAttribute("Level", g.Level))
                For Each f In g.GroupFields
                    e.Add(New XElement("GroupField", New XAttribute("FieldName", f.FieldName), New XAttribute("SortOrder", f.SortOrder.ToString())))
                Next
            End If
            If TypeOf c Is GroupFooterBand Then e.Add(New XAttribute("Level", DirectCast(c, GroupFooterBand).Level))
            If TypeOf c Is XRPageInfo Then e.Add(New XAttribute("PageInfo", DirectCast(c, XRPageInfo).PageInfo.ToString()))
            For Each b In c.DataBindings
                e.Add(New XElement("Binding", New XAttribute("Property", b.PropertyName), New XAttribute("DataMember", b.DataMember), New XAttribute("FormatString", b.FormatString)))
            Next
            If c.Summary IsNot Nothing AndAlso c.Summary.Running <> SummaryRunning.None Then
                e.Add(New XElement("Summary", New XAttribute("Func", c.Summary.Func.ToString()), New XAttribute("Running", c.Summary.Running.ToString()),
                    New XAttribute("FormatString", c.Summary.FormatString), New XAttribute("IgnoreNullValues", c.Summary.IgnoreNullValues)))
            End If
            For Each ch In c.Controls
                e.Add(ControlElement(ch))
            Next
            If TypeOf c Is XRTable Then
                For Each r In DirectCast(c, XRTable).Rows
                    e.Add(ControlElement(r))
                Next
            End If
            If TypeOf c Is XRTableRow Then
                For Each cell In DirectCast(c, XRTableRow).Cells
                    e.Add(ControlElement(cell))
                Next
            End If
            Return e
        End Function

        ''' <summary>Reads a layout written by Save. Controls keep their objects where the names match.</summary>
        Public Shared Sub Load(r As XtraReport, stream As Stream)
            Dim doc As XDocument
            Try
                doc = XDocument.Load(stream)
            Catch ex As Xml.XmlException
                Return ' not a layout of this stand-in (e.g. a layout saved as code): the designed layout stays
            End Try
            Dim root = doc.Root
            If root Is Nothing OrElse root.Name.LocalName <> RootName Then Return
            ' Controls that are already in the report are reused by case-insensitive name, as long
            ' as the saved type name still matches. A field that points at such a control
            ' therefore still reaches the loaded one here. DevExpress LoadLayout builds new
            ' control objects instead, so references taken from the designed report no longer
            ' point at the controls that are printed.
            Dim existing = r.AllControls(Of XRControl)().Where(Function(c) c.Name <> "").GroupBy(Function(c) c.Name, StringComparer.OrdinalIgnoreCase).ToDictionary(Function(g) g.Key, Function(g) g.First(), StringComparer.OrdinalIgnoreCase)
            r.DisplayName = Attr(root, "DisplayName", r.DisplayName)
            r.DataMember = Attr(root, "DataMember", r.DataMember)
            r.FilterString = Attr(root, "FilterString", r.FilterString)
            r.PageWidth = CInt(Attr(root, "PageWidth", r.PageWidth.ToString()))
            r.PageHeight = CInt(Attr(root, "PageHeight", r.PageHeight.ToString()))
            r.Landscape = CBool(Attr(root, "Landscape", r.Landscape.ToString()))
            r.PrinterName = Attr(root, "PrinterName", r.PrinterName)
            Dim pk As System.Drawing.Printing.PaperKind
            If [Enum].TryParse(Attr(root, "PaperKind", ""), pk) Then r.PaperKind = pk
            Dim m = Attr(root, "Margins", "").Split(","c)
            If m.Length = 4 Then r.Margins = New System.Drawing.Printing.Margins(CInt(m(0)), CInt(m(1)), CInt(m(2)), CInt(m(3)))
            Dim rf = ParseFont(Attr(root, "Font", ""))
            If rf IsNot Nothing Then r.Font = rf
            r.CalculatedFields.Clear()
            For Each x In root.Elements("CalculatedField")
                r.CalculatedFields.Add(New CalculatedField() With {.Name = Attr(x, "Name", ""), .DataMember = Attr(x, "DataMember", ""), .Expression = Attr(x, "Expression", "")})
            Next
            For Each x In root.Elements("Parameter")
                Dim p = r.Parameters(Attr(x, "Name", ""))
                If p Is Nothing Then
                    p = New Parameters.Parameter() With {.Name = Attr(x, "Name", ""), .Value = Attr(x, "Value", "")}
                    r.Parameters.Add(p)
                End If
                p.Description = Attr(x, "Description", p.Description)
            Next
            r.Bands.Clear()
            For Each x In root.Elements("Control")
                Dim b = TryCast(ReadControl(x, existing), Band)
                If b IsNot Nothing Then r.Bands.Add(b)
            Next
            r.PrintingSystem.ClearContent()
        End Sub

        Private Shared Function Attr(x As XElement, name As String, def As String) As String
            Dim a = x.Attribute(name)
            Return If(a Is Nothing, def, a.Value)
        End Function

        Private Shared Function ReadControl(x As XElement, existing As Dictionary(Of String, XRControl)) As XRControl
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Dim typeName = Attr(x, "Type", "XRLabel")
            Dim name = Attr(x, "Name", "")
            Dim c As XRControl = Nothing
            If name <> "" AndAlso existing.TryGetValue(name, c) AndAlso c.GetType().Name <> typeName Then c = Nothing
            If c Is Nothing Then
                Dim t = GetType(XRControl).Assembly.GetType("DevExpress.XtraReports.UI." & typeName)
                If t Is Nothing OrElse Not GetType(XRControl).IsAssignableFrom(t) Then t = GetType(XRLabel)
                c = DirectCast(Activator.CreateInstance(t), XRControl)
            End If
            c.Name = name
            c.LocationFloat = New PointFloat(Single.Parse(Attr(x, "X", "0"), inv), Single.Parse(Attr(x, "Y", "0"), inv))
            c.SizeF = New SizeF(Single.Parse(Attr(x, "W", "0"), inv), Single.Parse(Attr(x, "H", "0"), inv))
            c.Text = Attr(x, "Text", "")
            c.Visible = CBool(Attr(x, "Visible", "True"))
            c.Multiline = CBool(Attr(x, "Multiline", "False"))
            Dim ta As TextAlignment
            If [Enum].TryParse(Attr(x, "TextAlignment", ""), ta) Then c.TextAlignment = ta
            c.Borders = CType(CInt(Attr(x, "Borders", "0")), BorderSide)
            Dim f = ParseFont(Attr(x, "Font", ""))
            If f IsNot Nothing Then c.Font = f
            c.ForeColor = ColorTranslator.FromHtml(Attr(x, "ForeColor", ""))
            c.BackColor = ColorTranslator.FromHtml(Attr(x, "BackColor", ""))
            c.TextFormatString = Attr(x, "TextFormatString", "")
            Dim pd = Attr(x, "Padding", "").Split(","c)
            If pd.Length = 4 Then c.Padding = New PaddingInfo(CInt(pd(0)), CInt(pd(1)), CInt(pd(2)), CInt(pd(3)), 100)
            If TypeOf c Is XRTableCell Then DirectCast(c, XRTableCell).Weight = Double.Parse(Attr(x, "Weight", "1"), inv)
            If TypeOf c Is XRTableRow Then DirectCast(c, XRTableRow).Weight = Double.Parse(Attr(x, "Weight", "1"), inv)
            If TypeOf c Is GroupHeaderBand Then
                Dim g = DirectCast(c, GroupHeaderBand)
                g.Level = CInt(Attr(x, "Level", "0"))
                g.GroupFields.Clear()
                For Each gf In x.Elements("GroupField")
                    Dim so As XRColumnSortOrder
                    [Enum].TryParse(Attr(gf, "SortOrder", "Ascending"), so)
                    g.GroupFields.Add(New GroupField(Attr(gf, "FieldName", ""), so))
                Next
            End If
            If TypeOf c Is GroupFooterBand Then DirectCast(c, GroupFooterBand).Level = CInt(Attr(x, "Level", "0"))
            If TypeOf c Is XRPageInfo Then
                Dim pi As PageInfo
                If [Enum].TryParse(Attr(x, "PageInfo", ""), pi) Then DirectCast(c, XRPageInfo).PageInfo = pi
            End If
            c.DataBindings.Clear()
            For Each b In x.Elements("Binding")
                c.DataBindings.Add(New XRBinding(Attr(b, "Property", "Text"), Nothing, Attr(b, "DataMember", ""), Attr(b, "FormatString", "")))
            Next
            Dim s = x.Element("Summary")
            If s IsNot Nothing Then
                Dim fn As SummaryFunc, rn As SummaryRunning
                [Enum].TryParse(Attr(s, "Func", "Sum"), fn)
                [Enum].TryParse(Attr(s, "Running", "None"), rn)
                c.Summary = New XRSummary(rn, fn, Attr(s, "FormatString", "")) With {.IgnoreNullValues = CBool(Attr(s, "IgnoreNullValues", "False"))}
            Else
                c.Summary = New XRSummary()
            End If
            c.Controls.Clear()
            If TypeOf c Is XRTable Then DirectCast(c, XRTable).Rows.Clear()
            If TypeOf c Is XRTableRow Then DirectCast(c, XRTableRow).Cells.Clear()
            For Each ch In x.Elements("Control")
                Dim cc = ReadControl(ch, existing)
                If TypeOf c Is XRTable AndAlso TypeOf cc Is XRTableRow Then
                    DirectCast(c, XRTable).Rows.Add(DirectCast(cc, XRTableRow))
                ElseIf TypeOf c Is XRTableRow AndAlso TypeOf cc Is XRTableCell Then
                    DirectCast(c, XRTableRow).Cells.Add(DirectCast(cc, XRTableCell))
                Else
                    c.Controls.Add(cc)
                End If
            Next
            Return c
        End Function
    End Class

End Namespace
