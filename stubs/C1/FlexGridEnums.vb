' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): the enumerations and event arguments
' that the parts use, written on System.Windows.Forms.

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        Light3D = 3
        Flat = 4
        XpThemes = 5
        [Single] = 6
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid
    Public Enum CheckEnum
        None = 0
        Checked = 1
        Unchecked = 2
        TSChecked = 3
        TSUnchecked = 4
        TSGrayed = 5
    End Enum

    Public Enum SelectionModeEnum
        [Default] = 0
        Cell = 1
        CellRange = 2
        Row = 3
        RowRange = 4
        Column = 5
        ColumnRange = 6
        ListBox = 7
        MultiRange = 8
    End Enum

    Public Enum KeyActionEnum
        None = 0
        MoveDown = 1
        MoveAcross = 2
        MoveAcrossOut = 3
        EditOnly = 4
    End Enum

    Public Enum VisualStyle
        Custom = 0
        System = 1
        Office2007Blue = 2
        Office2007Silver = 3
        Office2007Black = 4
        Office2010Blue = 5
        Office2010Silver = 6
        Office2010Black = 7
    End Enum

    Public Enum TextAlignEnum
        LeftTop = 0
        LeftCenter = 1
        LeftBottom = 2
        CenterTop = 3
        CenterCenter = 4
        CenterBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
        GeneralTop = 9
        GeneralCenter = 10
        GeneralBottom = 11
    End Enum

    Public Enum ImageAlignEnum
        LeftTop = 0
        LeftCenter = 1
        LeftBottom = 2
        CenterTop = 3
        CenterCenter = 4
        CenterBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
        Scale = 9
        Stretch = 10
        Tile = 11
        Hide = 12
    End Enum

    Public Enum AllowSortingEnum
        None = 0
        SingleColumn = 1
        MultiColumn = 2
        Free = 3
    End Enum

    Public Enum FocusRectEnum
        None = 0
        Light = 1
        Heavy = 2
        Solid = 3
        Raised = 4
        Inset = 5
    End Enum

    Public Enum AllowDraggingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum

    Public Enum AllowResizingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
        ColumnsUniform = 4
        RowsUniform = 5
        BothUniform = 6
    End Enum

    Public Enum AllowMergingEnum
        None = 0
        Free = 1
        RestrictRows = 2
        RestrictCols = 3
        RestrictAll = 4
        FixedOnly = 5
        Spill = 6
        Nodes = 7
        Custom = 8
    End Enum

    Public Enum AllowFreezingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum

    Public Enum ShowSortPositionEnum
        None = 0
        TopRight = 1
        BottomRight = 2
    End Enum

    Public Enum AutoSearchEnum
        None = 0
        FromTop = 1
        FromCursor = 2
    End Enum

    <Flags>
    Public Enum ScrollFlags
        None = 0
        AlwaysVisible = 1
        DelayedScroll = 2
        ScrollByRowColumn = 4
        ShowScrollTips = 8
        ShowIdle = 16
    End Enum

    Public Enum BorderStyleEnum
        None = 0
        Flat = 1
        [Double] = 2
        Raised = 3
        Inset = 4
        Groove = 5
        Fillet = 6
        Dotted = 7
        FixedSingle = 8
    End Enum

    Public Enum BorderDirEnum
        Both = 0
        Horizontal = 1
        Vertical = 2
    End Enum

    Public Enum ShowButtonsEnum
        WithFocus = 0
        Always = 1
        WhenEditing = 2
        Standard = 3
        CellStyle = 4
    End Enum

    <Flags>
    Public Enum PrintGridFlags
        None = 0
        FitToPageWidth = 1
        FitToPage = 2
        ClipToPageWidth = 4
        ShowPreviewDialog = 8
        ShowPrintDialog = 16
        ShowPageSetupDialog = 32
        ExtendLastCol = 64
        ActualSize = 128
    End Enum

    <Flags>
    Public Enum ClearFlags
        Content = 1
        Style = 2
        UserData = 4
        All = 7
    End Enum

    <Flags>
    Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
        VisibleOnly = 2
        SelectedRowsOnly = 4
        AsDisplayed = 8
        SaveMergedRanges = 16
        OpenXml = 32
        NoFreezing = 64
        IncludeMergedRanges = 128
    End Enum

    Public Enum FileFormatEnum
        TextComma = 0
        TextTab = 1
        TextCustom = 2
        Excel = 3
        Binary = 4
    End Enum

    Public Enum CellStyleEnum
        Normal = 0
        Alternate = 1
        Fixed = 2
        Highlight = 3
        Focus = 4
        Editor = 5
        Search = 6
        Frozen = 7
        NewRow = 8
        EmptyArea = 9
        SelectedColumnHeader = 10
        SelectedRowHeader = 11
        GrandTotal = 12
        Subtotal0 = 13
        Subtotal1 = 14
        Subtotal2 = 15
        Subtotal3 = 16
        Subtotal4 = 17
        Subtotal5 = 18
        FirstCustomStyle = 19
    End Enum

    Public Enum AggregateEnum
        None = 0
        Clear = 1
        Sum = 2
        Percent = 3
        Count = 4
        Average = 5
        Max = 6
        Min = 7
        [Std] = 8
        [Var] = 9
    End Enum

    Public Enum SubtotalPositionEnum
        AboveData = 0
        BelowData = 1
    End Enum

    <Flags>
    Public Enum TreeStyleFlags
        None = 0
        Lines = 1
        Symbols = 2
        ButtonBar = 4
        Leaf = 8
        Simple = 3
        Complete = 7
        CompleteLeaf = 15
        SimpleLeaf = 11
    End Enum

    <Flags>
    Public Enum SortFlags
        None = 0
        Ascending = 1
        Descending = 2
        AsDisplayed = 4
        IgnoreCase = 8
        UseColSort = 16
    End Enum

    Public Enum DrawModeEnum
        Normal = 0
        OwnerDraw = 1
    End Enum

    Public Enum DropModeEnum
        None = 0
        Manual = 1
    End Enum

    ' ---------------- event arguments ----------------

    Public Class RowColEventArgs
        Inherits EventArgs
        Public Property Row As Integer
        Public Property Col As Integer
        Public Property Cancel As Boolean
        Public Sub New(row As Integer, col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class
    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)

    Public Class RangeEventArgs
        Inherits EventArgs
        Public Property OldRange As CellRange
        Public Property NewRange As CellRange
        Public Property Cancel As Boolean
        Public Sub New(oldRange As CellRange, newRange As CellRange)
            Me.OldRange = oldRange
            Me.NewRange = newRange
        End Sub
    End Class
    Public Delegate Sub RangeEventHandler(sender As Object, e As RangeEventArgs)

    Public Class KeyPressEditEventArgs
        Inherits KeyPressEventArgs
        Public Property Row As Integer
        Public Property Col As Integer
        Public Sub New(row As Integer, col As Integer, keyChar As Char)
            MyBase.New(keyChar)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class
    Public Delegate Sub KeyPressEditEventHandler(sender As Object, e As KeyPressEditEventArgs)

    Public Class KeyEditEventArgs
        Inherits KeyEventArgs
        Public Property Row As Integer
        Public Property Col As Integer
        Public Sub New(row As Integer, col As Integer, keyData As Keys)
            MyBase.New(keyData)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class
    Public Delegate Sub KeyEditEventHandler(sender As Object, e As KeyEditEventArgs)

    Public Class DragRowColEventArgs
        Inherits EventArgs
        Public Property Col As Integer
        Public Property Row As Integer
        Public Property Position As Integer
        Public Property Cancel As Boolean
        Public Sub New(rowCol As Integer, position As Integer)
            Me.Col = rowCol
            Me.Row = rowCol
            Me.Position = position
        End Sub
    End Class
    Public Delegate Sub DragRowColEventHandler(sender As Object, e As DragRowColEventArgs)

    Public Class ToolTipEventArgs
        Inherits EventArgs
        Public Property Row As Integer
        Public Property Col As Integer
        Public Property ToolTipText As String
        Public Property Cancel As Boolean
        Public Sub New(row As Integer, col As Integer, text As String)
            Me.Row = row
            Me.Col = col
            Me.ToolTipText = text
        End Sub
    End Class
    Public Delegate Sub ToolTipEventHandler(sender As Object, e As ToolTipEventArgs)
End Namespace
