' Stand-in for Xceed Grid for .NET (Xceed.Grid, Xceed.Grid.Collections, Xceed.Grid.Reporting)
' and Xceed.Validation: a grid that holds titled columns and data rows (filled by hand or bound
' to a data source), groups them, paints them and raises its events, and a form that lays its
' rows out as a printable report.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Drawing.Printing

Namespace Xceed.Grid

    Public Enum HorizontalAlignment
        General = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum VerticalAlignment
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    Public Enum SortDirection
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Class Licenser
        Public Shared Property LicenseKey As String = ""
    End Class

    Public Class ReportSettings
        Public Property Title As String = ""
    End Class

    ''' <summary>Appearance kept by grid elements and style sheets (stored only).</summary>
    Public Class VisualGridElementStyle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property BorderStyle As BorderStyle
        Public Property GridLineColor As Color = Color.Empty
        Public Property SelectionBackColor As Color = Color.Empty
        Public Property SelectionForeColor As Color = Color.Empty
        Public Property InactiveSelectionBackColor As Color = Color.Empty
        Public Property InactiveSelectionForeColor As Color = Color.Empty
        Public Property CellBackColor As Color = Color.Empty
        Public Property CellForeColor As Color = Color.Empty
        Public Property CellFont As Font
    End Class

    ''' <summary>The styles of the parts of a grid; GridControl.ApplyStyleSheet takes them over.</summary>
    Public Class StyleSheet
        Public ReadOnly Property Grid As New VisualGridElementStyle
        Public ReadOnly Property ColumnManagerRow As New VisualGridElementStyle
        Public ReadOnly Property FixedFooter As New VisualGridElementStyle
        Public ReadOnly Property FixedHeader As New VisualGridElementStyle
        Public ReadOnly Property GridFooter As New VisualGridElementStyle
        Public ReadOnly Property GridHeader As New VisualGridElementStyle
        Public ReadOnly Property GroupByRow As New VisualGridElementStyle
        Public ReadOnly Property GroupManagerRow As New VisualGridElementStyle
        Public ReadOnly Property GroupMargin As New VisualGridElementStyle
        Public ReadOnly Property RowSelectorPane As New VisualGridElementStyle
        ''' <summary>Styles used in turn by the data rows (first row the first style, and so on).</summary>
        Public ReadOnly Property DataRows As New List(Of VisualGridElementStyle)
    End Class

    Public Class GridElement
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Sub ResetBackColor()
            BackColor = Color.Empty
        End Sub
    End Class

    Public Class Column
        Inherits GridElement
        Friend oGrid As GridControl
        Private mSort As SortDirection = SortDirection.None
        Public Event SortDirectionChanged As EventHandler

        Public Property FieldName As String = ""
        Public Property Title As String = ""
        Public Property DataType As Type = GetType(String)
        Public Property Width As Integer = 100
        Public Property Visible As Boolean = True
        ''' <summary>
        ''' VisibleIndex is only stored: columns are painted and reported in collection order,
        ''' unlike Xceed, where it sets a column's position on screen.
        ''' </summary>
        Public Property VisibleIndex As Integer
        Public Property FormatSpecifier As String = ""
        Public Property HorizontalAlignment As HorizontalAlignment = HorizontalAlignment.General
        Public Property VerticalAlignment As VerticalAlignment = VerticalAlignment.Center

        Public Sub New()
        End Sub

        Public Sub New(ByVal cFieldName As String)
            FieldName = cFieldName
            Title = cFieldName
        End Sub

        Public Sub New(ByVal cFieldName As String, ByVal oType As Type)
            Me.New(cFieldName)
            DataType = oType
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                If oGrid Is Nothing Then Return -1
                Return oGrid.Columns.IndexOf(Me)
            End Get
        End Property

        Public Property SortDirection As SortDirection
            Get
                Return mSort
            End Get
            Set(ByVal value As SortDirection)
                If value = mSort Then Return
                mSort = value
                RaiseEvent SortDirectionChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>Columns of a grid, by position or by field name (Nothing when no column has it).</summary>
    Public Class ColumnCollection
        Inherits Collection(Of Column)
        Private ReadOnly oGrid As GridControl

        Friend Sub New(ByVal grid As GridControl)
            oGrid = grid
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal cFieldName As String) As Column
            Get
                For Each oCol In Me
                    If String.Equals(oCol.FieldName, cFieldName, StringComparison.OrdinalIgnoreCase) Then Return oCol
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>Position of the column with that field name, -1 when there is none.</summary>
        Public Overloads Function IndexOf(ByVal cFieldName As String) As Integer
            Dim oCol = Me(cFieldName)
            Return If(oCol Is Nothing, -1, IndexOf(oCol))
        End Function

        Public Sub AddRange(ByVal aCols As Column())
            For Each oCol In aCols
                Add(oCol)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Column)
            If oGrid IsNot Nothing Then item.oGrid = oGrid
            MyBase.InsertItem(index, item)
            If oGrid IsNot Nothing Then oGrid.ColumnAdded(item)
        End Sub
    End Class

    Public Class Cell
        Inherits GridElement
        Friend oRow As CellRow
        Friend oColumn As Column
        Public Property Value As Object
        Public Property HorizontalAlignment As HorizontalAlignment = HorizontalAlignment.General

        Public ReadOnly Property ParentColumn As Column
            Get
                Return oColumn
            End Get
        End Property

        ''' <summary>The value as shown: empty for Nothing/DBNull, else formatted by the column's FormatSpecifier.</summary>
        Public Function GetDisplayText() As String
            If Value Is Nothing OrElse Value Is DBNull.Value Then Return ""
            If oColumn IsNot Nothing AndAlso oColumn.FormatSpecifier <> "" AndAlso TypeOf Value Is IFormattable Then
                Return CType(Value, IFormattable).ToString(oColumn.FormatSpecifier, Nothing)
            End If
            Return Value.ToString()
        End Function
    End Class

    Public Class DataCell
        Inherits Cell
    End Class

    Public Class ColumnManagerCell
        Inherits Cell
    End Class

    Public Class Row
        Inherits GridElement
        Implements ISupportInitialize
        Friend oGrid As GridControl

        ''' <summary>Rows take their settings at once; the designer's Begin/EndInit pair has nothing to defer.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property ParentGroup As Group
        Public Property Visible As Boolean = True
        ''' <summary>
        ''' Height is only stored: OnPaint gives every row the font height plus 4 pixels, unlike
        ''' Xceed, where a row's Height sets its size.
        ''' </summary>
        Public Property Height As Integer = 18
        Public Property CanBeCurrent As Boolean = True
        Public Property CanBeSelected As Boolean = True
        Public Property VerticalAlignment As VerticalAlignment = VerticalAlignment.Center

        ''' <summary>Position among the grid's data rows (-1 when not one of them).</summary>
        Public ReadOnly Property Index As Integer
            Get
                If oGrid Is Nothing OrElse Not TypeOf Me Is DataRow Then Return -1
                Return oGrid.DataRows.IndexOf(CType(Me, DataRow))
            End Get
        End Property

        ''' <summary>Expands the groups holding the row and scrolls the grid to it.</summary>
        Public Sub BringIntoView()
            Dim oGrp = TryCast(ParentGroup, Group)
            While oGrp IsNot Nothing
                oGrp.Expand()
                oGrp = TryCast(oGrp.ParentGroup, Group)
            End While
            If oGrid IsNot Nothing Then oGrid.ScrollTo(Me)
        End Sub
    End Class

    ''' <summary>Cells of a row, by position or by column field name.</summary>
    Public Class CellCollection
        Inherits Collection(Of Cell)
        Private ReadOnly oRow As CellRow

        Friend Sub New(ByVal row As CellRow)
            oRow = row
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal cFieldName As String) As Cell
            Get
                For Each oCell In Me
                    If oCell.oColumn IsNot Nothing AndAlso String.Equals(oCell.oColumn.FieldName, cFieldName, StringComparison.OrdinalIgnoreCase) Then Return oCell
                Next
                Throw New ArgumentException("No cell for column " & cFieldName)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Cell)
            item.oRow = oRow
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class CellRow
        Inherits Row
        Private ReadOnly mCells As CellCollection
        Public Sub New()
            mCells = New CellCollection(Me)
        End Sub
        Public ReadOnly Property Cells As CellCollection
            Get
                Return mCells
            End Get
        End Property
    End Class

    Public Class DataRow
        Inherits CellRow
    End Class

    Public Class ColumnManagerRow
        Inherits CellRow
    End Class

    ''' <summary>
    ''' A plain cell row in this stub that computes nothing, unlike Xceed's summary rows, whose
    ''' summary cells compute statistics over the data rows.
    ''' </summary>
    Public Class SummaryRow
        Inherits CellRow
    End Class

    Public Class GroupByRow
        Inherits Row
        Public Property CellBackColor As Color = Color.Empty
        Public Property CellForeColor As Color = Color.Empty
        Public Property CellFont As Font
    End Class

    Public Class GroupManagerRow
        Inherits CellRow
        ''' <summary>Header text pattern; %ColumnTitle% and %GroupTitle% are filled in.</summary>
        Public Property TitleFormat As String = "%GroupTitle%"
    End Class

    Public Class TextRow
        Inherits Row
        Public Property Text As String
        Public Sub New(ByVal cText As String)
            Text = cText
        End Sub
    End Class

    Public Class AddingDataRowEventArgs
        Inherits EventArgs
        Public ReadOnly Property DataRow As DataRow
        Public Sub New(ByVal row As DataRow)
            DataRow = row
        End Sub
    End Class

    Public Class GroupBase
        Inherits GridElement
        Implements ISupportInitialize
        Public Property ParentGroup As Group
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property HeaderRows As New List(Of Row)
    End Class

    ''' <summary>A group of data rows sharing the value of the GroupBy column; may hold sub-groups.</summary>
    Public Class Group
        Inherits GroupBase
        Public Property GroupBy As String = ""
        Public Property Title As String = ""
        Public Property GroupByRowTitle As String = ""
        Public Property Collapsed As Boolean
        Public ReadOnly Property Groups As New List(Of Group)
        Public ReadOnly Property DataRows As New List(Of DataRow)
        ''' <summary>
        ''' Collapse and Expand only set the flag without invalidating the grid, so the rows hide or
        ''' show at its next repaint, whereas Xceed's grid redraws the group at once.
        ''' </summary>
        Public Sub Collapse()
            Collapsed = True
        End Sub
        Public Sub Expand()
            Collapsed = False
        End Sub
    End Class

    ''' <summary>
    ''' A detail grid here shows no child rows; it only passes on AddingDataRow for each master row,
    ''' unlike Xceed, where detail grids display related rows under each master row.
    ''' </summary>
    Public Class DetailGrid
        Inherits GroupBase
        Public Event AddingDataRow(ByVal sender As Object, ByVal e As AddingDataRowEventArgs)
        Public Property DataRowTemplate As DataRow
        Friend Sub OnAddingDataRow(ByVal row As DataRow)
            RaiseEvent AddingDataRow(Me, New AddingDataRowEventArgs(row))
        End Sub
    End Class

    Public Class RowSelectorPane
        Public Property BackColor As Color = Color.Empty
        Public Property Width As Integer = 20
    End Class

    ''' <summary>Data rows of a grid; AddNew adds a row with one empty cell per column.</summary>
    Public Class DataRowCollection
        Inherits Collection(Of DataRow)
        Private ReadOnly oGrid As GridControl
        Friend Sub New(ByVal grid As GridControl)
            oGrid = grid
        End Sub
        Public Function AddNew() As DataRow
            Dim oRow = oGrid.NewDataRow()
            Add(oRow)
            Return oRow
        End Function
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataRow)
            item.oGrid = oGrid
            oGrid.OnAddingDataRow(item)
            MyBase.InsertItem(index, item)
            oGrid.Invalidate()
        End Sub
    End Class

    ''' <summary>Holds the columns and the data rows of a grid, groups them and paints them.</summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly mSettings As New ReportSettings
        Private ReadOnly mColumns As ColumnCollection
        Private ReadOnly mRows As DataRowCollection
        Private mDataSource As Object
        Private mDataMember As String = ""
        Private nInit As Integer
        ''' <summary>
        ''' Index into ShownRows of the first row painted; there is no scroll bar, only the mouse
        ''' wheel and ScrollTo move it, unlike Xceed's grid, which shows scroll bars.
        ''' </summary>
        Private nTopRow As Integer
        Private mCurrentRow As Row
        Private mStyleSheet As StyleSheet

        Public Event AddingDataRow(ByVal sender As Object, ByVal e As AddingDataRowEventArgs)

        ''' <summary>
        ''' ReadOnly is only stored: cells can never be edited in this stub, while Xceed's grid lets
        ''' users edit cells unless ReadOnly is set.
        ''' </summary>
        Public Property [ReadOnly] As Boolean
        ''' <summary>
        ''' SelectionMode is only stored: a click selects at most the one row hit, unlike Xceed,
        ''' which honours multi-row selection modes.
        ''' </summary>
        Public Property SelectionMode As SelectionMode = SelectionMode.One
        Public Property ClipCurrentCellSelection As Boolean
        Public Property ClipPartialLine As Boolean
        Public Property DataRowTemplate As DataRow
        Public Property GridLineColor As Color = Color.Silver
        Public Property GridLineStyle As Drawing2D.DashStyle
        Public Property SelectionBackColor As Color = SystemColors.Highlight
        Public Property SelectionForeColor As Color = SystemColors.HighlightText
        Public Property InactiveSelectionBackColor As Color = SystemColors.InactiveCaption
        Public Property InactiveSelectionForeColor As Color = SystemColors.InactiveCaptionText
        Public Property ShowFocusRectangle As Boolean
        Public Property Trimming As StringTrimming
        Public Property Title As String = ""
        Public ReadOnly Property RowSelectorPane As New RowSelectorPane
        Public ReadOnly Property DataRowTemplateStyles As New List(Of VisualGridElementStyle)
        Public ReadOnly Property DetailGridTemplates As New List(Of DetailGrid)
        ''' <summary>
        ''' FixedHeaderRows are never painted; OnPaint always draws one row of column titles in
        ''' their place, unlike Xceed, which paints the rows placed in FixedHeaderRows.
        ''' </summary>
        Public ReadOnly Property FixedHeaderRows As New List(Of Row)
        Public ReadOnly Property FixedFooterRows As New List(Of Row)
        Public ReadOnly Property FooterRows As New List(Of Row)
        Public ReadOnly Property GroupTemplates As New List(Of Group)
        Public ReadOnly Property Groups As New List(Of Group)
        Public ReadOnly Property SelectedRows As New List(Of Row)
        Public ReadOnly Property SortedColumns As ColumnCollection

        Public Sub New()
            mColumns = New ColumnCollection(Me)
            mRows = New DataRowCollection(Me)
            SortedColumns = New ColumnCollection(Nothing)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property ReportSettings() As ReportSettings
            Get
                Return mSettings
            End Get
        End Property

        Public ReadOnly Property Columns As ColumnCollection
            Get
                Return mColumns
            End Get
        End Property

        Public ReadOnly Property DataRows As DataRowCollection
            Get
                Return mRows
            End Get
        End Property

        Public Property CurrentRow As Row
            Get
                Return mCurrentRow
            End Get
            Set(ByVal value As Row)
                mCurrentRow = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            nInit += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If nInit > 0 Then nInit -= 1
            If nInit = 0 Then Invalidate()
        End Sub

        ''' <summary>Binding the grid fills it from the source's rows at once.</summary>
        Public Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(ByVal value As Object)
                mDataSource = value
                FillFromSource()
            End Set
        End Property

        Public Sub SetDataBinding(ByVal oSource As Object, ByVal cMember As String)
            mDataMember = If(cMember, "")
            DataSource = oSource
        End Sub

        ''' <summary>One column per source field (kept when one of that field name exists), one data row per source row.</summary>
        Private Sub FillFromSource()
            mRows.Clear()
            Groups.Clear()
            If mDataSource Is Nothing Then Return
            Dim oList = ListBindingHelper.GetList(mDataSource, mDataMember)
            Dim aProps = ListBindingHelper.GetListItemProperties(mDataSource, mDataMember, Nothing)
            For Each oProp As PropertyDescriptor In aProps
                If mColumns(oProp.Name) Is Nothing Then
                    Dim oType = If(Nullable.GetUnderlyingType(oProp.PropertyType), oProp.PropertyType)
                    mColumns.Add(New Column(oProp.Name, oType))
                End If
            Next
            Dim oEnum = TryCast(oList, IEnumerable)
            If oEnum Is Nothing Then Return
            For Each oItem In oEnum
                Dim oRow = NewDataRow()
                For Each oProp As PropertyDescriptor In aProps
                    oRow.Cells(oProp.Name).Value = oProp.GetValue(oItem)
                Next
                mRows.Add(oRow)
            Next
        End Sub

        Friend Function NewDataRow() As DataRow
            Dim oRow As New DataRow
            oRow.oGrid = Me
            For Each oCol In mColumns
                Dim oCell As New DataCell
                oCell.oColumn = oCol
                oCell.HorizontalAlignment = oCol.HorizontalAlignment
                oRow.Cells.Add(oCell)
            Next
            Return oRow
        End Function

        ''' <summary>A new column gets an empty cell in each existing data row.</summary>
        Friend Sub ColumnAdded(ByVal oCol As Column)
            For Each oRow In mRows
                Dim oCell As New DataCell
                oCell.oColumn = oCol
                oRow.Cells.Add(oCell)
            Next
            Invalidate()
        End Sub

        Friend Sub OnAddingDataRow(ByVal oRow As DataRow)
            RaiseEvent AddingDataRow(Me, New AddingDataRowEventArgs(oRow))
            For Each oDetail In DetailGridTemplates
                oDetail.OnAddingDataRow(oRow)
            Next
        End Sub

        ''' <summary>The data rows in the order of SortedColumns (as added when none is sorted).</summary>
        Public Function GetSortedDataRows(ByVal lRecursive As Boolean) As Global.Xceed.Grid.Collections.ReadOnlyDataRowList
            Dim aRows As New List(Of DataRow)(mRows)
            Dim aSort = SortedColumns.Where(Function(c) c.SortDirection <> SortDirection.None AndAlso mColumns.Contains(c)).ToList()
            If aSort.Count > 0 Then
                Dim aIdx = aRows.Select(Function(r, i) New With {.Row = r, .Pos = i}).ToList()
                aIdx.Sort(Function(a, b)
                              For Each oCol In aSort
                                  Dim n = CompareValues(a.Row.Cells(oCol.Index).Value, b.Row.Cells(oCol.Index).Value)
                                  If oCol.SortDirection = SortDirection.Descending Then n = -n
                                  If n <> 0 Then Return n
                              Next
                              Return a.Pos.CompareTo(b.Pos)
                          End Function)
                aRows = aIdx.Select(Function(x) x.Row).ToList()
            End If
            Return New Global.Xceed.Grid.Collections.ReadOnlyDataRowList(aRows)
        End Function

        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            Dim lNullA = a Is Nothing OrElse a Is DBNull.Value
            Dim lNullB = b Is Nothing OrElse b Is DBNull.Value
            If lNullA OrElse lNullB Then Return lNullB.CompareTo(lNullA) * -1
            If TypeOf a Is IComparable AndAlso a.GetType() Is b.GetType() Then Return CType(a, IComparable).CompareTo(b)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture)
        End Function

        ''' <summary>
        ''' Rebuilds Groups from GroupTemplates: the first template groups the data rows by the value
        ''' of its GroupBy column, each next template groups the rows of each group again.
        ''' </summary>
        Public Sub UpdateGrouping()
            Groups.Clear()
            For Each oRow In mRows
                oRow.ParentGroup = Nothing
            Next
            If GroupTemplates.Count = 0 Then
                Invalidate()
                Return
            End If
            Groups.AddRange(BuildGroups(New List(Of DataRow)(mRows), 0, Nothing))
            Invalidate()
        End Sub

        Private Function BuildGroups(ByVal aRows As List(Of DataRow), ByVal nLevel As Integer, ByVal oParent As Group) As List(Of Group)
            Dim oTemplate = GroupTemplates(nLevel)
            Dim oCol = mColumns(oTemplate.GroupBy)
            If oCol Is Nothing Then Throw New ArgumentException("No column " & oTemplate.GroupBy & " to group by")
            Dim aGroups As New List(Of Group)
            Dim oByTitle As New Dictionary(Of String, Group)
            For Each oRow In aRows
                Dim cTitle = oRow.Cells(oCol.Index).GetDisplayText()
                Dim oGrp As Group = Nothing
                If Not oByTitle.TryGetValue(cTitle, oGrp) Then
                    oGrp = New Group With {.GroupBy = oTemplate.GroupBy, .Title = cTitle, .GroupByRowTitle = oCol.Title,
                                           .Font = oTemplate.Font, .ForeColor = oTemplate.ForeColor, .ParentGroup = oParent}
                    For Each oHead In oTemplate.HeaderRows
                        Dim oMgr = TryCast(oHead, GroupManagerRow)
                        Dim oNew As New GroupManagerRow With {.Font = oHead.Font, .ForeColor = oHead.ForeColor, .BackColor = oHead.BackColor}
                        If oMgr IsNot Nothing Then oNew.TitleFormat = oMgr.TitleFormat
                        oGrp.HeaderRows.Add(oNew)
                    Next
                    oByTitle.Add(cTitle, oGrp)
                    aGroups.Add(oGrp)
                End If
                oGrp.DataRows.Add(oRow)
                oRow.ParentGroup = oGrp
            Next
            If nLevel + 1 < GroupTemplates.Count Then
                For Each oGrp In aGroups
                    oGrp.Groups.AddRange(BuildGroups(oGrp.DataRows, nLevel + 1, oGrp))
                Next
            End If
            Return aGroups
        End Function

        ''' <summary>Takes over the grid colours and font and the alternating data-row styles.</summary>
        Public Sub ApplyStyleSheet(ByVal oSheet As StyleSheet)
            mStyleSheet = oSheet
            ' Only the Grid part and DataRows of the sheet are used; the styles for headers,
            ' footers, group rows and the row selector pane are ignored, whereas Xceed applies
            ' each to its part of the grid.
            If oSheet Is Nothing Then Return
            If Not oSheet.Grid.BackColor.IsEmpty Then BackColor = oSheet.Grid.BackColor
            If Not oSheet.Grid.ForeColor.IsEmpty Then ForeColor = oSheet.Grid.ForeColor
            If oSheet.Grid.Font IsNot Nothing Then Font = oSheet.Grid.Font
            If Not oSheet.Grid.GridLineColor.IsEmpty Then GridLineColor = oSheet.Grid.GridLineColor
            If Not oSheet.Grid.SelectionBackColor.IsEmpty Then SelectionBackColor = oSheet.Grid.SelectionBackColor
            If Not oSheet.Grid.SelectionForeColor.IsEmpty Then SelectionForeColor = oSheet.Grid.SelectionForeColor
            DataRowTemplateStyles.Clear()
            DataRowTemplateStyles.AddRange(oSheet.DataRows)
            Invalidate()
        End Sub

        ''' <summary>The rows shown, in order: data rows outside collapsed groups, with group headers.</summary>
        Private Function ShownRows() As List(Of Row)
            Dim aShown As New List(Of Row)
            If Groups.Count = 0 Then
                aShown.AddRange(GetSortedDataRows(True).Where(Function(r) r.Visible))
            Else
                AddGroupRows(Groups, aShown)
            End If
            aShown.AddRange(FooterRows)
            Return aShown
        End Function

        Private Sub AddGroupRows(ByVal aGroups As List(Of Group), ByVal aShown As List(Of Row))
            For Each oGrp In aGroups
                ' Each group shows as one text line of GroupByRowTitle and Title; the group's
                ' HeaderRows and their TitleFormat are not used, whereas Xceed draws a group's
                ' header rows with TitleFormat filled in.
                aShown.Add(New TextRow(oGrp.GroupByRowTitle & " : " & oGrp.Title) With {.Font = oGrp.Font, .ForeColor = oGrp.ForeColor})
                If oGrp.Collapsed Then Continue For
                If oGrp.Groups.Count > 0 Then
                    AddGroupRows(oGrp.Groups, aShown)
                Else
                    aShown.AddRange(oGrp.DataRows.Where(Function(r) r.Visible))
                End If
            Next
        End Sub

        Friend Sub ScrollTo(ByVal oRow As Row)
            Dim n = ShownRows().IndexOf(oRow)
            If n >= 0 Then nTopRow = n
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If nInit > 0 Then Return
            Dim g = e.Graphics
            Dim nRowHt = Font.Height + 4
            Dim x0 = RowSelectorPane.Width
            Dim y = 0
            Using oPen As New Pen(GridLineColor) With {.DashStyle = GridLineStyle}
                Dim x = x0
                For Each oCol In mColumns
                    If Not oCol.Visible Then Continue For
                    g.FillRectangle(SystemBrushes.Control, x, y, oCol.Width, nRowHt)
                    g.DrawString(oCol.Title, Font, SystemBrushes.ControlText, New RectangleF(x + 2, y + 2, oCol.Width - 4, nRowHt - 2))
                    g.DrawRectangle(oPen, x, y, oCol.Width, nRowHt)
                    x += oCol.Width
                Next
                y += nRowHt
                Dim aShown = ShownRows()
                For i As Integer = Math.Min(nTopRow, Math.Max(0, aShown.Count - 1)) To aShown.Count - 1
                    If y > Height Then Exit For
                    Dim oRow = aShown(i)
                    Dim oFont = If(oRow.Font, Font)
                    Dim oBack = oRow.BackColor
                    Dim oFore = If(oRow.ForeColor.IsEmpty, ForeColor, oRow.ForeColor)
                    If DataRowTemplateStyles.Count > 0 AndAlso TypeOf oRow Is DataRow Then
                        Dim oStyle = DataRowTemplateStyles(i Mod DataRowTemplateStyles.Count)
                        If oBack.IsEmpty Then oBack = oStyle.BackColor
                        If oRow.ForeColor.IsEmpty AndAlso Not oStyle.ForeColor.IsEmpty Then oFore = oStyle.ForeColor
                    End If
                    If SelectedRows.Contains(oRow) OrElse oRow Is mCurrentRow Then
                        oBack = SelectionBackColor
                        oFore = SelectionForeColor
                    End If
                    If Not oBack.IsEmpty Then
                        Using oBrush As New SolidBrush(oBack)
                            g.FillRectangle(oBrush, x0, y, Width - x0, nRowHt)
                        End Using
                    End If
                    Using oText As New SolidBrush(oFore)
                        If TypeOf oRow Is TextRow Then
                            g.DrawString(CType(oRow, TextRow).Text, oFont, oText, x0 + 2, y + 2)
                        ElseIf TypeOf oRow Is CellRow Then
                            x = x0
                            Dim oCells = CType(oRow, CellRow).Cells
                            For c As Integer = 0 To Math.Min(oCells.Count, mColumns.Count) - 1
                                Dim oCol = mColumns(c)
                                If Not oCol.Visible Then Continue For
                                Dim oCell = oCells(c)
                                Dim oFmt As New StringFormat With {.Trimming = Trimming}
                                Dim nAlign = If(oCell.HorizontalAlignment = HorizontalAlignment.General, oCol.HorizontalAlignment, oCell.HorizontalAlignment)
                                If nAlign = HorizontalAlignment.Right OrElse (nAlign = HorizontalAlignment.General AndAlso TypeOf oCell.Value Is IFormattable AndAlso Not TypeOf oCell.Value Is Date) Then oFmt.Alignment = StringAlignment.Far
                                If nAlign = HorizontalAlignment.Center Then oFmt.Alignment = StringAlignment.Center
                                g.DrawString(oCell.GetDisplayText(), If(oCell.Font, oFont), oText, New RectangleF(x + 2, y + 2, oCol.Width - 4, nRowHt - 2), oFmt)
                                g.DrawRectangle(oPen, x, y, oCol.Width, nRowHt)
                                x += oCol.Width
                            Next
                        End If
                    End Using
                    y += nRowHt
                Next
                ' Only fixed footers that are TextRows are painted, each on the same bottom line;
                ' other rows are skipped, unlike Xceed, which stacks every fixed footer row.
                For Each oRow In FixedFooterRows
                    Dim oText = TryCast(oRow, TextRow)
                    If oText Is Nothing Then Continue For
                    Dim nY = Height - nRowHt
                    g.FillRectangle(SystemBrushes.Info, 0, nY, Width, nRowHt)
                    g.DrawString(oText.Text, If(oText.Font, Font), SystemBrushes.InfoText, 2, nY + 2)
                Next
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim nRowHt = Font.Height + 4
            ' A click on the title row never sorts here, unlike Xceed, which sorts by a column
            ' when its title cell is clicked.
            Dim n = e.Y \ nRowHt - 1 + nTopRow
            Dim aShown = ShownRows()
            If n >= 0 AndAlso n < aShown.Count AndAlso aShown(n).CanBeCurrent Then
                CurrentRow = aShown(n)
                If aShown(n).CanBeSelected Then
                    SelectedRows.Clear()
                    SelectedRows.Add(aShown(n))
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            nTopRow = Math.Max(0, Math.Min(ShownRows().Count - 1, nTopRow - Math.Sign(e.Delta) * 3))
            Invalidate()
        End Sub
    End Class

