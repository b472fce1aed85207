' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): styles, rows, columns and cell ranges
' of the grid, written on System.Windows.Forms.
Imports System.Collections.Generic

Namespace C1.Win.C1FlexGrid

    ''' <summary>A named set of cell formatting values; values not set fall back to the base style.</summary>
    Public Class CellStyle
        Friend ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.Ordinal)
        Friend Grid As C1FlexGridBase
        Friend BaseStyle As CellStyle
        Private _name As String
        Private _border As CellBorder

        Friend Sub New(grid As C1FlexGridBase, name As String, baseStyle As CellStyle)
            Me.Grid = grid
            _name = name
            Me.BaseStyle = baseStyle
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Friend Function GetValue(key As String) As Object
            Dim v As Object = Nothing
            If Values.TryGetValue(key, v) Then Return v
            If BaseStyle IsNot Nothing Then Return BaseStyle.GetValue(key)
            Return DefaultValue(key)
        End Function

        Private Function DefaultValue(key As String) As Object
            Select Case key
                Case "BackColor" : Return If(Grid IsNot Nothing, Grid.BackColor, SystemColors.Window)
                Case "ForeColor" : Return If(Grid IsNot Nothing, Grid.ForeColor, SystemColors.WindowText)
                Case "Font" : Return If(Grid IsNot Nothing, Grid.Font, Control.DefaultFont)
                Case "TextAlign" : Return TextAlignEnum.GeneralCenter
                Case "ImageAlign" : Return ImageAlignEnum.LeftCenter
                Case "WordWrap" : Return False
                Case "Format", "ComboList", "EditMask" : Return ""
                Case "Border.Color" : Return SystemColors.ControlDark
                Case "Border.Direction" : Return BorderDirEnum.Both
                Case "Border.Style" : Return BorderStyleEnum.Flat
                Case "Border.Width" : Return 1
            End Select
            Return Nothing
        End Function

        Friend Sub SetValue(key As String, value As Object)
            Values(key) = value
            If Grid IsNot Nothing Then Grid.RefreshDisplay()
        End Sub

        Public Function IsDefined(key As String) As Boolean
            Return Values.ContainsKey(key)
        End Function

        Public Property BackColor As Color
            Get
                Return CType(GetValue("BackColor"), Color)
            End Get
            Set(value As Color)
                SetValue("BackColor", value)
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return CType(GetValue("ForeColor"), Color)
            End Get
            Set(value As Color)
                SetValue("ForeColor", value)
            End Set
        End Property
        Public Property Font As Font
            Get
                Return CType(GetValue("Font"), Font)
            End Get
            Set(value As Font)
                SetValue("Font", value)
            End Set
        End Property
        Public Property TextAlign As TextAlignEnum
            Get
                Return CType(GetValue("TextAlign"), TextAlignEnum)
            End Get
            Set(value As TextAlignEnum)
                SetValue("TextAlign", value)
            End Set
        End Property
        Public Property ImageAlign As ImageAlignEnum
            Get
                Return CType(GetValue("ImageAlign"), ImageAlignEnum)
            End Get
            Set(value As ImageAlignEnum)
                SetValue("ImageAlign", value)
            End Set
        End Property
        Public Property WordWrap As Boolean
            Get
                Return CBool(GetValue("WordWrap"))
            End Get
            Set(value As Boolean)
                SetValue("WordWrap", value)
            End Set
        End Property
        Public Property DataType As Type
            Get
                Return CType(GetValue("DataType"), Type)
            End Get
            Set(value As Type)
                SetValue("DataType", value)
            End Set
        End Property
        Public Property Format As String
            Get
                Return CStr(GetValue("Format"))
            End Get
            Set(value As String)
                SetValue("Format", value)
            End Set
        End Property
        Public Property ComboList As String
            Get
                Return CStr(GetValue("ComboList"))
            End Get
            Set(value As String)
                SetValue("ComboList", value)
            End Set
        End Property
        Public Property EditMask As String
            Get
                Return CStr(GetValue("EditMask"))
            End Get
            Set(value As String)
                SetValue("EditMask", value)
            End Set
        End Property
        Public Property Editor As Control
            Get
                Return CType(GetValue("Editor"), Control)
            End Get
            Set(value As Control)
                SetValue("Editor", value)
                ' as in ComponentOne, a control made a cell editor stays hidden until a cell is edited
                If value IsNot Nothing Then value.Visible = False
            End Set
        End Property
        Public Property UserData As Object
            Get
                Return GetValue("UserData")
            End Get
            Set(value As Object)
                SetValue("UserData", value)
            End Set
        End Property
        Public ReadOnly Property Border As CellBorder
            Get
                If _border Is Nothing Then _border = New CellBorder(Me)
                Return _border
            End Get
        End Property

        ''' <summary>Copies the values that <paramref name="source"/> defines into this style.</summary>
        Public Sub MergeWith(source As CellStyle)
            If source Is Nothing Then Return
            For Each kv In source.Values
                Values(kv.Key) = kv.Value
            Next
            If Grid IsNot Nothing Then Grid.RefreshDisplay()
        End Sub

        Public Sub Clear()
            Values.Clear()
            If Grid IsNot Nothing Then Grid.RefreshDisplay()
        End Sub

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

    Public Class CellBorder
        Private ReadOnly _style As CellStyle
        Friend Sub New(style As CellStyle)
            _style = style
        End Sub
        Public Property Color As Color
            Get
                Return CType(_style.GetValue("Border.Color"), Color)
            End Get
            Set(value As Color)
                _style.SetValue("Border.Color", value)
            End Set
        End Property
        Public Property Direction As BorderDirEnum
            Get
                Return CType(_style.GetValue("Border.Direction"), BorderDirEnum)
            End Get
            Set(value As BorderDirEnum)
                _style.SetValue("Border.Direction", value)
            End Set
        End Property
        Public Property Style As BorderStyleEnum
            Get
                Return CType(_style.GetValue("Border.Style"), BorderStyleEnum)
            End Get
            Set(value As BorderStyleEnum)
                _style.SetValue("Border.Style", value)
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return CInt(_style.GetValue("Border.Width"))
            End Get
            Set(value As Integer)
                _style.SetValue("Border.Width", value)
            End Set
        End Property
    End Class

    ''' <summary>The grid's styles: the built-in ones (Normal, Fixed, Highlight, ...) and the named ones added by code.</summary>
    Public Class CellStyleCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1FlexGridBase
        Private ReadOnly _list As New List(Of CellStyle)
        Private ReadOnly _byName As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(grid As C1FlexGridBase)
            _grid = grid
            Dim normal = New CellStyle(grid, "Normal", Nothing)
            AddStyle(normal)
            For Each n In [Enum].GetNames(GetType(CellStyleEnum))
                If n = "Normal" OrElse n = "FirstCustomStyle" Then Continue For
                AddStyle(New CellStyle(grid, n, normal))
            Next
            Fixed.Values("BackColor") = SystemColors.Control
            Fixed.Values("ForeColor") = SystemColors.ControlText
            Fixed.Values("TextAlign") = TextAlignEnum.LeftCenter
            Fixed.Values("Border.Color") = SystemColors.ControlDark
            Highlight.Values("BackColor") = SystemColors.Highlight
            Highlight.Values("ForeColor") = SystemColors.HighlightText
            Focus.Values("BackColor") = SystemColors.Window
            EmptyArea.Values("BackColor") = SystemColors.AppWorkspace
            Search.Values("BackColor") = SystemColors.Highlight
            Search.Values("ForeColor") = SystemColors.HighlightText
            For i = 0 To 5
                Item("Subtotal" & i).Values("BackColor") = SystemColors.ControlDark
                Item("Subtotal" & i).Values("ForeColor") = SystemColors.HighlightText
            Next
            Item("GrandTotal").Values("BackColor") = SystemColors.ControlDarkDark
        End Sub

        Private Sub AddStyle(s As CellStyle)
            _list.Add(s)
            _byName(s.Name) = s
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Dim s As CellStyle = Nothing
                If name IsNot Nothing AndAlso _byName.TryGetValue(name, s) Then Return s
                Return Nothing
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As CellStyle
            Get
                Return _list(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(style As CellStyleEnum) As CellStyle
            Get
                Return Item(style.ToString())
            End Get
        End Property

        Public Function Add(name As String) As CellStyle
            Return Add(name, Normal)
        End Function
        Public Function Add(name As String, basedOn As CellStyle) As CellStyle
            Dim existing = Item(name)
            If existing IsNot Nothing Then Return existing
            Dim s = New CellStyle(_grid, name, Normal)
            If basedOn IsNot Nothing AndAlso basedOn IsNot Normal Then s.MergeWith(basedOn)
            AddStyle(s)
            Return s
        End Function
        Public Function Add(name As String, basedOn As String) As CellStyle
            Return Add(name, Item(basedOn))
        End Function

        Public Sub Remove(name As String)
            Dim s = Item(name)
            If s Is Nothing Then Return
            _list.Remove(s)
            _byName.Remove(name)
        End Sub

        Public Function Contains(name As String) As Boolean
            Return _byName.ContainsKey(name)
        End Function

        Public ReadOnly Property Normal As CellStyle
            Get
                Return Item("Normal")
            End Get
        End Property
        Public ReadOnly Property Alternate As CellStyle
            Get
                Return Item("Alternate")
            End Get
        End Property
        Public ReadOnly Property Fixed As CellStyle
            Get
                Return Item("Fixed")
            End Get
        End Property
        Public ReadOnly Property Highlight As CellStyle
            Get
                Return Item("Highlight")
            End Get
        End Property
        Public ReadOnly Property Focus As CellStyle
            Get
                Return Item("Focus")
            End Get
        End Property
        Public ReadOnly Property Editor As CellStyle
            Get
                Return Item("Editor")
            End Get
        End Property
        Public ReadOnly Property Search As CellStyle
            Get
                Return Item("Search")
            End Get
        End Property
        Public ReadOnly Property Frozen As CellStyle
            Get
                Return Item("Frozen")
            End Get
        End Property
        Public ReadOnly Property NewRow As CellStyle
            Get
                Return Item("NewRow")
            End Get
        End Property
        Public ReadOnly Property EmptyArea As CellStyle
            Get
                Return Item("EmptyArea")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>What rows and columns have in common: visibility, editing, styles and user data.</summary>
    Public MustInherit Class RowCol
        Friend Grid As C1FlexGridBase
        Friend OwnStyle As CellStyle
        Friend OwnStyleFixed As CellStyle
        Private _visible As Boolean = True
        Private _allowEditing As Boolean = True
        Private _selected As Boolean
        Friend Size As Integer = -1

        Public Property Name As String = ""
        Public Property UserData As Object
        Public Property AllowMerging As Boolean
        Public Property AllowResizing As Boolean = True
        Public Property AllowDragging As Boolean = True
        Public Property AllowSorting As Boolean = True

        Public MustOverride ReadOnly Property Index As Integer
        Public MustOverride Property Caption As String
        Default Public MustOverride Property Item(index As Integer) As Object

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Grid IsNot Nothing Then Grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>
        ''' IsVisible returns the Visible flag alone in this stub, so a row hidden inside a
        ''' collapsed outline node still reads as visible; in C1FlexGrid, IsVisible is false for
        ''' such a row.
        ''' </summary>
        Public Overridable Property IsVisible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Public Property AllowEditing As Boolean
            Get
                Return _allowEditing
            End Get
            Set(value As Boolean)
                _allowEditing = value
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return _selected
            End Get
            Set(value As Boolean)
                _selected = value
                If Grid IsNot Nothing Then Grid.RefreshDisplay()
            End Set
        End Property
        Friend WriteOnly Property SelectedFlag As Boolean
            Set(value As Boolean)
                _selected = value
            End Set
        End Property

        ' ---- styles ----
        Public Property Style As CellStyle
            Get
                Return OwnStyle
            End Get
            Set(value As CellStyle)
                OwnStyle = value
                If Grid IsNot Nothing Then Grid.RefreshDisplay()
            End Set
        End Property
        Public ReadOnly Property StyleNew As CellStyle
            Get
                If OwnStyle Is Nothing OrElse IsSharedStyle(OwnStyle) Then
                    Dim s = New CellStyle(Grid, Me.GetType().Name & Index, If(Grid IsNot Nothing, Grid.Styles.Normal, Nothing))
                    If OwnStyle IsNot Nothing Then s.MergeWith(OwnStyle)
                    OwnStyle = s
                End If
                Return OwnStyle
            End Get
        End Property
        Public ReadOnly Property StyleDisplay As CellStyle
            Get
                Dim s = New CellStyle(Grid, "Display", If(Grid IsNot Nothing, Grid.Styles.Normal, Nothing))
                If Grid IsNot Nothing Then s.MergeWith(Grid.Styles.Normal)
                s.MergeWith(OwnStyle)
                Return s
            End Get
        End Property
        Public Property StyleFixed As CellStyle
            Get
                Return OwnStyleFixed
            End Get
            Set(value As CellStyle)
                OwnStyleFixed = value
                If Grid IsNot Nothing Then Grid.RefreshDisplay()
            End Set
        End Property
        Public ReadOnly Property StyleFixedNew As CellStyle
            Get
                If OwnStyleFixed Is Nothing OrElse IsSharedStyle(OwnStyleFixed) Then
                    Dim s = New CellStyle(Grid, Me.GetType().Name & "Fixed" & Index, If(Grid IsNot Nothing, Grid.Styles.Fixed, Nothing))
                    If OwnStyleFixed IsNot Nothing Then s.MergeWith(OwnStyleFixed)
                    OwnStyleFixed = s
                End If
                Return OwnStyleFixed
            End Get
        End Property

        Private Function IsSharedStyle(s As CellStyle) As Boolean
            Return Grid IsNot Nothing AndAlso Grid.Styles(s.Name) Is s
        End Function

        Private Function StyleValue(key As String, def As Object) As Object
            If OwnStyle IsNot Nothing AndAlso OwnStyle.IsDefined(key) Then Return OwnStyle.Values(key)
            Return def
        End Function

        Public Property DataType As Type
            Get
                Return CType(StyleValue("DataType", Nothing), Type)
            End Get
            Set(value As Type)
                StyleNew.DataType = value
            End Set
        End Property
        Public Property Format As String
            Get
                Return CStr(StyleValue("Format", ""))
            End Get
            Set(value As String)
                StyleNew.Format = value
            End Set
        End Property
        Public Property ComboList As String
            Get
                Return CStr(StyleValue("ComboList", ""))
            End Get
            Set(value As String)
                StyleNew.ComboList = value
            End Set
        End Property
        Public Property EditMask As String
            Get
                Return CStr(StyleValue("EditMask", ""))
            End Get
            Set(value As String)
                StyleNew.EditMask = value
            End Set
        End Property
        Public Property TextAlign As TextAlignEnum
            Get
                Return CType(StyleValue("TextAlign", TextAlignEnum.GeneralCenter), TextAlignEnum)
            End Get
            Set(value As TextAlignEnum)
                StyleNew.TextAlign = value
            End Set
        End Property
        Public Property ImageAlign As ImageAlignEnum
            Get
                Return CType(StyleValue("ImageAlign", ImageAlignEnum.LeftCenter), ImageAlignEnum)
            End Get
            Set(value As ImageAlignEnum)
                StyleNew.ImageAlign = value
            End Set
        End Property
        Public Property Editor As Control
            Get
                Return CType(StyleValue("Editor", Nothing), Control)
            End Get
            Set(value As Control)
                StyleNew.Editor = value
            End Set
        End Property
    End Class

    Public Class Row
        Inherits RowCol
        Friend ReadOnly Data As New Dictionary(Of Column, Object)
        Friend ReadOnly Cells As New Dictionary(Of Column, CellInfo)
        Friend NodeLevel As Integer = -1
        Friend DataRowView As DataRowView

        Public Sub New()
        End Sub

        Public Overrides ReadOnly Property Index As Integer
            Get
                If Grid Is Nothing Then Return -1
                Return Grid.Rows.IndexOf(Me)
            End Get
        End Property

        Public Property Height As Integer
            Get
                Return Size
            End Get
            Set(value As Integer)
                Size = value
                If Grid IsNot Nothing Then Grid.LayoutChanged()
            End Set
        End Property

        Public ReadOnly Property HeightDisplay As Integer
            Get
                If Not Visible Then Return 0
                If Size >= 0 Then Return Size
                Return If(Grid IsNot Nothing, Grid.Rows.DefaultSize, 20)
            End Get
        End Property

        Public ReadOnly Property IsNode As Boolean
            Get
                Return NodeLevel >= 0
            End Get
        End Property

        Public ReadOnly Property DataSource As Object
            Get
                Return DataRowView
            End Get
        End Property

        Public ReadOnly Property Top As Integer
            Get
                Return If(Grid IsNot Nothing, Grid.GetCellRect(Index, 0).Top, 0)
            End Get
        End Property

        Public Overrides Property Caption As String
            Get
                If Grid Is Nothing OrElse Grid.Cols.Count = 0 Then Return ""
                Return Grid.GetDataDisplay(Index, 0)
            End Get
            Set(value As String)
                If Grid IsNot Nothing AndAlso Grid.Cols.Count > 0 Then Grid.SetData(Index, 0, value)
            End Set
        End Property

        Default Public Overloads Overrides Property Item(col As Integer) As Object
            Get
                Return Grid.GetData(Index, col)
            End Get
            Set(value As Object)
                Grid.SetData(Index, col, value)
            End Set
        End Property
        Default Public Overloads Property Item(colName As String) As Object
            Get
                Return Grid.GetData(Index, colName)
            End Get
            Set(value As Object)
                Grid.SetData(Index, Grid.Cols.IndexOf(colName), value)
            End Set
        End Property
    End Class

    Public Class Column
        Inherits RowCol

        Public Sub New()
        End Sub

        Public Overrides ReadOnly Property Index As Integer
            Get
                If Grid Is Nothing Then Return -1
                Return Grid.Cols.IndexOf(Me)
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return Size
            End Get
            Set(value As Integer)
                Size = value
                If Grid IsNot Nothing Then Grid.LayoutChanged()
            End Set
        End Property

        Public ReadOnly Property WidthDisplay As Integer
            Get
                If Not Visible Then Return 0
                If Size >= 0 Then Return Size
                Return If(Grid IsNot Nothing, Grid.Cols.DefaultSize, 75)
            End Get
        End Property

        Public ReadOnly Property Left As Integer
            Get
                Return If(Grid IsNot Nothing, Grid.GetColLeft(Index), 0)
            End Get
        End Property
        Public ReadOnly Property Right As Integer
            Get
                Return Left + WidthDisplay
            End Get
        End Property

        ''' <summary>The text of the column's header cell (the first fixed row).</summary>
        Public Overrides Property Caption As String
            Get
                If Grid Is Nothing OrElse Grid.Rows.Fixed = 0 OrElse Grid.Rows.Count = 0 Then Return ""
                Return Grid.GetDataDisplay(0, Index)
            End Get
            Set(value As String)
                If Grid IsNot Nothing AndAlso Grid.Rows.Fixed > 0 AndAlso Grid.Rows.Count > 0 Then Grid.SetData(0, Index, value, False)
            End Set
        End Property

        Default Public Overrides Property Item(row As Integer) As Object
            Get
                Return Grid.GetData(row, Index)
            End Get
            Set(value As Object)
                Grid.SetData(row, Index, value)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Friend Class CellInfo
        Public Style As CellStyle
        Public Check As CheckEnum = CheckEnum.None
        Public Image As Image
        Public UserData As Object
    End Class

    ''' <summary>Rows or columns of the grid, fixed ones first.</summary>
    Public MustInherit Class RowColCollection
        Implements IEnumerable
        Friend Grid As C1FlexGridBase
        Protected _fixed As Integer
        Protected _frozen As Integer
        Public Property MinSize As Integer
        Public Property MaxSize As Integer

        Public MustOverride Property Count As Integer
        Public MustOverride Property DefaultSize As Integer
        Public MustOverride Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If Grid IsNot Nothing AndAlso Grid.IsBound AndAlso value <> _fixed Then FixedChanging(value)
                _fixed = value
                If Count < _fixed Then Count = _fixed
                If Grid IsNot Nothing Then Grid.LayoutChanged()
            End Set
        End Property
        Protected Overridable Sub FixedChanging(value As Integer)
        End Sub
        Public Property Frozen As Integer
            Get
                Return _frozen
            End Get
            Set(value As Integer)
                _frozen = Math.Max(0, value)
                If Grid IsNot Nothing Then Grid.LayoutChanged()
            End Set
        End Property
    End Class

    Public Class RowCollection
        Inherits RowColCollection
        Friend ReadOnly List As New List(Of Row)
        Private _defaultSize As Integer = 20

        Friend Sub New(grid As C1FlexGridBase)
            Me.Grid = grid
        End Sub

        Public Overrides Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                While List.Count < value
                    List.Add(NewRow())
                End While
                If List.Count > value Then List.RemoveRange(value, List.Count - value)
                If _fixed > value Then _fixed = value
                Grid.RowsChanged()
            End Set
        End Property

        Public Overrides Property DefaultSize As Integer
            Get
                Return _defaultSize
            End Get
            Set(value As Integer)
                _defaultSize = value
                Grid.LayoutChanged()
            End Set
        End Property

        Private Function NewRow() As Row
            Return New Row With {.Grid = Grid}
        End Function

        ''' <summary>A bound grid keeps its records after the fixed rows, which are added or dropped in front.</summary>
        Protected Overrides Sub FixedChanging(value As Integer)
            If value < _fixed Then List.RemoveRange(0, _fixed - value)
            For i = _fixed + 1 To value
                List.Insert(0, NewRow())
            Next
            Grid.ShiftFront(True, value - _fixed)
            _fixed = value
            Grid.ShowBoundCaptions()
            Grid.RowsChanged()
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return List(index)
            End Get
        End Property

        Public Function IndexOf(r As Row) As Integer
            Return List.IndexOf(r)
        End Function

        Public Function Add() As Row
            Dim r = NewRow()
            List.Add(r)
            Grid.RowsChanged()
            Return r
        End Function

        ''' <summary>Adds <paramref name="count"/> rows at the end and returns the last one.</summary>
        Public Function Add(count As Integer) As Row
            Dim r As Row = Nothing
            For i = 1 To count
                r = NewRow()
                List.Add(r)
            Next
            Grid.RowsChanged()
            Return r
        End Function

        Public Function Insert(index As Integer) As Row
            Dim r = NewRow()
            List.Insert(Math.Min(Math.Max(index, 0), List.Count), r)
            Grid.RowsChanged()
            Return r
        End Function

        Public Sub InsertRange(index As Integer, count As Integer)
            For i = 1 To count
                List.Insert(Math.Min(Math.Max(index, 0), List.Count), NewRow())
            Next
            Grid.RowsChanged()
        End Sub

        Public Sub Remove(index As Integer)
            List.RemoveAt(index)
            Grid.RowsChanged()
        End Sub
        Public Sub Remove(r As Row)
            List.Remove(r)
            Grid.RowsChanged()
        End Sub
        Public Sub RemoveRange(index As Integer, count As Integer)
            List.RemoveRange(index, count)
            Grid.RowsChanged()
        End Sub

        Public Sub Move(indexOld As Integer, indexNew As Integer)
            Dim r = List(indexOld)
            List.RemoveAt(indexOld)
            List.Insert(Math.Min(indexNew, List.Count), r)
            Grid.RowsChanged()
        End Sub

        ''' <summary>The rows that are selected (ListBox selection mode) or inside the current selection.</summary>
        Public ReadOnly Property Selected As SelectedRowCollection
            Get
                Return New SelectedRowCollection(Grid.SelectedRowList())
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class SelectedRowCollection
        Implements IEnumerable
        Private ReadOnly _list As List(Of Row)
        Friend Sub New(list As List(Of Row))
            _list = list
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return _list(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class ColumnCollection
        Inherits RowColCollection
        Friend ReadOnly List As New List(Of Column)
        Private _defaultSize As Integer = 75

        Friend Sub New(grid As C1FlexGridBase)
            Me.Grid = grid
        End Sub

        Public Overrides Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                While List.Count < value
                    List.Add(NewCol())
                End While
                While List.Count > value
                    RemoveData(List(List.Count - 1))
                    List.RemoveAt(List.Count - 1)
                End While
                If _fixed > value Then _fixed = value
                Grid.ColsChanged()
            End Set
        End Property

        Public Overrides Property DefaultSize As Integer
            Get
                Return _defaultSize
            End Get
            Set(value As Integer)
                _defaultSize = value
                Grid.LayoutChanged()
            End Set
        End Property

        Private Function NewCol() As Column
            Return New Column With {.Grid = Grid}
        End Function

        ''' <summary>A bound grid keeps its data columns after the fixed ones: as in C1, fixed
        ''' columns are added or dropped in front of them (Cols.Fixed = 0 makes column 0 the first field).</summary>
        Protected Overrides Sub FixedChanging(value As Integer)
            Dim delta = value - _fixed
            While _fixed > value
                RemoveData(List(0))
                List.RemoveAt(0)
                _fixed -= 1
            End While
            While _fixed < value
                List.Insert(0, NewCol())
                _fixed += 1
            End While
            Grid.ShiftFront(False, delta)
            Grid.ColsChanged()
        End Sub

        Private Sub RemoveData(c As Column)
            For Each r In Grid.Rows.List
                r.Data.Remove(c)
                r.Cells.Remove(c)
            Next
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return List(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(name As String) As Column
            Get
                ' Nothing for a name the grid doesn't have: the parts test the lookup for Nothing.
                Dim i = IndexOf(name)
                Return If(i < 0, Nothing, List(i))
            End Get
        End Property

        Public Function IndexOf(c As Column) As Integer
            Return List.IndexOf(c)
        End Function
        Public Function IndexOf(name As String) As Integer
            If name Is Nothing Then Return -1
            For i = 0 To List.Count - 1
                If String.Equals(List(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
        Public Function Contains(name As String) As Boolean
            Return IndexOf(name) >= 0
        End Function

        Public Function Add() As Column
            Dim c = NewCol()
            List.Add(c)
            Grid.ColsChanged()
            Return c
        End Function

        Public Function Insert(index As Integer) As Column
            Dim c = NewCol()
            List.Insert(Math.Min(Math.Max(index, 0), List.Count), c)
            Grid.ColsChanged()
            Return c
        End Function

        Public Sub Remove(index As Integer)
            RemoveData(List(index))
            List.RemoveAt(index)
            Grid.ColsChanged()
        End Sub
        Public Sub Remove(c As Column)
            RemoveData(c)
            List.Remove(c)
            Grid.ColsChanged()
        End Sub

        Public Sub Move(indexOld As Integer, indexNew As Integer)
            Dim c = List(indexOld)
            List.RemoveAt(indexOld)
            List.Insert(Math.Min(indexNew, List.Count), c)
            Grid.ColsChanged()
        End Sub

        Public ReadOnly Property Selected As Column()
            Get
                Return Grid.SelectedColList().ToArray()
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ''' <summary>A block of cells (r1,c1)-(r2,c2) of a grid.</summary>
    Public Class CellRange
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer
        Friend Grid As C1FlexGridBase

        Public Sub New()
        End Sub
        Friend Sub New(grid As C1FlexGridBase, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.Grid = grid
            Me.r1 = r1 : Me.c1 = c1 : Me.r2 = r2 : Me.c2 = c2
        End Sub

        Public ReadOnly Property TopRow As Integer
            Get
                Return Math.Min(r1, r2)
            End Get
        End Property
        Public ReadOnly Property BottomRow As Integer
            Get
                Return Math.Max(r1, r2)
            End Get
        End Property
        Public ReadOnly Property LeftCol As Integer
            Get
                Return Math.Min(c1, c2)
            End Get
        End Property
        Public ReadOnly Property RightCol As Integer
            Get
                Return Math.Max(c1, c2)
            End Get
        End Property
        Public ReadOnly Property IsSingleCell As Boolean
            Get
                Return r1 = r2 AndAlso c1 = c2
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Grid IsNot Nothing AndAlso TopRow >= 0 AndAlso LeftCol >= 0 AndAlso BottomRow < Grid.Rows.Count AndAlso RightCol < Grid.Cols.Count
            End Get
        End Property

        Public Function Contains(row As Integer, col As Integer) As Boolean
            Return row >= TopRow AndAlso row <= BottomRow AndAlso col >= LeftCol AndAlso col <= RightCol
        End Function
        Public Function ContainsRow(row As Integer) As Boolean
            Return row >= TopRow AndAlso row <= BottomRow
        End Function
        Public Function ContainsCol(col As Integer) As Boolean
            Return col >= LeftCol AndAlso col <= RightCol
        End Function

        Private Iterator Function CellsOf() As IEnumerable(Of Point)
            If Grid Is Nothing Then Return
            For r = Math.Max(0, TopRow) To Math.Min(BottomRow, Grid.Rows.Count - 1)
                For c = Math.Max(0, LeftCol) To Math.Min(RightCol, Grid.Cols.Count - 1)
                    Yield New Point(c, r)
                Next
            Next
        End Function

        Public Property Data As Object
            Get
                Return Grid.GetData(r1, c1)
            End Get
            Set(value As Object)
                For Each p In CellsOf()
                    Grid.SetData(p.Y, p.X, value)
                Next
            End Set
        End Property

        Public ReadOnly Property DataDisplay As String
            Get
                Return Grid.GetDataDisplay(r1, c1)
            End Get
        End Property

        ''' <summary>The text of the range's cells, tab between columns and new line between rows.</summary>
        Public ReadOnly Property Clip As String
            Get
                Dim sb As New System.Text.StringBuilder()
                For r = TopRow To BottomRow
                    If r > TopRow Then sb.Append(vbCr)
                    For c = LeftCol To RightCol
                        If c > LeftCol Then sb.Append(vbTab)
                        sb.Append(Grid.GetDataDisplay(r, c))
                    Next
                Next
                Return sb.ToString()
            End Get
        End Property

        Public Property Style As CellStyle
            Get
                Return Grid.GetCellStyle(r1, c1)
            End Get
            Set(value As CellStyle)
                For Each p In CellsOf()
                    Grid.SetCellStyle(p.Y, p.X, value)
                Next
            End Set
        End Property

        ''' <summary>A style of its own for the cells of the range (made on first use).</summary>
        Public ReadOnly Property StyleNew As CellStyle
            Get
                Dim current = Grid.GetCellStyle(r1, c1)
                If current IsNot Nothing AndAlso Grid.Styles(current.Name) IsNot current AndAlso SameStyleOverRange(current) Then Return current
                Dim s = New CellStyle(Grid, "Cell" & r1 & "_" & c1, Grid.Styles.Normal)
                If current IsNot Nothing Then s.MergeWith(current)
                For Each p In CellsOf()
                    Grid.SetCellStyle(p.Y, p.X, s)
                Next
                Return s
            End Get
        End Property

        Private Function SameStyleOverRange(s As CellStyle) As Boolean
            For Each p In CellsOf()
                If Grid.GetCellStyle(p.Y, p.X) IsNot s Then Return False
            Next
            Return True
        End Function

        Public ReadOnly Property StyleDisplay As CellStyle
            Get
                Return Grid.GetCellStyleDisplay(r1, c1)
            End Get
        End Property

        Public Property Checkbox As CheckEnum
            Get
                Return Grid.GetCellCheck(r1, c1)
            End Get
            Set(value As CheckEnum)
                For Each p In CellsOf()
                    Grid.SetCellCheck(p.Y, p.X, value)
                Next
            End Set
        End Property

        Public Property Image As Image
            Get
                Return Grid.GetCellImage(r1, c1)
            End Get
            Set(value As Image)
                For Each p In CellsOf()
                    Grid.SetCellImage(p.Y, p.X, value)
                Next
            End Set
        End Property

        Public Property UserData As Object
            Get
                Return Grid.GetUserData(r1, c1)
            End Get
            Set(value As Object)
                For Each p In CellsOf()
                    Grid.SetUserData(p.Y, p.X, value)
                Next
            End Set
        End Property

        Public Sub Clear(flags As ClearFlags)
            For Each p In CellsOf()
                Grid.ClearCell(p.Y, p.X, flags)
            Next
        End Sub

        Public Sub Normalize()
            Dim a = TopRow, b = BottomRow, c = LeftCol, d = RightCol
            r1 = a : r2 = b : c1 = c : c2 = d
        End Sub
    End Class

    ''' <summary>The outline (tree) of a grid: the column that shows it and how it is drawn.</summary>
    Public Class GridTree
        Private ReadOnly _grid As C1FlexGridBase
        Friend Sub New(grid As C1FlexGridBase)
            _grid = grid
        End Sub
        Public Property Column As Integer = -1
        Public Property Style As TreeStyleFlags = TreeStyleFlags.Complete
        Public Property Indent As Integer = 16
        Public Property LineColor As Color = SystemColors.ControlDark

        ''' <summary>Shows the outline down to <paramref name="level"/>: rows of deeper nodes are hidden, the others shown.</summary>
        Public Sub Show(level As Integer)
            Dim nodeLevel = -1
            For i = _grid.Rows.Fixed To _grid.Rows.Count - 1
                Dim r = _grid.Rows(i)
                ' Every node row is made visible whatever its level, and only rows that are not
                ' nodes can be hidden, when the nearest node above them has a NodeLevel greater
                ' than level. Rows above the first node keep nodeLevel -1 and stay visible for any
                ' level of -1 or more. With level 0, for example, a node row at level 2 stays
                ' shown while the data rows under it are hidden. In C1FlexGrid, Show collapses the
                ' nodes below the level, so their deeper node rows are hidden as well.
                If r.IsNode Then
                    nodeLevel = r.NodeLevel
                    r.Visible = True
                Else
                    r.Visible = nodeLevel <= level
                End If
            Next
            _grid.LayoutChanged()
        End Sub
    End Class
End Namespace
