' Stand-in for ComponentOne C1PrintDocument (C1.C1PrintDocument, classic API): a document built
' between StartDoc and EndDoc from render tables, laid out on pages (page header, NewPageStarted for
' each new page) and drawn with System.Drawing for printing and preview.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace C1.C1PrintDocument

    Public Enum UnitTypeEnum
        [Default] = 0
        Twips = 1
        Point = 2
        Inch = 3
        Mm = 4
        Cm = 5
        Pixel = 6
        Document = 7
    End Enum

    Public Enum AlignHorzEnum
        Left = 0
        Center = 1
        Right = 2
        Justify = 3
    End Enum

    Public Enum AlignVertEnum
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    Friend Module Units
        ''' <summary>Twips per one unit of the given kind.</summary>
        Public Function TwipsPer(unit As UnitTypeEnum) As Double
            Select Case unit
                Case UnitTypeEnum.Point : Return 20
                Case UnitTypeEnum.Inch : Return 1440
                Case UnitTypeEnum.Mm : Return 1440 / 25.4
                Case UnitTypeEnum.Cm : Return 1440 / 2.54
                Case UnitTypeEnum.Pixel : Return 15
            End Select
            Return 1
        End Function
    End Module

    Public Class LineDef
        Public Sub New()
            Me.New(Color.Empty, 0)
        End Sub
        Public Sub New(color As Color, width As Double)
            Me.Color = color
            Me.Width = width
        End Sub
        Public Property Color As Color
        Public Property Width As Double
        Public Property Empty As Boolean
            Get
                Return Width <= 0 OrElse Color.IsEmpty
            End Get
            Set(value As Boolean)
                If value Then Width = 0 Else If Width <= 0 Then Width = 1 : Color = Color.Black
            End Set
        End Property
    End Class

    Public Class BordersDef
        Public Property Top As LineDef = New LineDef()
        Public Property Bottom As LineDef = New LineDef()
        Public Property Left As LineDef = New LineDef()
        Public Property Right As LineDef = New LineDef()
        Public Property AllEmpty As Boolean
            Get
                Return Top.Empty AndAlso Bottom.Empty AndAlso Left.Empty AndAlso Right.Empty
            End Get
            Set(value As Boolean)
                For Each l In {Top, Bottom, Left, Right}
                    l.Empty = value
                Next
            End Set
        End Property
    End Class

    ''' <summary>Font, colour, alignment and borders; values not set come from the enclosing style.</summary>
    Public Class C1DocStyle
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub New(doc As C1PrintDocument)
        End Sub
        Public Property Font As Font
        Public Property TextColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property TextAlignHorz As AlignHorzEnum?
        Public Property TextAlignVert As AlignVertEnum?
        Public Property Borders As New BordersDef()
        Public Property BorderTableHorz As New LineDef(Color.Black, 1)
        Public Property BorderTableVert As New LineDef(Color.Black, 1)
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class RenderText
        Public Property Text As String = ""
    End Class

    ''' <summary>A part of a document that shows a render object (a table) or a text.</summary>
    Public Class DocumentElementWithRO
        Private _renderText As RenderText
        Public Property RenderObject As Object
        Public ReadOnly Property RenderText As RenderText
            Get
                If _renderText Is Nothing Then _renderText = New RenderText()
                Return _renderText
            End Get
        End Property
        Friend ReadOnly Property HasText As Boolean
            Get
                Return _renderText IsNot Nothing
            End Get
        End Property
    End Class

    Public Class PageHeaderFooter
        Inherits DocumentElementWithRO
        Private _heightTwips As Double
        Public Property HeightUnit(unit As UnitTypeEnum) As Double
            Get
                Return _heightTwips / TwipsPer(unit)
            End Get
            Set(value As Double)
                _heightTwips = value * TwipsPer(unit)
            End Set
        End Property
        Friend ReadOnly Property HeightTwips As Double
            Get
                Return _heightTwips
            End Get
        End Property
    End Class

    Public Class TableCell
        Inherits DocumentElementWithRO
        Public Property StyleTableCell As New C1DocStyle()
    End Class

    Public Class TableColumn
        Friend WidthTwips As Double = -1
        Public Property StyleTableCell As New C1DocStyle()
        Public Property WidthUnit(unit As UnitTypeEnum) As Double
            Get
                Return If(WidthTwips < 0, 0, WidthTwips / TwipsPer(unit))
            End Get
            Set(value As Double)
                WidthTwips = value * TwipsPer(unit)
            End Set
        End Property
    End Class

    Public Class TableColumnCollection
        Private ReadOnly _table As RenderTable
        Friend ReadOnly List As New List(Of TableColumn)
        Friend Sub New(table As RenderTable)
            _table = table
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As TableColumn
            Get
                Return List(index)
            End Get
        End Property
        Public Function Add() As Integer
            List.Add(New TableColumn())
            Return List.Count - 1
        End Function
        Public Sub AddSome(count As Integer)
            For i = 1 To count
                Add()
            Next
        End Sub
        Public Sub Clear()
            List.Clear()
        End Sub
        ''' <summary>Sets the width of every column, in the document's default unit.</summary>
        Public WriteOnly Property AllWidths As Double
            Set(value As Double)
                For Each c In List
                    c.WidthTwips = value * TwipsPer(_table.Document.DefaultUnit)
                Next
            End Set
        End Property
    End Class

    Public Class TableRow
        Friend ReadOnly Cells As New Dictionary(Of Integer, TableCell)
        Public Property Style As C1DocStyle
        Public Property StyleTableCell As New C1DocStyle()
    End Class

    Public Class TableRowCollection
        Friend ReadOnly List As New List(Of TableRow)
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As TableRow
            Get
                Return List(index)
            End Get
        End Property
        Public Function Add() As Integer
            List.Add(New TableRow())
            Return List.Count - 1
        End Function
        Public Sub AddSome(count As Integer)
            For i = 1 To count
                Add()
            Next
        End Sub
        Public Sub Clear()
            List.Clear()
        End Sub
    End Class

    Public Class TableBody
        Private ReadOnly _rows As New TableRowCollection()
        Public Property StyleTableCell As New C1DocStyle()
        Public ReadOnly Property Rows As TableRowCollection
            Get
                Return _rows
            End Get
        End Property
        ''' <summary>The cell at (row, col); rows are added as needed.</summary>
        Public ReadOnly Property Cell(row As Integer, col As Integer) As TableCell
            Get
                While _rows.Count <= row
                    _rows.Add()
                End While
                Dim r = _rows(row)
                Dim c As TableCell = Nothing
                If Not r.Cells.TryGetValue(col, c) Then
                    c = New TableCell()
                    r.Cells(col) = c
                End If
                Return c
            End Get
        End Property
    End Class

    ''' <summary>A table of text cells with column widths, cell styles and borders.</summary>
    Public Class RenderTable
        Private ReadOnly _doc As C1PrintDocument
        Private ReadOnly _cols As TableColumnCollection
        Private ReadOnly _body As New TableBody()
        Private _heightTwips As Double = -1
        Public Sub New(doc As C1PrintDocument)
            _doc = doc
            _cols = New TableColumnCollection(Me)
        End Sub
        Public ReadOnly Property Document As C1PrintDocument
            Get
                Return _doc
            End Get
        End Property
        Public Property AutoWidth As Boolean = True
        Public Property AutoHeight As Boolean = True
        Public Property Style As New C1DocStyle()
        Public Property StyleTableCell As New C1DocStyle()
        Public ReadOnly Property Columns As TableColumnCollection
            Get
                Return _cols
            End Get
        End Property
        Public ReadOnly Property Body As TableBody
            Get
                Return _body
            End Get
        End Property
        Public Property HeightUnit(unit As UnitTypeEnum) As Double
            Get
                Return If(_heightTwips < 0, 0, _heightTwips / TwipsPer(unit))
            End Get
            Set(value As Double)
                _heightTwips = value * TwipsPer(unit)
            End Set
        End Property
    End Class

    Public Class UnitValueSetting
        Public Property DefaultType As Boolean = True
        Public Property UnitValue As String = ""
    End Class

    Public Class SizeUnit
        Private ReadOnly _twips As Double
        Private ReadOnly _unit As UnitTypeEnum
        Friend Sub New(twips As Double, unit As UnitTypeEnum)
            _twips = twips
            _unit = unit
        End Sub
        ''' <summary>The width in the document's default unit.</summary>
        Public ReadOnly Property Width As Double
            Get
                Return _twips / TwipsPer(_unit)
            End Get
        End Property
        Public ReadOnly Property WidthUnit(unit As UnitTypeEnum) As Double
            Get
                Return _twips / TwipsPer(unit)
            End Get
        End Property
    End Class

    Public Class GenerateEventArgs
        Inherits EventArgs
    End Class
    Public Delegate Sub GenerateEventHandler(sender As C1PrintDocument, e As GenerateEventArgs)

    Public Class NewPageStartedEventArgs
        Inherits EventArgs
        Public Sub New(page As Integer)
            Me.Page = page
        End Sub
        Public ReadOnly Property Page As Integer
    End Class
    Public Delegate Sub NewPageStartedEventHandler(sender As C1PrintDocument, e As NewPageStartedEventArgs)

    ''' <summary>One laid-out row: cells with their text, width (twips), style; its height in twips.</summary>
    Friend Class PlacedRow
        Public Y As Double
        Public Height As Double
        Public Cells As New List(Of PlacedCell)
        Public Grid As Boolean
    End Class
    Friend Class PlacedCell
        Public X As Double
        Public Width As Double
        Public Text As String
        Public Font As Font
        Public Color As Color
        Public Horz As AlignHorzEnum
        Public Vert As AlignVertEnum
        Public Borders As BordersDef
    End Class
    Friend Class DocPage
        Public Rows As New List(Of PlacedRow)
    End Class

    ''' <summary>A document: StartDoc, RenderBlock of tables, EndDoc; pages break when a row no longer fits.</summary>
    Public Class C1PrintDocument
        Inherits Component
        Private ReadOnly _pages As New List(Of DocPage)
        Private ReadOnly _pageHeader As New PageHeaderFooter()
        Private ReadOnly _outline As New List(Of KeyValuePair(Of Integer, String))
        Private _y As Double
        Private _building As Boolean
        Private _pageSettings As String = ""
        Private _marginsHundredths As New Printing.Margins(100, 100, 100, 100)
        Private _paperHundredths As New Size(827, 1169)
        Private _landscape As Boolean

        Public Event GenerateDocument As GenerateEventHandler
        Public Event NewPageStarted As NewPageStartedEventHandler
        Public Event DocumentChanged As EventHandler

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property DocumentName As String = ""
        Public Property DefaultUnit As UnitTypeEnum = UnitTypeEnum.Point
        Public Property ColumnSpacingStr As String = ""
        Public Property ColumnSpacingUnit As New UnitValueSetting()
        Public Property DefaultFont As Font = New Font("Tahoma", 8)

        ''' <summary>"color:..;landscape:..;margins:l,t,r,b;papersize:w,h,.." with sizes in hundredths of an inch.</summary>
        Public Property C1DPageSettings As String
            Get
                Return _pageSettings
            End Get
            Set(value As String)
                _pageSettings = If(value, "")
                For Each part In _pageSettings.Split(";"c)
                    Dim kv = part.Split(New Char() {":"c}, 2)
                    If kv.Length < 2 Then Continue For
                    Dim nums = kv(1).Split(","c)
                    Dim n(3) As Integer
                    Select Case kv(0).Trim().ToLowerInvariant()
                        Case "landscape" : _landscape = kv(1).Trim().Equals("True", StringComparison.OrdinalIgnoreCase)
                        Case "margins"
                            If nums.Length >= 4 AndAlso Integer.TryParse(nums(0), n(0)) AndAlso Integer.TryParse(nums(1), n(1)) AndAlso Integer.TryParse(nums(2), n(2)) AndAlso Integer.TryParse(nums(3), n(3)) Then
                                _marginsHundredths = New Printing.Margins(n(0), n(2), n(1), n(3))
                            End If
                        Case "papersize"
                            If nums.Length >= 2 AndAlso Integer.TryParse(nums(0), n(0)) AndAlso Integer.TryParse(nums(1), n(1)) Then _paperHundredths = New Size(n(0), n(1))
                    End Select
                Next
            End Set
        End Property

        Friend ReadOnly Property PaperSize As Size
            Get
                Return If(_landscape, New Size(_paperHundredths.Height, _paperHundredths.Width), _paperHundredths)
            End Get
        End Property
        Friend ReadOnly Property Margins As Printing.Margins
            Get
                Return _marginsHundredths
            End Get
        End Property
        Friend ReadOnly Property Landscape As Boolean
            Get
                Return _landscape
            End Get
        End Property

        Private ReadOnly Property AreaWidthTwips As Double
            Get
                Return (PaperSize.Width - _marginsHundredths.Left - _marginsHundredths.Right) * 14.4
            End Get
        End Property
        Private ReadOnly Property AreaHeightTwips As Double
            Get
                Return (PaperSize.Height - _marginsHundredths.Top - _marginsHundredths.Bottom) * 14.4
            End Get
        End Property

        Public ReadOnly Property PrintableAreaSize As SizeUnit
            Get
                Return New SizeUnit(AreaWidthTwips, DefaultUnit)
            End Get
        End Property

        Public ReadOnly Property PageHeader As PageHeaderFooter
            Get
                Return _pageHeader
            End Get
        End Property

        ''' <summary>The index (0-based) of the page being filled.</summary>
        Public ReadOnly Property CurrentPage As Integer
            Get
                Return Math.Max(0, _pages.Count - 1)
            End Get
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return _pages.Count
            End Get
        End Property

        Public Sub StartDoc()
            _pages.Clear()
            _outline.Clear()
            _building = True
            NewPage()
        End Sub

        Public Sub EndDoc()
            _building = False
            RaiseEvent DocumentChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Builds the document anew through GenerateDocument.</summary>
        Public Sub Reflow()
            RaiseEvent GenerateDocument(Me, New GenerateEventArgs())
        End Sub

        ''' <summary>
        ''' Entries are only stored here and never reach the preview's outline view, unlike the real
        ''' document, whose outline is shown in the preview's navigation bar.
        ''' </summary>
        Public Sub AddOutlineEntry(level As Integer, text As String)
            _outline.Add(New KeyValuePair(Of Integer, String)(level, text))
        End Sub

        Private Sub NewPage()
            _pages.Add(New DocPage())
            _y = 0
            Dim hdr = TryCast(_pageHeader.RenderObject, RenderTable)
            If hdr IsNot Nothing Then
                Dim start = _y
                Place(hdr, False)
                _y = Math.Max(_y, start + _pageHeader.HeightTwips)
            ElseIf _pageHeader.HasText AndAlso _pageHeader.RenderText.Text <> "" Then
                Dim row = New PlacedRow With {.Y = _y, .Height = DefaultFont.GetHeight() * 20 + 40}
                row.Cells.Add(New PlacedCell With {.X = 0, .Width = AreaWidthTwips, .Text = _pageHeader.RenderText.Text, .Font = DefaultFont,
                              .Color = Color.Black, .Borders = New BordersDef()})
                _pages(_pages.Count - 1).Rows.Add(row)
                _y += Math.Max(row.Height, _pageHeader.HeightTwips)
            End If
            RaiseEvent NewPageStarted(Me, New NewPageStartedEventArgs(_pages.Count - 1))
        End Sub

        ''' <summary>Lays out the table's rows after what is already on the page, starting new pages as needed.</summary>
        Public Sub RenderBlock(block As Object)
            If Not _building Then StartDoc()
            Dim t = TryCast(block, RenderTable)
            If t IsNot Nothing Then
                Place(t, True)
            ElseIf block IsNot Nothing Then
                Dim txt = If(TypeOf block Is RenderText, CType(block, RenderText).Text, block.ToString())
                Dim tmp = New RenderTable(Me)
                tmp.Columns.Add()
                tmp.Columns(0).WidthUnit(UnitTypeEnum.Twips) = AreaWidthTwips
                tmp.Body.Cell(0, 0).RenderText.Text = txt
                tmp.StyleTableCell.BorderTableHorz.Empty = True
                tmp.StyleTableCell.BorderTableVert.Empty = True
                Place(tmp, True)
            End If
        End Sub

        Private Sub Place(t As RenderTable, breakPages As Boolean)
            Dim ncols = t.Columns.Count
            For Each r In t.Body.Rows.List
                For Each k In r.Cells.Keys
                    ncols = Math.Max(ncols, k + 1)
                Next
            Next
            If ncols = 0 Then Return
            Dim widths(ncols - 1) As Double
            Dim unset = 0, used = 0.0
            For c = 0 To ncols - 1
                widths(c) = If(c < t.Columns.Count, t.Columns(c).WidthTwips, -1)
                If widths(c) < 0 Then unset += 1 Else used += widths(c)
            Next
            For c = 0 To ncols - 1
                If widths(c) < 0 Then widths(c) = Math.Max(0, (AreaWidthTwips - used) / Math.Max(1, unset))
            Next
            Dim grid = Not (t.StyleTableCell.BorderTableHorz.Empty AndAlso t.StyleTableCell.BorderTableVert.Empty)
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp)
                g.PageUnit = GraphicsUnit.Point
                For Each r In t.Body.Rows.List
                    Dim row = New PlacedRow With {.Grid = grid}
                    Dim x = 0.0, h = 0.0
                    For c = 0 To ncols - 1
                        Dim cell As TableCell = Nothing
                        r.Cells.TryGetValue(c, cell)
                        Dim colStyle = If(c < t.Columns.Count, t.Columns(c).StyleTableCell, Nothing)
                        Dim styles = {t.StyleTableCell, t.Body.StyleTableCell, colStyle, r.Style, r.StyleTableCell, If(cell Is Nothing, Nothing, cell.StyleTableCell)}
                        Dim pc = New PlacedCell With {.X = x, .Width = widths(c), .Text = If(cell IsNot Nothing AndAlso cell.HasText, cell.RenderText.Text, ""),
                                                      .Font = DefaultFont, .Color = Color.Black, .Horz = AlignHorzEnum.Left, .Vert = AlignVertEnum.Top, .Borders = New BordersDef()}
                        For Each s In styles
                            If s Is Nothing Then Continue For
                            If s.Font IsNot Nothing Then pc.Font = s.Font
                            If Not s.TextColor.IsEmpty Then pc.Color = s.TextColor
                            If s.TextAlignHorz.HasValue Then pc.Horz = s.TextAlignHorz.Value
                            If s.TextAlignVert.HasValue Then pc.Vert = s.TextAlignVert.Value
                            If Not s.Borders.AllEmpty Then pc.Borders = s.Borders
                        Next
                        Dim sz = g.MeasureString(If(pc.Text = "", "X", pc.Text), pc.Font, CInt(Math.Max(1, pc.Width / 20)))
                        h = Math.Max(h, sz.Height * 20 + 40)
                        row.Cells.Add(pc)
                        x += widths(c)
                    Next
                    row.Height = h
                    If breakPages AndAlso _y + h > AreaHeightTwips AndAlso _pages(_pages.Count - 1).Rows.Count > 0 AndAlso _y > 0 Then
                        NewPage()
                    End If
                    row.Y = _y
                    _pages(_pages.Count - 1).Rows.Add(row)
                    _y += h
                Next
            End Using
        End Sub

        ''' <summary>Draws page <paramref name="index"/> inside the given margin bounds (hundredths of an inch).</summary>
        Friend Sub DrawPage(g As Graphics, index As Integer, bounds As Rectangle)
            If index < 0 OrElse index >= _pages.Count Then Return
            Dim state = g.Save()
            g.TranslateTransform(bounds.Left, bounds.Top)
            Dim k = 1 / 14.4F ' twips to hundredths of an inch
            For Each row In _pages(index).Rows
                For Each c In row.Cells
                    Dim rc = New RectangleF(CSng(c.X * k), CSng(row.Y * k), CSng(c.Width * k), CSng(row.Height * k))
                    If row.Grid Then g.DrawRectangle(Pens.Black, rc.X, rc.Y, rc.Width, rc.Height)
                    DrawBorder(g, c.Borders.Top, rc.Left, rc.Top, rc.Right, rc.Top)
                    DrawBorder(g, c.Borders.Bottom, rc.Left, rc.Bottom, rc.Right, rc.Bottom)
                    DrawBorder(g, c.Borders.Left, rc.Left, rc.Top, rc.Left, rc.Bottom)
                    DrawBorder(g, c.Borders.Right, rc.Right, rc.Top, rc.Right, rc.Bottom)
                    If c.Text = "" Then Continue For
                    Using sf As New StringFormat()
                        sf.Alignment = If(c.Horz = AlignHorzEnum.Right, StringAlignment.Far, If(c.Horz = AlignHorzEnum.Center, StringAlignment.Center, StringAlignment.Near))
                        sf.LineAlignment = If(c.Vert = AlignVertEnum.Bottom, StringAlignment.Far, If(c.Vert = AlignVertEnum.Center, StringAlignment.Center, StringAlignment.Near))
                        Using b As New SolidBrush(c.Color)
                            g.DrawString(c.Text, c.Font, b, RectangleF.Inflate(rc, -2, -1), sf)
                        End Using
                    End Using
                Next
            Next
            g.Restore(state)
        End Sub

        Private Shared Sub DrawBorder(g As Graphics, l As LineDef, x1 As Single, y1 As Single, x2 As Single, y2 As Single)
            If l Is Nothing OrElse l.Empty Then Return
            Using p As New Pen(l.Color, CSng(l.Width))
                g.DrawLine(p, x1, y1, x2, y2)
            End Using
        End Sub

        ''' <summary>A PrintDocument that prints the laid-out pages.</summary>
        Public Function MakePrintDocument() As PrintDocument
            Dim pd As New PrintDocument() With {.DocumentName = DocumentName}
            pd.DefaultPageSettings.Landscape = _landscape
            pd.DefaultPageSettings.Margins = New Printing.Margins(_marginsHundredths.Left, _marginsHundredths.Right, _marginsHundredths.Top, _marginsHundredths.Bottom)
            pd.DefaultPageSettings.PaperSize = New PaperSize("Custom", _paperHundredths.Width, _paperHundredths.Height)
            Dim page = 0
            AddHandler pd.BeginPrint, Sub() page = 0
            AddHandler pd.PrintPage, Sub(s, e)
                                         DrawPage(e.Graphics, page, e.MarginBounds)
                                         page += 1
                                         e.HasMorePages = page < _pages.Count
                                     End Sub
            Return pd
        End Function

        Public Sub Print()
            Using pd = MakePrintDocument()
                pd.Print()
            End Using
        End Sub
    End Class
