' Stand-in for DevExpress (DevExpress.XtraGrid.Views.Grid, .Tile, .WinExplorer, .BandedGrid, DevExpress.XtraGrid.Menu):
' the table view with its options, group summaries and popup menu event; tile and explorer views show their
' rows the same way (as a plain list of their visible columns).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TableLayout
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils.Drawing

Namespace DevExpress.XtraGrid.Menu

    Public Enum GridMenuType
        User = 0
        Summary = 1
        Column = 2
        Group = 3
        Row = 4
    End Enum

    ''' <summary>The grid's context menu; items added by the code are shown as a ContextMenuStrip.</summary>
    Public Class GridViewMenu
        Public ReadOnly Property View As Views.Grid.GridView
        Public ReadOnly Property Items As New List(Of ToolStripItem)
        Public Sub New(view As Views.Grid.GridView)
            Me.View = view
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Class GridHitInfo
        Public Property RowHandle As Integer = GridControl.InvalidRowHandle
        Public Property Column As GridColumn
        Public Property HitPoint As Point
        Public ReadOnly Property InRow As Boolean
            Get
                Return RowHandle >= 0
            End Get
        End Property
        Public ReadOnly Property InRowCell As Boolean
            Get
                Return RowHandle >= 0 AndAlso Column IsNot Nothing
            End Get
        End Property
        Public Property InColumn As Boolean
        Public Property InColumnPanel As Boolean
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum DrawFocusRectStyle
        None = 0
        CellFocus = 1
        RowFocus = 2
        RowFullFocus = 3
    End Enum

    Public Enum GridBestFitMode
        [Default] = 0
        Fast = 1
        Full = 2
    End Enum

    Public Enum GridMultiSelectMode
        RowSelect = 0
        CellSelect = 1
        CheckBoxRowSelect = 2
    End Enum

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Property Menu As Menu.GridViewMenu
        Public ReadOnly Property MenuType As Menu.GridMenuType
        Public ReadOnly Property HitInfo As ViewInfo.GridHitInfo
        Public ReadOnly Property Point As Point
        Public Property Allow As Boolean = True
        Public Sub New(menu As Menu.GridViewMenu, menuType As Menu.GridMenuType, hitInfo As ViewInfo.GridHitInfo, point As Point)
            Me.Menu = menu : Me.MenuType = menuType : Me.HitInfo = hitInfo : Me.Point = point
        End Sub
    End Class
    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    ''' <summary>
    ''' Only ColumnAutoWidth, ShowFooter and ShowColumnHeaders change what this stub shows. The
    ''' other options here, such as ShowGroupPanel, ShowIndicator or ShowAutoFilterRow, are stored
    ''' and then ignored, whereas the library draws or hides those parts of the view according to
    ''' them.
    ''' </summary>
    Public Class GridOptionsView
        Friend Owner As GridView
        Private _footer As Boolean
        Private _autoWidth As Boolean = True
        Private _headers As Boolean = True
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowAutoFilterRow As Boolean
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
        Public Property AnimationType As GridAnimationType
        Public Property ShowIndicator As Boolean = True
        Public Property BestFitMode As GridBestFitMode
        Public Property AllowCellMerge As Boolean
        Public Property ShowGroupedColumns As Boolean
        Public Property ShowHorizontalLines As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowVerticalLines As DefaultBoolean = DefaultBoolean.Default
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        Public Property ShowViewCaption As Boolean
        Public Property RowAutoHeight As Boolean
        Public Property ShowDetailButtons As Boolean = True
        Public Property NewItemRowPosition As Integer
        Public Property GroupFooterShowMode As Integer
        Public Property ShowButtonMode As Integer
        Public Property ColumnAutoWidth As Boolean
            Get
                Return _autoWidth
            End Get
            Set(value As Boolean)
                _autoWidth = value
                If Owner IsNot Nothing Then Owner.LayoutChanged()
            End Set
        End Property
        Public Property ShowFooter As Boolean
            Get
                Return _footer
            End Get
            Set(value As Boolean)
                _footer = value
                If Owner IsNot Nothing Then Owner.UpdateFooter()
            End Set
        End Property
        Public Property ShowColumnHeaders As Boolean
            Get
                Return _headers
            End Get
            Set(value As Boolean)
                _headers = value
                If Owner IsNot Nothing Then Owner.LayoutChanged()
            End Set
        End Property
    End Class

    Public Class GridOptionsBehavior
        Inherits ColumnViewOptionsBehavior
        Public Property AllowFixedGroups As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowPixelScrolling As DefaultBoolean = DefaultBoolean.Default
        Public Property CopyToClipboardWithColumnHeaders As Boolean = True
    End Class

    Public Class GridOptionsNavigation
        Public Property EnterMoveNextColumn As Boolean
        Public Property UseTabKey As Boolean = True
        Public Property UseOfficePageNavigation As Boolean = True
        Public Property AutoFocusNewRow As Boolean
        Public Property AutoMoveRowFocus As Boolean = True
    End Class

    Public Class GridOptionsCustomization
        Public Property AllowFilter As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowQuickHideColumns As Boolean = True
        Public Property AllowRowSizing As Boolean
    End Class

    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
        Public Property EnableGroupRowMenu As Boolean
        Public Property ShowAutoFilterRowItem As Boolean = True
    End Class

    Public Class GridOptionsPrint
        Public Property AutoWidth As Boolean = True
        Public Property PrintHeader As Boolean = True
        Public Property PrintFooter As Boolean = True
        Public Property PrintGroupFooter As Boolean = True
    End Class

    Public Class GridOptionsDetail
        Public Property EnableMasterViewMode As Boolean = True
        Public Property ShowDetailTabs As Boolean = True
    End Class

    ''' <summary>The table view: rows under column headers, footer summaries, popup menu on right click.</summary>
    Public Class GridView
        Inherits ColumnView
        Public ReadOnly Property OptionsView As New GridOptionsView()
        Public Property OptionsNavigation As New GridOptionsNavigation()
        Public Property OptionsCustomization As New GridOptionsCustomization()
        Public Property OptionsMenu As New GridOptionsMenu()
        Public Property OptionsPrint As New GridOptionsPrint()
        Public Property OptionsDetail As New GridOptionsDetail()
        Public ReadOnly Property GroupSummary As New GridSummaryItemCollection()
        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Public Property DetailTabHeaderLocation As XtraTab.TabHeaderLocation
        Public Property RowHeight As Integer = -1
        Public Property ColumnPanelRowHeight As Integer = -1
        Public Property GroupFormat As String = ""
        Public Property GroupPanelText As String = ""
        Public Property IndicatorWidth As Integer = -1
        Public Property FooterPanelHeight As Integer = -1
        Public Property LevelIndent As Integer = -1
        Public Property PreviewFieldName As String = ""
        Public Property HorzScrollVisibility As Integer
        Public Property VertScrollVisibility As Integer
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler
        ''' <summary>
        ''' Declared but never raised by this stub, so handlers that style whole rows have no
        ''' effect; the library raises RowStyle for each row it paints.
        ''' </summary>
        Public Event RowStyle As RowStyleEventHandler

        Public Sub New()
            OptionsView.Owner = Me
            GroupSummary.Owner = Me
        End Sub
        Public Sub New(grid As GridControl)
            Me.New()
            GridControl = grid
        End Sub
        Protected Overrides Function CreateOptionsBehavior() As ColumnViewOptionsBehavior
            Return New GridOptionsBehavior()
        End Function
        Public Shadows ReadOnly Property OptionsBehavior As GridOptionsBehavior
            Get
                Return DirectCast(MyBase.OptionsBehavior, GridOptionsBehavior)
            End Get
        End Property
        Protected Overrides ReadOnly Property AutoWidth As Boolean
            Get
                Return OptionsView.ColumnAutoWidth
            End Get
        End Property
        Protected Overrides ReadOnly Property ShowColumnHeaders As Boolean
            Get
                Return OptionsView.ShowColumnHeaders
            End Get
        End Property
        Protected Overrides ReadOnly Property ShowFooterPanel As Boolean
            Get
                Return OptionsView.ShowFooter
            End Get
        End Property
        Protected Overrides Function AllowSorting() As Boolean
            Return OptionsCustomization.AllowSort
        End Function
        ''' <summary>
        ''' A plain list that nothing in this stub fills or reads; the library's SortInfo is its own
        ''' collection of sorted columns with their sort orders, and changing it re-sorts the rows.
        ''' </summary>
        Public ReadOnly Property SortInfo As New List(Of GridColumn)
        Public ReadOnly Property GroupCount As Integer
            Get
                Return Columns.Where(Function(c) c.GroupIndex >= 0).Count()
            End Get
        End Property
        ' Groups are not drawn by the stand-in: rows stay flat, so expanding and collapsing change nothing.
        Public Sub ExpandAllGroups()
        End Sub
        Public Sub CollapseAllGroups()
        End Sub
        Public Sub ExpandGroupLevel(level As Integer)
        End Sub
        Public Sub CollapseGroupLevel(level As Integer)
        End Sub
        ''' <summary>
        ''' Does nothing in this stub; the library's ShowFindPanel opens the find panel above the
        ''' rows, and HideFindPanel closes it.
        ''' </summary>
        Public Sub ShowFindPanel()
        End Sub
        Public Sub HideFindPanel()
        End Sub
        Public Sub ClearColumnsFilter()
            ActiveFilterString = ""
        End Sub
        ''' <summary>
        ''' Does nothing in this stub; the library clears the sort order of every column.
        ''' </summary>
        Public Sub ClearSorting()
        End Sub
        Public Sub ClearGrouping()
            For Each c In Columns
                c.GroupIndex = -1
            Next
        End Sub
        Public Function CalcHitInfo(pt As Point) As ViewInfo.GridHitInfo
            Dim hi As New ViewInfo.GridHitInfo() With {.HitPoint = pt}
            If Dgv Is Nothing OrElse Not IsShown Then Return hi
            Dim h = Dgv.HitTest(pt.X, pt.Y)
            If h.RowIndex >= 0 Then hi.RowHandle = h.RowIndex
            If h.ColumnIndex >= 0 Then hi.Column = TryCast(Dgv.Columns(h.ColumnIndex).Tag, GridColumn)
            hi.InColumn = h.Type = DataGridViewHitTestType.ColumnHeader
            hi.InColumnPanel = hi.InColumn
            Return hi
        End Function

        Protected Overrides Sub OnGridMouseDown(sender As Object, e As MouseEventArgs)
            MyBase.OnGridMouseDown(sender, e)
            If Not IsShown OrElse e.Button <> MouseButtons.Right Then Return
            Dim hi = CalcHitInfo(e.Location)
            If hi.RowHandle >= 0 Then FocusedRowHandle = hi.RowHandle
            ' This stub picks only Column, Row or User; the library also raises the event with
            ' other menu types, such as Summary for the footer and Group for the group panel.
            Dim mt = If(hi.InColumn, Menu.GridMenuType.Column, If(hi.InRow, Menu.GridMenuType.Row, Menu.GridMenuType.User))
            Dim pe As New PopupMenuShowingEventArgs(New Menu.GridViewMenu(Me), mt, hi, e.Location)
            RaiseEvent PopupMenuShowing(Me, pe)
            If pe.Allow AndAlso pe.Menu IsNot Nothing AndAlso pe.Menu.Items.Count > 0 Then
                Dim cms As New ContextMenuStrip()
                cms.Items.AddRange(pe.Menu.Items.ToArray())
                cms.Show(Dgv, e.Location)
            End If
        End Sub
    End Class

    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
    End Class
    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

End Namespace

Namespace DevExpress.XtraGrid.Views.BandedGrid

    Public Class GridBand
        Inherits Component
        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property MinWidth As Integer
        Public Property Width As Integer = 75
        Public Property VisibleIndex As Integer
        Public Property Visible As Boolean = True
        Public Property AppearanceHeader As New AppearanceObject()
        Public ReadOnly Property Columns As New List(Of BandedGridColumn)
        Public ReadOnly Property Children As New List(Of GridBand)
    End Class

    Public Class BandedGridColumn
        Inherits GridColumn
        Public Property OwnerBand As GridBand
    End Class

    Public Class BandedGridView
        Inherits Grid.GridView
        ''' <summary>
        ''' Bands are only stored: this stub shows a banded view as a plain table with no band
        ''' headers, unlike the library, which draws each band above its columns.
        ''' </summary>
        Public ReadOnly Property Bands As New List(Of GridBand)
    End Class

    Public Class AdvBandedGridView
        Inherits BandedGridView
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Tile

    Public Enum TileViewLayoutMode
        [Default] = 0
        List = 1
        Kanban = 2
        ItemSize = 3
    End Enum

    Public Class TileViewItemElementImageOptions
        Public Property ImageAlignment As TileItemContentAlignment
        Public Property ImageScaleMode As TileItemImageScaleMode
        Public Property Image As Image
        Public Property ImageSize As Size
    End Class

    ''' <summary>One element of the tile template: shows a column's value at a row of the tile.</summary>
    Public Class TileViewItemElement
        Public Property Column As GridColumn
        Public Property Text As String = ""
        Public Property TextAlignment As TileItemContentAlignment
        Public Property RowIndex As Integer
        Public Property ColumnIndex As Integer
        Public Property Appearance As New StateAppearances()
        Public Property ImageOptions As New TileViewItemElementImageOptions()
    End Class

    Public Class TileViewOptionsTiles
        Public Property AllowPressAnimation As Boolean = True
        Public Property GroupTextPadding As Padding
        Public Property IndentBetweenGroups As Integer
        Public Property IndentBetweenItems As Integer
        Public Property ItemSize As Size = New Size(248, 109)
        Public Property LayoutMode As TileViewLayoutMode
        Public Property Orientation As Orientation
        Public Property Padding As Padding
        Public Property RowCount As Integer
        Public Property ColumnCount As Integer
        Public Property VerticalContentAlignment As VertAlignment
        Public Property HorizontalContentAlignment As HorzAlignment
        Public Property ItemPadding As Padding
    End Class

    Public Class TileViewOptionsBehavior
        Inherits ColumnViewOptionsBehavior
    End Class

    ''' <summary>A tile view: the stand-in lists its rows, one line per row, in the columns its template shows.</summary>
    Public Class TileView
        Inherits ColumnView
        Public Property OptionsTiles As New TileViewOptionsTiles()
        Public ReadOnly Property TileColumns As New List(Of TableColumnDefinition)
        Public ReadOnly Property TileRows As New List(Of TableRowDefinition)
        Public ReadOnly Property TileTemplate As New List(Of TileViewItemElement)
        Public Property ColumnSet As New TileViewColumns()
        Protected Overrides ReadOnly Property AutoWidth As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    Public Class TileViewColumns
        Public Property BackgroundImageColumn As GridColumn
        Public Property GroupColumn As GridColumn
        Public Property CheckedColumn As GridColumn
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.WinExplorer

    Public Enum WinExplorerViewStyle
        [Default] = 0
        ExtraLarge = 1
        Large = 2
        Medium = 3
        Small = 4
        List = 5
        Tiles = 6
        Content = 7
    End Enum

    Public Enum SelectionDrawMode
        [Default] = 0
        DrawItem = 1
        DrawBackground = 2
    End Enum

    Public Class WinExplorerViewColumns
        Friend Owner As WinExplorerView
        Private _text As GridColumn
        Private _desc As GridColumn
        Public Property TextColumn As GridColumn
            Get
                Return _text
            End Get
            Set(value As GridColumn)
                _text = value
                Owner?.LayoutChanged()
            End Set
        End Property
        Public Property DescriptionColumn As GridColumn
            Get
                Return _desc
            End Get
            Set(value As GridColumn)
                _desc = value
                Owner?.LayoutChanged()
            End Set
        End Property
        ''' <summary>
        ''' These columns are only stored: this stub shows no check boxes, groups or images, while
        ''' the library's explorer view draws them from the columns set here.
        ''' </summary>
        Public Property CheckBoxColumn As GridColumn
        Public Property GroupColumn As GridColumn
        Public Property SmallImageColumn As GridColumn
        Public Property MediumImageColumn As GridColumn
        Public Property LargeImageColumn As GridColumn
        Public Property ExtraLargeImageColumn As GridColumn
    End Class

    Public Class WinExplorerViewOptionsView
        Public Property ShowCheckBoxes As Boolean
        Public Property Style As WinExplorerViewStyle
        Public Property ImageLayoutMode As ImageLayoutMode
        Public Property ShowExpandCollapseButtons As Boolean
    End Class

    Public Class WinExplorerViewStyleOptions
        Public Property ImageSize As Size
        Public Property ImageToTextIndent As Integer
        Public Property ItemWidth As Integer
        Public Property SelectionDrawMode As SelectionDrawMode
        Public Property ShowDescription As DefaultBoolean = DefaultBoolean.Default
        Public Property VerticalIndent As Integer
        Public Property HorizontalIndent As Integer
    End Class

    Public Class WinExplorerViewOptionsViewStyles
        Public Property Tiles As New WinExplorerViewStyleOptions()
        Public Property List As New WinExplorerViewStyleOptions()
        Public Property Small As New WinExplorerViewStyleOptions()
        Public Property Medium As New WinExplorerViewStyleOptions()
        Public Property Large As New WinExplorerViewStyleOptions()
    End Class

    Public Class WinExplorerViewOptionsStubGlyphs
        Public Property AllowStubGlyphs As DefaultBoolean = DefaultBoolean.Default
        Public Property ColorMode As GlyphColorMode
        Public Property Font As Font
        Public Property HorizontalAlignment As HorzAlignment
        Public Property VerticalAlignment As VertAlignment
        Public Property LetterCount As GlyphTextSymbolCount
        Public Property RandomizeColors As Boolean
        Public Property Type As GlyphBackgroundType
    End Class

    ''' <summary>An explorer-like view: the stand-in lists the text and description columns of each row.</summary>
    Public Class WinExplorerView
        Inherits ColumnView
        Public ReadOnly Property ColumnSet As New WinExplorerViewColumns()
        Public Sub New()
            ColumnSet.Owner = Me
        End Sub
        Public Property OptionsView As New WinExplorerViewOptionsView()
        Public Property OptionsViewStyles As New WinExplorerViewOptionsViewStyles()
        Public Property OptionsStubGlyphs As New WinExplorerViewOptionsStubGlyphs()
        Protected Overrides ReadOnly Property AutoWidth As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides Sub LayoutChanged()
            ' Only the text and description columns show.
            If ColumnSet.TextColumn Is Nothing Then MyBase.LayoutChanged() : Return
            For Each c In Columns
                Dim show = c Is ColumnSet.TextColumn OrElse c Is ColumnSet.DescriptionColumn
                If c.Visible <> show Then
                    If show Then c.VisibleIndex = If(c Is ColumnSet.TextColumn, 0, 1) Else c.Visible = False
                    Return
                End If
            Next
            MyBase.LayoutChanged()
        End Sub
    End Class

End Namespace