End Namespace

Namespace Xceed.Grid.Collections

    Public Class ReadOnlyDataRowList
        Inherits ReadOnlyCollection(Of Global.Xceed.Grid.DataRow)
        Public Sub New(ByVal aRows As IList(Of Global.Xceed.Grid.DataRow))
            MyBase.New(aRows)
        End Sub
    End Class

End Namespace

Namespace Xceed.Validation

    Public Enum ValidationDataType
        [String] = 0
        [Integer] = 1
        [Decimal] = 2
        [Date] = 3
    End Enum

    ''' <summary>Checks that a text is of the given data type (and present when RequiredField).</summary>
    Public Class DataTypeCriterion
        Inherits Component
        Public Property CaseSensitive As Boolean
        Public Property CriterionName As String = ""
        Public Property DataType As ValidationDataType = ValidationDataType.String
        Public Property RequiredField As Boolean
        Public Property Trim As Boolean = True

        Public Function Validate(ByVal cText As String) As Boolean
            Dim cVal = If(cText, "")
            If Trim Then cVal = cVal.Trim()
            If cVal = "" Then Return Not RequiredField
            Select Case DataType
                Case ValidationDataType.Integer
                    Dim n As Long
                    Return Long.TryParse(cVal, n)
                Case ValidationDataType.Decimal
                    Dim d As Decimal
                    Return Decimal.TryParse(cVal, d)
                Case ValidationDataType.Date
                    Dim dt As Date
                    Return Date.TryParse(cVal, dt)
            End Select
            Return True
        End Function
    End Class

End Namespace

Namespace Xceed.Grid.Reporting

    ''' <summary>
    ''' Shows a print preview of the grid: the report title, then the visible column titles and
    ''' one text line per data row, in a fixed-pitch font, continuing on as many pages as needed.
    ''' </summary>
    Public Class GenerateReportForm
        Inherits Form

        Private ReadOnly oGrid As Global.Xceed.Grid.GridControl
        Private WithEvents oDocument As New PrintDocument
        Private ReadOnly oPreview As New PrintPreviewControl
        Private nNextRow As Integer

        Public Sub New(ByVal grid As Global.Xceed.Grid.GridControl)
            oGrid = grid
            Text = grid.ReportSettings.Title
            Width = 800
            Height = 600
            oPreview.Dock = DockStyle.Fill
            oPreview.Document = oDocument
            Controls.Add(oPreview)
        End Sub

        ''' <summary>The report as text lines: title, header, then the rows.</summary>
        Public Function ReportLines() As List(Of String)
            Dim aLines As New List(Of String)
            aLines.Add(oGrid.ReportSettings.Title)
            Dim cHead As String = ""
            For Each oCol In oGrid.Columns
                If oCol.Visible Then cHead &= oCol.Title.PadRight(Math.Max(1, oCol.Width \ 10)) & " "
            Next
            aLines.Add(cHead.TrimEnd())
            For Each oRow In oGrid.GetSortedDataRows(True)
                Dim cLine As String = ""
                For i As Integer = 0 To oGrid.Columns.Count - 1
                    If Not oGrid.Columns(i).Visible Then Continue For
                    Dim cVal As String = If(i < oRow.Cells.Count, oRow.Cells(i).GetDisplayText(), "")
                    cLine &= cVal.PadRight(Math.Max(1, oGrid.Columns(i).Width \ 10)) & " "
                Next
                aLines.Add(cLine.TrimEnd())
            Next
            Return aLines
        End Function

        Private Sub oDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles oDocument.BeginPrint
            nNextRow = 0
        End Sub

        Private Sub oDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles oDocument.PrintPage
            Dim aLines = ReportLines()
            Using oFont As New Font("Courier New", 9)
                Dim y As Single = e.MarginBounds.Top
                Dim nLineHt As Single = oFont.GetHeight(e.Graphics)
                While nNextRow < aLines.Count AndAlso y + nLineHt <= e.MarginBounds.Bottom
                    e.Graphics.DrawString(aLines(nNextRow), oFont, Brushes.Black, e.MarginBounds.Left, y)
                    y += nLineHt
                    nNextRow += 1
                End While
            End Using
            e.HasMorePages = nNextRow < aLines.Count
        End Sub
    End Class

End Namespace