End Namespace

Namespace C1.Win.C1PrintPreview

    Public Enum ToolBarButtonActionEnum
        Invalid = 0
        FileOpen
        FileSave
        FilePrint
        PageSetup
        Reflow
        [Stop]
        DocInfo
        ShowNavigationBar
        MouseModeHand
        MouseModeZoom
        MouseModeZoomOut
        MouseModeSelect
        FindText
        GoFirst
        GoPrev
        GoNext
        GoLast
        HistoryPrev
        HistoryNext
        ZoomOut
        ZoomIn
        ViewActualSize
        ViewFullPage
        ViewPageWidth
        ViewTwoPages
        ViewFourPages
        Help
    End Enum

    ''' <summary>A tool bar button that carries out one preview action.</summary>
    Public Class PreviewToolBarButton
        Inherits ToolBarButton
        Public Property Action As ToolBarButtonActionEnum = ToolBarButtonActionEnum.Invalid
        Public Sub New()
        End Sub
    End Class

    Public Class OutlineViewPanel
        Inherits TreeView
    End Class
    Public Class ThumbnailsViewPanel
        Inherits Panel
        Public Property AutoArrange As Boolean
    End Class
    Public Class NavigationBarPanel
        Inherits Panel
        Private ReadOnly _outline As New OutlineViewPanel() With {.Dock = DockStyle.Fill}
        Private ReadOnly _thumbs As New ThumbnailsViewPanel() With {.Dock = DockStyle.Fill}
        Public Sub New()
            Controls.Add(_outline)
            Controls.Add(_thumbs)
        End Sub
        Public ReadOnly Property OutlineView As OutlineViewPanel
            Get
                Return _outline
            End Get
        End Property
        Public ReadOnly Property ThumbnailsView As ThumbnailsViewPanel
            Get
                Return _thumbs
            End Get
        End Property
        Public Shadows Property Padding As Point
    End Class

    ''' <summary>Shows a C1PrintDocument's pages, with a tool bar for printing, paging and zooming.</summary>
    Public Class C1PrintPreview
        Inherits UserControl
        Implements ISupportInitialize
        Private ReadOnly _toolBar As New ToolBar() With {.Dock = DockStyle.Top, .Appearance = ToolBarAppearance.Flat, .ShowToolTips = True}
        Private ReadOnly _statusBar As New StatusBar() With {.Dock = DockStyle.Bottom}
        Private ReadOnly _nav As New NavigationBarPanel() With {.Dock = DockStyle.Left, .Width = 160}
        Private ReadOnly _splitter As New Splitter() With {.Dock = DockStyle.Left}
        Private ReadOnly _view As New PrintPreviewControl() With {.Dock = DockStyle.Fill, .AutoZoom = True}
        Private _document As Global.C1.C1PrintDocument.C1PrintDocument

        Public Sub New()
            Controls.Add(_view)
            Controls.Add(_splitter)
            Controls.Add(_nav)
            Controls.Add(_toolBar)
            Controls.Add(_statusBar)
            AddHandler _toolBar.ButtonClick, AddressOf OnToolBarButtonClick
        End Sub

        Public ReadOnly Property ToolBar As ToolBar
            Get
                Return _toolBar
            End Get
        End Property
        Public ReadOnly Property StatusBar As StatusBar
            Get
                Return _statusBar
            End Get
        End Property
        Public ReadOnly Property NavigationBar As NavigationBarPanel
            Get
                Return _nav
            End Get
        End Property
        Public ReadOnly Property Splitter As Splitter
            Get
                Return _splitter
            End Get
        End Property
        Public Property C1DPageSettings As String = ""
        Public Property DocumentName As String = ""

        Public Property Document As Global.C1.C1PrintDocument.C1PrintDocument
            Get
                Return _document
            End Get
            Set(value As Global.C1.C1PrintDocument.C1PrintDocument)
                If _document IsNot Nothing Then RemoveHandler _document.DocumentChanged, AddressOf OnDocumentChanged
                _document = value
                If _document IsNot Nothing Then AddHandler _document.DocumentChanged, AddressOf OnDocumentChanged
                OnDocumentChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub OnDocumentChanged(sender As Object, e As EventArgs)
            If _document Is Nothing Then
                _view.Document = Nothing
                Return
            End If
            _view.Document = _document.MakePrintDocument()
            _view.InvalidatePreview()
            _statusBar.Text = "Pages: " & _document.PageCount
        End Sub

        Private Sub OnToolBarButtonClick(sender As Object, e As ToolBarButtonClickEventArgs)
            Dim b = TryCast(e.Button, PreviewToolBarButton)
            If b Is Nothing OrElse _document Is Nothing Then Return
            ' Only printing, page setup, reflow, navigation bar, paging, zoom and page layout
            ' buttons do anything in this stub; open, save, find, mouse modes, history, stop,
            ' document info and help fall through with no effect, whereas the real preview control
            ' carries these actions out.
            Select Case b.Action
                Case ToolBarButtonActionEnum.FilePrint
                    Using pd = _document.MakePrintDocument(), dlg As New PrintDialog() With {.Document = pd}
                        If dlg.ShowDialog(Me) = DialogResult.OK Then pd.Print()
                    End Using
                Case ToolBarButtonActionEnum.PageSetup
                    Using pd = _document.MakePrintDocument(), dlg As New PageSetupDialog() With {.Document = pd}
                        dlg.ShowDialog(Me)
                    End Using
                Case ToolBarButtonActionEnum.Reflow
                    _document.Reflow()
                Case ToolBarButtonActionEnum.ShowNavigationBar
                    _nav.Visible = Not _nav.Visible
                    _splitter.Visible = _nav.Visible
                    b.Pushed = _nav.Visible
                Case ToolBarButtonActionEnum.GoFirst : _view.StartPage = 0
                Case ToolBarButtonActionEnum.GoPrev : _view.StartPage = Math.Max(0, _view.StartPage - 1)
                Case ToolBarButtonActionEnum.GoNext : _view.StartPage = Math.Min(Math.Max(0, _document.PageCount - 1), _view.StartPage + 1)
                Case ToolBarButtonActionEnum.GoLast : _view.StartPage = Math.Max(0, _document.PageCount - 1)
                Case ToolBarButtonActionEnum.ZoomIn : _view.Zoom = _view.Zoom * 1.25
                Case ToolBarButtonActionEnum.ZoomOut : _view.Zoom = _view.Zoom / 1.25
                Case ToolBarButtonActionEnum.ViewActualSize : _view.Zoom = 1
                Case ToolBarButtonActionEnum.ViewFullPage : _view.Rows = 1 : _view.Columns = 1 : _view.AutoZoom = True
                Case ToolBarButtonActionEnum.ViewPageWidth : _view.Rows = 1 : _view.Columns = 1 : _view.Zoom = Math.Max(0.1, _view.Width / (_document.PaperSize.Width * 1.05))
                Case ToolBarButtonActionEnum.ViewTwoPages : _view.Rows = 1 : _view.Columns = 2 : _view.AutoZoom = True
                Case ToolBarButtonActionEnum.ViewFourPages : _view.Rows = 2 : _view.Columns = 2 : _view.AutoZoom = True
            End Select
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
