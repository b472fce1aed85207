' Stand-in for FarPoint.Win.Spread (FarPoint Spread for Windows Forms): a sheet of cells shown in a
' grid, with column headers, spanned cells and printing of the sheet.
Imports System.Drawing.Printing

Namespace FarPoint.Win.Spread

    Public Enum CellHorizontalAlignment
        General = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    ''' <summary>How PrintSheet prints: with a print dialog and preview, or to a file named PdfFileName.</summary>
    Public Class PrintInfo
        Public Property ShowPrintDialog As Boolean
        Public Property AbortMessage As String = ""
        Public Property Preview As Boolean
        Public Property PrintToPdf As Boolean
        Public Property PdfFileName As String = ""
    End Class

    ''' <summary>One cell of a sheet; its text and colours live in the grid cell it stands for.</summary>
    Public Class Cell
        Private ReadOnly mCell As DataGridViewCell
        Friend Sub New(ByVal c As DataGridViewCell)
            mCell = c
        End Sub
        Public Property Text As String
            Get
                Return Convert.ToString(mCell.Value)
            End Get
            Set(ByVal value As String)
                mCell.Value = value
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return mCell.Style.ForeColor
            End Get
            Set(ByVal value As Color)
                mCell.Style.ForeColor = value
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return mCell.Style.BackColor
            End Get
            Set(ByVal value As Color)
                mCell.Style.BackColor = value
            End Set
        End Property
        Public Property Font As Font
            Get
                Return mCell.Style.Font
            End Get
            Set(ByVal value As Font)
                mCell.Style.Font = value
            End Set
        End Property
    End Class

    ''' <summary>A column as seen from its header: caption (Label), tag, alignment, visibility, width.</summary>
    Public Class Column
        Private ReadOnly mCol As DataGridViewColumn
        Friend Sub New(ByVal c As DataGridViewColumn)
            mCol = c
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return mCol.Index
            End Get
        End Property
        Public Property Label As String
            Get
                Return mCol.HeaderText
            End Get
            Set(ByVal value As String)
                mCol.HeaderText = value
            End Set
        End Property
        Public Property Tag As Object
            Get
                Return mCol.Tag
            End Get
            Set(ByVal value As Object)
                mCol.Tag = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return mCol.Visible
            End Get
            Set(ByVal value As Boolean)
                mCol.Visible = value
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return mCol.Width
            End Get
            Set(ByVal value As Integer)
                mCol.Width = Math.Max(value, 2)
            End Set
        End Property
        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Select Case mCol.DefaultCellStyle.Alignment
                    Case DataGridViewContentAlignment.MiddleRight : Return CellHorizontalAlignment.Right
                    Case DataGridViewContentAlignment.MiddleCenter : Return CellHorizontalAlignment.Center
                    Case DataGridViewContentAlignment.MiddleLeft : Return CellHorizontalAlignment.Left
                    Case Else : Return CellHorizontalAlignment.General
                End Select
            End Get
            Set(ByVal value As CellHorizontalAlignment)
                Select Case value
                    Case CellHorizontalAlignment.Right : mCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case CellHorizontalAlignment.Center : mCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case CellHorizontalAlignment.Left : mCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case Else : mCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
                End Select
            End Set
        End Property
    End Class

    Public Class ColumnHeader
        Private ReadOnly mSheet As SheetView
        Friend Sub New(ByVal s As SheetView)
            mSheet = s
        End Sub
        Public ReadOnly Property Columns(ByVal index As Integer) As Column
            Get
                Return New Column(mSheet.Grid.Columns(index))
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly mSheet As SheetView
        Friend Sub New(ByVal s As SheetView)
            mSheet = s
        End Sub
        ''' <summary>Inserts count empty rows at row.</summary>
        Public Sub Add(ByVal row As Integer, ByVal count As Integer)
            If mSheet.Grid.Columns.Count = 0 Then mSheet.AddColumns(0, 1)
            mSheet.Grid.Rows.Insert(row, count)
        End Sub
    End Class

    ''' <summary>A sheet: its cells are held in a DataGridView that the FpSpread shows.</summary>
    Public Class SheetView
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>
        ''' The grid is made read-only, so users can't type into cells, whereas the cells of a
        ''' Spread sheet are editable by default.
        ''' </summary>
        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .ReadOnly = True, .RowHeadersVisible = True}
        Private ReadOnly mSpans As New List(Of Rectangle)
        Public Property SheetName As String = ""
        Public Property PrintInfo As New PrintInfo
        Public ReadOnly ColumnHeader As ColumnHeader
        Public ReadOnly Rows As RowCollection

        Public Sub New()
            ColumnHeader = New ColumnHeader(Me)
            Rows = New RowCollection(Me)
            AddHandler Grid.CellPainting, AddressOf PaintSpan
        End Sub

        Public Sub Reset()
            Grid.Rows.Clear() : Grid.Columns.Clear() : mSpans.Clear()
        End Sub

        Public Property ColumnCount As Integer
            Get
                Return Grid.Columns.Count
            End Get
            Set(ByVal value As Integer)
                While Grid.Columns.Count > value : Grid.Columns.RemoveAt(Grid.Columns.Count - 1) : End While
                If value > Grid.Columns.Count Then AddColumns(Grid.Columns.Count, value - Grid.Columns.Count)
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return Grid.Rows.Count
            End Get
            Set(ByVal value As Integer)
                While Grid.Rows.Count > value : Grid.Rows.RemoveAt(Grid.Rows.Count - 1) : End While
                If value > Grid.Rows.Count Then Rows.Add(Grid.Rows.Count, value - Grid.Rows.Count)
            End Set
        End Property

        Public Property RowHeaderVisible As Boolean
            Get
                Return Grid.RowHeadersVisible
            End Get
            Set(ByVal value As Boolean)
                Grid.RowHeadersVisible = value
            End Set
        End Property

        Public Sub AddColumns(ByVal column As Integer, ByVal count As Integer)
            For i As Integer = 0 To count - 1
                Grid.Columns.Insert(column + i, New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable})
            Next
        End Sub

        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Cell
            Get
                Return New Cell(Grid.Rows(row).Cells(column))
            End Get
        End Property

        ''' <summary>A column found by its tag, else by its header label.</summary>
        Public ReadOnly Property Columns(ByVal name As String) As Column
            Get
                For Each c As DataGridViewColumn In Grid.Columns
                    If String.Equals(Convert.ToString(c.Tag), name, StringComparison.OrdinalIgnoreCase) Then Return New Column(c)
                Next
                For Each c As DataGridViewColumn In Grid.Columns
                    If String.Equals(c.HeaderText, name, StringComparison.OrdinalIgnoreCase) Then Return New Column(c)
                Next
                Throw New ArgumentException("No column " & name & " in the sheet.")
            End Get
        End Property

        ''' <summary>The cell at row/column is drawn across rowCount rows and columnCount columns.</summary>
        Public Sub AddSpanCell(ByVal row As Integer, ByVal column As Integer, ByVal rowCount As Integer, ByVal columnCount As Integer)
            mSpans.Add(New Rectangle(column, row, Math.Max(columnCount, 1), Math.Max(rowCount, 1)))
            Grid.Invalidate()
        End Sub

        Friend Function SpanAt(ByVal row As Integer, ByVal col As Integer) As Rectangle
            For Each r As Rectangle In mSpans
                If r.Contains(col, row) Then Return r
            Next
            Return Rectangle.Empty
        End Function

        ''' <summary>The first cell of a span paints its text over the whole span; the others paint nothing.</summary>
        Private Sub PaintSpan(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim span As Rectangle = SpanAt(e.RowIndex, e.ColumnIndex)
            If span.IsEmpty Then Exit Sub
            e.Handled = True
            If e.ColumnIndex <> span.X OrElse e.RowIndex <> span.Y Then Exit Sub
            Dim bounds As Rectangle = e.CellBounds
            ' Only the width grows, over the span's visible columns. The span's lower rows were
            ' marked Handled above and so stay blank, whereas Spread draws a row span as one tall
            ' merged cell.
            For c As Integer = span.X + 1 To Math.Min(span.Right, Grid.Columns.Count) - 1
                If Grid.Columns(c).Visible Then bounds.Width += Grid.Columns(c).Width
            Next
            Dim st As DataGridViewCellStyle = Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style
            Using b As New SolidBrush(If(st.BackColor.IsEmpty, Grid.DefaultCellStyle.BackColor, st.BackColor))
                e.Graphics.FillRectangle(b, bounds)
            End Using
            TextRenderer.DrawText(e.Graphics, Convert.ToString(e.Value), If(st.Font, Grid.Font), bounds,
                                  If(st.ForeColor.IsEmpty, Grid.DefaultCellStyle.ForeColor, st.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SheetViewCollection
        Inherits List(Of SheetView)
    End Class

    ''' <summary>Shows its first sheet and prints a sheet as lines of its visible columns.</summary>
    Public Class FpSpread
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private mSheets As New SheetViewCollection
        Private mPrintRow As Integer

        Public ReadOnly Property Sheets As SheetViewCollection
            Get
                Return mSheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As SheetView
            Get
                ' This is always the first sheet, made on demand when Sheets is empty, and its
                ' grid becomes the only child control. Spread instead returns whichever sheet is
                ' active, and its sheet tabs let users switch to another sheet.
                If mSheets.Count = 0 Then mSheets.Add(New SheetView)
                If Not Controls.Contains(mSheets(0).Grid) Then Controls.Clear() : Controls.Add(mSheets(0).Grid)
                Return mSheets(0)
            End Get
        End Property

        ''' <summary>Scroll pane layout: accepted; the stand-in has a single pane.</summary>
        Public Sub SetActiveViewport(ByVal viewport As Integer, ByVal rowViewport As Integer, ByVal columnViewport As Integer)
        End Sub

        Public Overrides Property Font As Font
            Get
                Return MyBase.Font
            End Get
            Set(ByVal value As Font)
                MyBase.Font = value
                For Each s As SheetView In mSheets
                    s.Grid.Font = value
                Next
            End Set
        End Property

        ''' <summary>
        ''' Prints the sheet: the visible column labels, then each row. With PrintToPdf the output goes
        ''' to the file PdfFileName; with Preview it is shown first.
        ''' </summary>
        Public Sub PrintSheet(ByVal sheet As Integer)
            Dim sv As SheetView = mSheets(sheet)
            Using doc As New PrintDocument
                doc.DocumentName = sv.SheetName
                ' PrintToFile makes the chosen printer's driver write its own output to
                ' PdfFileName, so the file is a PDF only if that printer produces PDF, whereas
                ' Spread itself renders a PDF file when PrintToPdf is set.
                If sv.PrintInfo.PrintToPdf Then
                    doc.PrinterSettings.PrintToFile = True
                    doc.PrinterSettings.PrintFileName = sv.PrintInfo.PdfFileName
                End If
                mPrintRow = -1
                AddHandler doc.PrintPage, Sub(s, e) PrintPage(sv, e)
                If sv.PrintInfo.ShowPrintDialog AndAlso Not sv.PrintInfo.PrintToPdf Then
                    Using dlg As New System.Windows.Forms.PrintDialog With {.Document = doc}
                        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                    End Using
                End If
                If sv.PrintInfo.Preview AndAlso Not sv.PrintInfo.PrintToPdf Then
                    Using pv As New PrintPreviewDialog With {.Document = doc}
                        pv.ShowDialog(Me)
                    End Using
                Else
                    doc.Print()
                End If
            End Using
        End Sub

        Private Sub PrintPage(ByVal sv As SheetView, ByVal e As PrintPageEventArgs)
            Dim y As Single = e.MarginBounds.Top
            ' Pages carry only black text of the header captions and cell values, placed at the
            ' column widths. They have no grid lines, cell colours or cell fonts, and spans are
            ' not joined, unlike Spread's formatted printout.
            Dim lineH As Single = sv.Grid.Font.GetHeight(e.Graphics) + 2
            Dim cols = sv.Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).ToList()
            Dim x As Single = e.MarginBounds.Left
            For Each c As DataGridViewColumn In cols
                e.Graphics.DrawString(c.HeaderText, sv.Grid.Font, Brushes.Black, x, y) : x += c.Width
            Next
            y += lineH
            If mPrintRow < 0 Then mPrintRow = 0
            While mPrintRow < sv.Grid.Rows.Count AndAlso y + lineH <= e.MarginBounds.Bottom
                x = e.MarginBounds.Left
                For Each c As DataGridViewColumn In cols
                    e.Graphics.DrawString(Convert.ToString(sv.Grid.Rows(mPrintRow).Cells(c.Index).Value), sv.Grid.Font, Brushes.Black, x, y) : x += c.Width
                Next
                y += lineH : mPrintRow += 1
            End While
            e.HasMorePages = mPrintRow < sv.Grid.Rows.Count
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If mSheets.Count > 0 Then Controls.Clear() : Controls.Add(mSheets(0).Grid)
        End Sub
    End Class

End Namespace
